' Declares, on a SOAP client proxy class, one completion event per web operation, covering tasks,
' tickets, batch rights, settings, users, requests, queues and batches. Attach handlers before
' starting a call, because Visual Basic events reach only the handlers subscribed when they are
' raised.
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ApplicationServerApi

    Partial Public Class WelleLiaWebServiceApiVersion2
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Each event has its own delegate type, so a handler written for one operation cannot be
        ''' attached to another.
        ''' </summary>
        Public Event SendTaskToExceptionCompleted As SendTaskToExceptionCompletedEventHandler

        Public Event SendTaskCompleted As SendTaskCompletedEventHandler

        ''' <summary>
        ''' The ticket events are separate, so code that follows a ticket through get, update and
        ''' release needs a handler on each.
        ''' </summary>
        Public Event GetNewTicketCompleted As GetNewTicketCompletedEventHandler

        Public Event UpdateTicketCompleted As UpdateTicketCompletedEventHandler

        Public Event ReleaseTicketCompleted As ReleaseTicketCompletedEventHandler

        Public Event HasRightsForBatchTypeCompleted As HasRightsForBatchTypeCompletedEventHandler

        Public Event GetSettingValueCompleted As GetSettingValueCompletedEventHandler

        Public Event SetSettingValueCompleted As SetSettingValueCompletedEventHandler

        Public Event FindUserCompleted As FindUserCompletedEventHandler

        Public Event AddUserIfNotExistCompleted As AddUserIfNotExistCompletedEventHandler

        Public Event GetUserCompleted As GetUserCompletedEventHandler

        Public Event GetUsersCompleted As GetUsersCompletedEventHandler

        Public Event GetAvailableUsersCompleted As GetAvailableUsersCompletedEventHandler

        Public Event CreateRequestCompleted As CreateRequestCompletedEventHandler

        Public Event DeleteRequestCompleted As DeleteRequestCompletedEventHandler

        Public Event GetRequestStatusCompleted As GetRequestStatusCompletedEventHandler

        Public Event SetRequestStatusCompleted As SetRequestStatusCompletedEventHandler

        Public Event GetRequestsCompleted As GetRequestsCompletedEventHandler

        Public Event GetAvailableQueuesCompleted As GetAvailableQueuesCompletedEventHandler

        Public Event AddNewBatchExtCompleted As AddNewBatchExtCompletedEventHandler

        ''' <summary>
        ''' Raising an event with no subscribers does nothing, so a missed subscription silently
        ''' drops the result.
        ''' </summary>
        Public Event GetBatchesExtCompleted As GetBatchesExtCompletedEventHandler

    End Class

End Namespace
