namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    using System;
    
    
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public partial class WelleLiaWebServiceSoapClient : System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap {
        
        private System.EventHandler<OpenSessionCompletedEventArgs> openSessionCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginOpenSessionDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndOpenSessionDelegate;
        
        private System.Threading.SendOrPostCallback onOpenSessionCompletedDelegate;
    
        private System.EventHandler<OpenSessionExCompletedEventArgs> openSessionExCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginOpenSessionExDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndOpenSessionExDelegate;
        
        private System.Threading.SendOrPostCallback onOpenSessionExCompletedDelegate;
        
        private System.EventHandler<GetProjectsCompletedEventArgs> getProjectsCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetProjectsDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetProjectsDelegate;
        
        private System.Threading.SendOrPostCallback onGetProjectsCompletedDelegate;
        
        private System.EventHandler<GetProjectsForUserCompletedEventArgs> getProjectsForUserCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetProjectsForUserDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetProjectsForUserDelegate;
        
        private System.Threading.SendOrPostCallback onGetProjectsForUserCompletedDelegate;
        
        private System.EventHandler<GetProcessingStagesCompletedEventArgs> getProcessingStagesCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetProcessingStagesDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetProcessingStagesDelegate;
        
        private System.Threading.SendOrPostCallback onGetProcessingStagesCompletedDelegate;
    
        private System.EventHandler<GetProcessingStagesExtCompletedEventArgs> getProcessingStagesExtCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetProcessingStagesExtDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetProcessingStagesExtDelegate;
        
        private System.Threading.SendOrPostCallback onGetProcessingStagesExtCompletedDelegate;
        
        private System.EventHandler<GetTemplatesCompletedEventArgs> getTemplatesCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetTemplatesDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetTemplatesDelegate;
        
        private System.Threading.SendOrPostCallback onGetTemplatesCompletedDelegate;
    
        private System.EventHandler<GetBatchTypeTemplatesCompletedEventArgs> getBatchTypeTemplatesCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetBatchTypeTemplatesDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetBatchTypeTemplatesDelegate;
        
        private System.Threading.SendOrPostCallback onGetBatchTypeTemplatesCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> closeSessionCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginCloseSessionDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndCloseSessionDelegate;
        
        private System.Threading.SendOrPostCallback onCloseSessionCompletedDelegate;
        
        private System.EventHandler<OpenProjectCompletedEventArgs> openProjectCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginOpenProjectDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndOpenProjectDelegate;
        
        private System.Threading.SendOrPostCallback onOpenProjectCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> closeProjectCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginCloseProjectDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndCloseProjectDelegate;
        
        private System.Threading.SendOrPostCallback onCloseProjectCompletedDelegate;
        
        private System.EventHandler<GetBatchTypesCompletedEventArgs> getBatchTypesCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetBatchTypesDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetBatchTypesDelegate;
        
        private System.Threading.SendOrPostCallback onGetBatchTypesCompletedDelegate;
    
        private System.EventHandler<AddNewBatchCompletedEventArgs> addNewBatchCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginAddNewBatchDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndAddNewBatchDelegate;
        
        private System.Threading.SendOrPostCallback onAddNewBatchCompletedDelegate;
        
        private System.EventHandler<DeleteBatchCompletedEventArgs> deleteBatchCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginDeleteBatchDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndDeleteBatchDelegate;
        
        private System.Threading.SendOrPostCallback onDeleteBatchCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> addNewImageCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginAddNewImageDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndAddNewImageDelegate;
        
        private System.Threading.SendOrPostCallback onAddNewImageCompletedDelegate;
        
        private System.EventHandler<AddNewDocumentCompletedEventArgs> addNewDocumentCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginAddNewDocumentDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndAddNewDocumentDelegate;
        
        private System.Threading.SendOrPostCallback onAddNewDocumentCompletedDelegate;
        
        private System.EventHandler<AddNewEmptyDocumentCompletedEventArgs> addNewEmptyDocumentCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginAddNewEmptyDocumentDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndAddNewEmptyDocumentDelegate;
        
        private System.Threading.SendOrPostCallback onAddNewEmptyDocumentCompletedDelegate;
        
        private System.EventHandler<AddNewPageCompletedEventArgs> addNewPageCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginAddNewPageDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndAddNewPageDelegate;
        
        private System.Threading.SendOrPostCallback onAddNewPageCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> processBatchCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginProcessBatchDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndProcessBatchDelegate;
        
        private System.Threading.SendOrPostCallback onProcessBatchCompletedDelegate;
        
        private System.EventHandler<GetBatchPercentCompletedCompletedEventArgs> getBatchPercentCompletedCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetBatchPercentCompletedDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetBatchPercentCompletedDelegate;
        
        private System.Threading.SendOrPostCallback onGetBatchPercentCompletedCompletedDelegate;
    
        private System.EventHandler<GetDocumentsCompletedEventArgs> getDocumentsCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetDocumentsDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetDocumentsDelegate;
        
        private System.Threading.SendOrPostCallback onGetDocumentsCompletedDelegate;
        
        private System.EventHandler<GetDocumentResultsListCompletedEventArgs> getDocumentResultsListCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetDocumentResultsListDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetDocumentResultsListDelegate;
        
        private System.Threading.SendOrPostCallback onGetDocumentResultsListCompletedDelegate;
        
        private System.EventHandler<LoadDocumentResultCompletedEventArgs> loadDocumentResultCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginLoadDocumentResultDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndLoadDocumentResultDelegate;
        
        private System.Threading.SendOrPostCallback onLoadDocumentResultCompletedDelegate;
        
        private System.EventHandler<IsSessionExistsCompletedEventArgs> isSessionExistsCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginIsSessionExistsDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndIsSessionExistsDelegate;
        
        private System.Threading.SendOrPostCallback onIsSessionExistsCompletedDelegate;
    
        private System.EventHandler<GetBatchTypeCompletedEventArgs> getBatchTypeCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetBatchTypeDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetBatchTypeDelegate;
        
        private System.Threading.SendOrPostCallback onGetBatchTypeCompletedDelegate;
        
        private System.EventHandler<GetBatchesCompletedEventArgs> getBatchesCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetBatchesDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetBatchesDelegate;
        
        private System.Threading.SendOrPostCallback onGetBatchesCompletedDelegate;
        
        private System.EventHandler<GetBatchCompletedEventArgs> getBatchCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetBatchDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetBatchDelegate;
        
        private System.Threading.SendOrPostCallback onGetBatchCompletedDelegate;
        
        private System.EventHandler<GetDetailedBatchesCompletedEventArgs> getDetailedBatchesCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetDetailedBatchesDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetDetailedBatchesDelegate;
        
        private System.Threading.SendOrPostCallback onGetDetailedBatchesCompletedDelegate;
        
        private System.EventHandler<GetDetailedBatchCompletedEventArgs> getDetailedBatchCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetDetailedBatchDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetDetailedBatchDelegate;
        
        private System.Threading.SendOrPostCallback onGetDetailedBatchCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> updateBatchCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginUpdateBatchDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndUpdateBatchDelegate;
        
        private System.Threading.SendOrPostCallback onUpdateBatchCompletedDelegate;
        
        private System.EventHandler<OpenBatchCompletedEventArgs> openBatchCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginOpenBatchDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndOpenBatchDelegate;
        
        private System.Threading.SendOrPostCallback onOpenBatchCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> closeBatchCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginCloseBatchDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndCloseBatchDelegate;
        
        private System.Threading.SendOrPostCallback onCloseBatchCompletedDelegate;
        
        private System.EventHandler<GetDocumentCompletedEventArgs> getDocumentCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetDocumentDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetDocumentDelegate;
        
        private System.Threading.SendOrPostCallback onGetDocumentCompletedDelegate;
        
        private System.EventHandler<DeletePageCompletedEventArgs> deletePageCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginDeletePageDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndDeletePageDelegate;
        
        private System.Threading.SendOrPostCallback onDeletePageCompletedDelegate;
        
        private System.EventHandler<DeleteDocumentCompletedEventArgs> deleteDocumentCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginDeleteDocumentDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndDeleteDocumentDelegate;
        
        private System.Threading.SendOrPostCallback onDeleteDocumentCompletedDelegate;
        
        private System.EventHandler<AddNewDocumentExCompletedEventArgs> addNewDocumentExCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginAddNewDocumentExDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndAddNewDocumentExDelegate;
        
        private System.Threading.SendOrPostCallback onAddNewDocumentExCompletedDelegate;
        
        private System.EventHandler<AddNewPageExCompletedEventArgs> addNewPageExCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginAddNewPageExDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndAddNewPageExDelegate;
        
        private System.Threading.SendOrPostCallback onAddNewPageExCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> replacePageImageCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginReplacePageImageDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndReplacePageImageDelegate;
        
        private System.Threading.SendOrPostCallback onReplacePageImageCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> setDocumentPropertiesCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginSetDocumentPropertiesDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndSetDocumentPropertiesDelegate;
        
        private System.Threading.SendOrPostCallback onSetDocumentPropertiesCompletedDelegate;
        
        private System.EventHandler<LoadCustomFileCompletedEventArgs> loadCustomFileCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginLoadCustomFileDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndLoadCustomFileDelegate;
        
        private System.Threading.SendOrPostCallback onLoadCustomFileCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> saveCustomFileCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginSaveCustomFileDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndSaveCustomFileDelegate;
        
        private System.Threading.SendOrPostCallback onSaveCustomFileCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> removeCustomFileCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginRemoveCustomFileDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndRemoveCustomFileDelegate;
        
        private System.Threading.SendOrPostCallback onRemoveCustomFileCompletedDelegate;
        
        private System.EventHandler<GetCustomFileNamesCompletedEventArgs> getCustomFileNamesCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetCustomFileNamesDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetCustomFileNamesDelegate;
        
        private System.Threading.SendOrPostCallback onGetCustomFileNamesCompletedDelegate;
        
        private System.EventHandler<LoadAttachmentCompletedEventArgs> loadAttachmentCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginLoadAttachmentDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndLoadAttachmentDelegate;
        
        private System.Threading.SendOrPostCallback onLoadAttachmentCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> saveAttachmentCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginSaveAttachmentDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndSaveAttachmentDelegate;
        
        private System.Threading.SendOrPostCallback onSaveAttachmentCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> removeAttachmentCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginRemoveAttachmentDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndRemoveAttachmentDelegate;
        
        private System.Threading.SendOrPostCallback onRemoveAttachmentCompletedDelegate;
        
        private System.EventHandler<GetAttachmentNamesCompletedEventArgs> getAttachmentNamesCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetAttachmentNamesDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetAttachmentNamesDelegate;
        
        private System.Threading.SendOrPostCallback onGetAttachmentNamesCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> writeToLogCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginWriteToLogDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndWriteToLogDelegate;
        
        private System.Threading.SendOrPostCallback onWriteToLogCompletedDelegate;
        
        private System.EventHandler<GetAvailableTasksCompletedEventArgs> getAvailableTasksCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetAvailableTasksDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetAvailableTasksDelegate;
        
        private System.Threading.SendOrPostCallback onGetAvailableTasksCompletedDelegate;
        
        private System.EventHandler<GetAvailableTasksByStageIdCompletedEventArgs> getAvailableTasksByStageIdCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetAvailableTasksByStageIdDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetAvailableTasksByStageIdDelegate;
        
        private System.Threading.SendOrPostCallback onGetAvailableTasksByStageIdCompletedDelegate;
        
        private System.EventHandler<GetTaskInfoCompletedEventArgs> getTaskInfoCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetTaskInfoDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetTaskInfoDelegate;
        
        private System.Threading.SendOrPostCallback onGetTaskInfoCompletedDelegate;
        
        private System.EventHandler<GetTaskInfoExtCompletedEventArgs> getTaskInfoExtCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetTaskInfoExtDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetTaskInfoExtDelegate;
        
        private System.Threading.SendOrPostCallback onGetTaskInfoExtCompletedDelegate;
        
        private System.EventHandler<CreateTaskCompletedEventArgs> createTaskCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginCreateTaskDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndCreateTaskDelegate;
        
        private System.Threading.SendOrPostCallback onCreateTaskCompletedDelegate;
        
        private System.EventHandler<OpenTaskCompletedEventArgs> openTaskCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginOpenTaskDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndOpenTaskDelegate;
        
        private System.Threading.SendOrPostCallback onOpenTaskCompletedDelegate;
        
        private System.EventHandler<GetTaskCompletedEventArgs> getTaskCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetTaskDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetTaskDelegate;
        
        private System.Threading.SendOrPostCallback onGetTaskCompletedDelegate;
        
        private System.EventHandler<GetTaskByStageIdCompletedEventArgs> getTaskByStageIdCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetTaskByStageIdDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetTaskByStageIdDelegate;
        
        private System.Threading.SendOrPostCallback onGetTaskByStageIdCompletedDelegate;
        
        private System.EventHandler<GetCurrentTaskCompletedEventArgs> getCurrentTaskCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetCurrentTaskDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetCurrentTaskDelegate;
        
        private System.Threading.SendOrPostCallback onGetCurrentTaskCompletedDelegate;
        
        private System.EventHandler<GetTaskDocumentsCompletedEventArgs> getTaskDocumentsCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetTaskDocumentsDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetTaskDocumentsDelegate;
        
        private System.Threading.SendOrPostCallback onGetTaskDocumentsCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> closeTaskCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginCloseTaskDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndCloseTaskDelegate;
        
        private System.Threading.SendOrPostCallback onCloseTaskCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> closeTaskExCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginCloseTaskExDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndCloseTaskExDelegate;
        
        private System.Threading.SendOrPostCallback onCloseTaskExCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> cancelTaskCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginCancelTaskDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndCancelTaskDelegate;
        
        private System.Threading.SendOrPostCallback onCancelTaskCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> postponeTaskCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginPostponeTaskDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndPostponeTaskDelegate;
        
        private System.Threading.SendOrPostCallback onPostponeTaskCompletedDelegate;
        
        private System.EventHandler<GetPostponedTasksCompletedEventArgs> getPostponedTasksCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetPostponedTasksDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetPostponedTasksDelegate;
        
        private System.Threading.SendOrPostCallback onGetPostponedTasksCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> sendTaskToExceptionCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginSendTaskToExceptionDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndSendTaskToExceptionDelegate;
        
        private System.Threading.SendOrPostCallback onSendTaskToExceptionCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> sendTaskCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginSendTaskDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndSendTaskDelegate;
        
        private System.Threading.SendOrPostCallback onSendTaskCompletedDelegate;
        
        private System.EventHandler<GetNewTicketCompletedEventArgs> getNewTicketCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetNewTicketDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetNewTicketDelegate;
        
        private System.Threading.SendOrPostCallback onGetNewTicketCompletedDelegate;
        
        private System.EventHandler<UpdateTicketCompletedEventArgs> updateTicketCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginUpdateTicketDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndUpdateTicketDelegate;
        
        private System.Threading.SendOrPostCallback onUpdateTicketCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> releaseTicketCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginReleaseTicketDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndReleaseTicketDelegate;
        
        private System.Threading.SendOrPostCallback onReleaseTicketCompletedDelegate;
        
        private System.EventHandler<HasRightsForBatchTypeCompletedEventArgs> hasRightsForBatchTypeCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginHasRightsForBatchTypeDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndHasRightsForBatchTypeDelegate;
        
        private System.Threading.SendOrPostCallback onHasRightsForBatchTypeCompletedDelegate;
    
        private System.EventHandler<GetSettingValueCompletedEventArgs> getSettingValueCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetSettingValueDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetSettingValueDelegate;
        
        private System.Threading.SendOrPostCallback onGetSettingValueCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> setSettingValueCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginSetSettingValueDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndSetSettingValueDelegate;
        
        private System.Threading.SendOrPostCallback onSetSettingValueCompletedDelegate;
    
        private System.EventHandler<FindUserCompletedEventArgs> findUserCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginFindUserDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndFindUserDelegate;
        
        private System.Threading.SendOrPostCallback onFindUserCompletedDelegate;
        
        private System.EventHandler<AddUserIfNotExistCompletedEventArgs> addUserIfNotExistCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginAddUserIfNotExistDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndAddUserIfNotExistDelegate;
        
        private System.Threading.SendOrPostCallback onAddUserIfNotExistCompletedDelegate;
        
        private System.EventHandler<GetUserCompletedEventArgs> getUserCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetUserDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetUserDelegate;
        
        private System.Threading.SendOrPostCallback onGetUserCompletedDelegate;
        
        private System.EventHandler<GetUsersCompletedEventArgs> getUsersCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetUsersDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetUsersDelegate;
        
        private System.Threading.SendOrPostCallback onGetUsersCompletedDelegate;
        
        private System.EventHandler<CreateRequestCompletedEventArgs> createRequestCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginCreateRequestDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndCreateRequestDelegate;
        
        private System.Threading.SendOrPostCallback onCreateRequestCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> deleteRequestCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginDeleteRequestDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndDeleteRequestDelegate;
        
        private System.Threading.SendOrPostCallback onDeleteRequestCompletedDelegate;
        
        private System.EventHandler<GetRequestStatusCompletedEventArgs> getRequestStatusCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetRequestStatusDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetRequestStatusDelegate;
        
        private System.Threading.SendOrPostCallback onGetRequestStatusCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> setRequestStatusCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginSetRequestStatusDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndSetRequestStatusDelegate;
        
        private System.Threading.SendOrPostCallback onSetRequestStatusCompletedDelegate;
        
        private System.EventHandler<GetRequestsCompletedEventArgs> getRequestsCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetRequestsDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetRequestsDelegate;
        
        private System.Threading.SendOrPostCallback onGetRequestsCompletedDelegate;
        
        private System.EventHandler<GetAvailableQueuesCompletedEventArgs> getAvailableQueuesCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetAvailableQueuesDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetAvailableQueuesDelegate;
        
        private System.Threading.SendOrPostCallback onGetAvailableQueuesCompletedDelegate;
        
        private System.EventHandler<AddNewBatchExtCompletedEventArgs> addNewBatchExtCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginAddNewBatchExtDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndAddNewBatchExtDelegate;
        
        private System.Threading.SendOrPostCallback onAddNewBatchExtCompletedDelegate;
        
        private System.EventHandler<GetBatchesExtCompletedEventArgs> getBatchesExtCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetBatchesExtDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetBatchesExtDelegate;
        
        private System.Threading.SendOrPostCallback onGetBatchesExtCompletedDelegate;
        
        private System.EventHandler<GetTaskExtCompletedEventArgs> getTaskExtCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetTaskExtDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetTaskExtDelegate;
        
        private System.Threading.SendOrPostCallback onGetTaskExtCompletedDelegate;
        
        private System.EventHandler<GetTaskByStageIdExtCompletedEventArgs> getTaskByStageIdExtCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetTaskByStageIdExtDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetTaskByStageIdExtDelegate;
        
        private System.Threading.SendOrPostCallback onGetTaskByStageIdExtCompletedDelegate;
        
        private System.EventHandler<GetAvailableTasksExtCompletedEventArgs> getAvailableTasksExtCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetAvailableTasksExtDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetAvailableTasksExtDelegate;
        
        private System.Threading.SendOrPostCallback onGetAvailableTasksExtCompletedDelegate;
        
        private System.EventHandler<GetAvailableTasksByStageIdExtCompletedEventArgs> getAvailableTasksByStageIdExtCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetAvailableTasksByStageIdExtDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetAvailableTasksByStageIdExtDelegate;
        
        private System.Threading.SendOrPostCallback onGetAvailableTasksByStageIdExtCompletedDelegate;
        
        private System.EventHandler<GetUserStatisticsCompletedEventArgs> getUserStatisticsCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginGetUserStatisticsDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndGetUserStatisticsDelegate;
        
        private System.Threading.SendOrPostCallback onGetUserStatisticsCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> openCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginOpenDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndOpenDelegate;
        
        private System.Threading.SendOrPostCallback onOpenCompletedDelegate;
        
        private System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> closeCompletedHandler;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate onBeginCloseDelegate;
        
        private System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate onEndCloseDelegate;
        
        private System.Threading.SendOrPostCallback onCloseCompletedDelegate;
    }
}
