' Declares, on the SOAP client proxy class that inherits SoapHttpClientProtocol, one public
' completion event per web operation, covering document pages and properties, custom files,
' attachments, logging and tasks. Each event is typed by its own delegate. Callers subscribe with
' AddHandler, or with a WithEvents field and Handles. RaiseEvent skips an event that has no
' subscribers. With Option Strict Off, late binding and implicit narrowing conversions are allowed
' in this file.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ApplicationServerApi
    
    Partial Public Class WelleLiaWebServiceApiVersion2
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Public Event AddNewPageExCompleted As AddNewPageExCompletedEventHandler
        
        Public Event ReplacePageImageCompleted As ReplacePageImageCompletedEventHandler
        
        Public Event SetDocumentPropertiesCompleted As SetDocumentPropertiesCompletedEventHandler
        
        ''' <summary>
        ''' Custom files and attachments each get a matching set of load, save, remove and
        ''' list-names events, so a subscriber must attach to every one it needs.
        ''' </summary>
        Public Event LoadCustomFileCompleted As LoadCustomFileCompletedEventHandler
        
        Public Event SaveCustomFileCompleted As SaveCustomFileCompletedEventHandler
        
        Public Event RemoveCustomFileCompleted As RemoveCustomFileCompletedEventHandler
        
        Public Event GetCustomFileNamesCompleted As GetCustomFileNamesCompletedEventHandler
        
        Public Event LoadAttachmentCompleted As LoadAttachmentCompletedEventHandler
        
        Public Event SaveAttachmentCompleted As SaveAttachmentCompletedEventHandler
        
        Public Event RemoveAttachmentCompleted As RemoveAttachmentCompletedEventHandler
        
        Public Event GetAttachmentNamesCompleted As GetAttachmentNamesCompletedEventHandler
        
        Public Event WriteToLogCompleted As WriteToLogCompletedEventHandler
        
        ''' <summary>
        ''' Task events cover lookup, creation, opening, closing, cancelling and postponing.
        ''' Variants such as ByStageId and Ex are separate events, not overloads, so handling
        ''' GetTaskCompleted does not also handle GetTaskByStageIdCompleted.
        ''' </summary>
        Public Event GetAvailableTasksCompleted As GetAvailableTasksCompletedEventHandler
        
        Public Event GetAvailableTasksByStageIdCompleted As GetAvailableTasksByStageIdCompletedEventHandler
        
        Public Event GetTaskInfoCompleted As GetTaskInfoCompletedEventHandler
        
        Public Event GetTaskInfoExtCompleted As GetTaskInfoExtCompletedEventHandler
        
        Public Event CreateTaskCompleted As CreateTaskCompletedEventHandler
        
        Public Event OpenTaskCompleted As OpenTaskCompletedEventHandler
        
        Public Event GetTaskCompleted As GetTaskCompletedEventHandler
        
        Public Event GetTaskByStageIdCompleted As GetTaskByStageIdCompletedEventHandler
        
        Public Event GetCurrentTaskCompleted As GetCurrentTaskCompletedEventHandler
        
        Public Event GetTaskDocumentsCompleted As GetTaskDocumentsCompletedEventHandler
        
        Public Event CloseTaskCompleted As CloseTaskCompletedEventHandler
        
        Public Event CloseTaskExCompleted As CloseTaskExCompletedEventHandler
        
        Public Event CancelTaskCompleted As CancelTaskCompletedEventHandler
        
        Public Event PostponeTaskCompleted As PostponeTaskCompletedEventHandler
        
        Public Event GetPostponedTasksCompleted As GetPostponedTasksCompletedEventHandler
    End Class
    
End Namespace
