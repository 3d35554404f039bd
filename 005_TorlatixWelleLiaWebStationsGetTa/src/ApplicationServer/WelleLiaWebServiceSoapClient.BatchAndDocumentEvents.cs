/*
 * Declares one public completion event per remote operation on this SOAP client, which derives
 * from System.ServiceModel.ClientBase and implements WelleLiaWebServiceSoap. The operations cover
 * batches, documents, pages, custom files, attachments and a session check. Each event pairs with
 * its own completed-event-args type, or with the plain AsyncCompletedEventArgs where the operation
 * returns nothing. Subscribers attach handlers to learn when a call has finished.
 */
namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    using System;
    
    
    public partial class WelleLiaWebServiceSoapClient : System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {

        /// <summary>
        /// This is a field-like event, so it stays null until a handler is attached; anything that
        /// raises it must check for null first.
        /// </summary>
        public event System.EventHandler<LoadDocumentResultCompletedEventArgs> LoadDocumentResultCompleted;

        public event EventHandler<IsSessionExistsCompletedEventArgs> IsSessionExistsCompleted;

        public event System.EventHandler<GetBatchTypeCompletedEventArgs> GetBatchTypeCompleted;
        
        public event System.EventHandler<GetBatchesCompletedEventArgs> GetBatchesCompleted;
        
        public event System.EventHandler<GetBatchCompletedEventArgs> GetBatchCompleted;
        
        public event System.EventHandler<GetDetailedBatchesCompletedEventArgs> GetDetailedBatchesCompleted;
        
        public event System.EventHandler<GetDetailedBatchCompletedEventArgs> GetDetailedBatchCompleted;
        
        /// <summary>
        /// Typed with the plain AsyncCompletedEventArgs, so handlers see only Error, Cancelled and
        /// UserState and get no result value. The same holds for CloseBatch, ReplacePageImage,
        /// SetDocumentProperties, SaveCustomFile, RemoveCustomFile and SaveAttachment.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> UpdateBatchCompleted;

        /// <summary>
        /// Unlike CloseBatchCompleted, this event has its own args type, so opening a batch can
        /// hand its handlers a result.
        /// </summary>
        public event System.EventHandler<OpenBatchCompletedEventArgs> OpenBatchCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CloseBatchCompleted;

        public event System.EventHandler<GetDocumentCompletedEventArgs> GetDocumentCompleted;

        public event EventHandler<DeletePageCompletedEventArgs> DeletePageCompleted;

        public event EventHandler<DeleteDocumentCompletedEventArgs> DeleteDocumentCompleted;

        public event EventHandler<AddNewDocumentExCompletedEventArgs> AddNewDocumentExCompleted;

        public event EventHandler<AddNewPageExCompletedEventArgs> AddNewPageExCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> ReplacePageImageCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SetDocumentPropertiesCompleted;

        public event EventHandler<LoadCustomFileCompletedEventArgs> LoadCustomFileCompleted;

        public event EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SaveCustomFileCompleted;

        public event EventHandler<System.ComponentModel.AsyncCompletedEventArgs> RemoveCustomFileCompleted;

        public event System.EventHandler<GetCustomFileNamesCompletedEventArgs> GetCustomFileNamesCompleted;

        public event EventHandler<LoadAttachmentCompletedEventArgs> LoadAttachmentCompleted;
        
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SaveAttachmentCompleted;
    }
}
