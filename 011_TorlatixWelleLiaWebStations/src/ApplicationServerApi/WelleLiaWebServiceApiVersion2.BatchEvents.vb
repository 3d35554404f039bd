' Declares completion events for a SOAP client proxy built on SoapHttpClientProtocol, covering
' batch, document, page, image and session operations of the web service. Each event has its own
' handler delegate type named after its operation, so a subscriber attaches to the one event
' matching the operation it cares about. Option Strict Off permits late binding and implicit
' narrowing conversions in this file.
Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ApplicationServerApi
    
    Partial Public Class WelleLiaWebServiceApiVersion2
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The delegate type fixes the handler signature, so a handler written for one event cannot
        ''' be attached to another unless the signatures match.
        ''' </summary>
        Public Event DeleteBatchCompleted As DeleteBatchCompletedEventHandler
        
        Public Event AddNewImageCompleted As AddNewImageCompletedEventHandler
        
        Public Event AddNewDocumentCompleted As AddNewDocumentCompletedEventHandler
        
        Public Event AddNewEmptyDocumentCompleted As AddNewEmptyDocumentCompletedEventHandler
        
        Public Event AddNewPageCompleted As AddNewPageCompletedEventHandler
        
        Public Event ProcessBatchCompleted As ProcessBatchCompletedEventHandler
        
        Public Event GetBatchPercentCompletedCompleted As GetBatchPercentCompletedCompletedEventHandler
        
        Public Event GetDocumentsCompleted As GetDocumentsCompletedEventHandler
        
        ''' <summary>
        ''' This event is distinct from GetDocumentsCompleted and uses its own delegate type, so a
        ''' handler for the other event must be attached here separately.
        ''' </summary>
        Public Event GetDocuments2Completed As GetDocuments2CompletedEventHandler
        
        Public Event GetDocumentResultsListCompleted As GetDocumentResultsListCompletedEventHandler
        
        Public Event LoadDocumentResultCompleted As LoadDocumentResultCompletedEventHandler
        
        Public Event IsSessionExistsCompleted As IsSessionExistsCompletedEventHandler
        
        Public Event GetBatchTypeCompleted As GetBatchTypeCompletedEventHandler
        
        Public Event GetBatchesCompleted As GetBatchesCompletedEventHandler
        
        Public Event GetBatchCompleted As GetBatchCompletedEventHandler
        
        Public Event GetDetailedBatchesCompleted As GetDetailedBatchesCompletedEventHandler
        
        Public Event GetDetailedBatchCompleted As GetDetailedBatchCompletedEventHandler
        
        ''' <summary>
        ''' This event and GetDetailedBatch2Completed are separate from their non-2 counterparts,
        ''' each with its own delegate type.
        ''' </summary>
        Public Event GetDetailedBatches2Completed As GetDetailedBatches2CompletedEventHandler
        
        Public Event GetDetailedBatch2Completed As GetDetailedBatch2CompletedEventHandler
        
        Public Event UpdateBatchCompleted As UpdateBatchCompletedEventHandler
        
        Public Event OpenBatchCompleted As OpenBatchCompletedEventHandler
        
        Public Event CloseBatchCompleted As CloseBatchCompletedEventHandler
        
        Public Event GetDocumentCompleted As GetDocumentCompletedEventHandler
        
        Public Event GetDocument2Completed As GetDocument2CompletedEventHandler
        
        Public Event DeletePageCompleted As DeletePageCompletedEventHandler
        
        Public Event DeleteDocumentCompleted As DeleteDocumentCompletedEventHandler
        
        ''' <summary>
        ''' This event is independent of AddNewDocumentCompleted, so subscribers to one are not
        ''' attached to the other.
        ''' </summary>
        Public Event AddNewDocumentExCompleted As AddNewDocumentExCompletedEventHandler
    End Class
End Namespace
