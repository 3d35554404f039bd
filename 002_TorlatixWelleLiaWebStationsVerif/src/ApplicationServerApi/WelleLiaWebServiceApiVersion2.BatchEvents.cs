#pragma warning disable 1591

namespace Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi {
    using System.Diagnostics;
    using System.Xml.Serialization;
    using System.Web.Services.Protocols;
    using System.Web.Services;
    using System.ComponentModel;
    
    
    /// <remarks/>
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Project[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ProcessingStage[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ProcessingStageExt[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Template[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(string[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(int[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(RegistrationPropertyDef[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(BatchType[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(BatchTypeIdentity[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(RegistrationProperty[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(User[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Page[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Document2[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Batch[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(DetailedBatch[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(DetailedBatch2[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(LogRecord[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Task[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(TaskPage[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(TaskDocument[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(TaskExt2[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ServerRequest[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Queue[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(TaskExt[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Role[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Document[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Page2[]))]
    public partial class WelleLiaWebServiceApiVersion2 : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        /// <remarks/>
        public event GetAllowedBatchTypesCompletedEventHandler GetAllowedBatchTypesCompleted;
        
        /// <remarks/>
        public event AddNewBatchCompletedEventHandler AddNewBatchCompleted;
        
        /// <remarks/>
        public event DeleteBatchCompletedEventHandler DeleteBatchCompleted;
        
        /// <remarks/>
        public event AddNewImageCompletedEventHandler AddNewImageCompleted;
        
        /// <remarks/>
        public event AddNewDocumentCompletedEventHandler AddNewDocumentCompleted;
        
        /// <remarks/>
        public event AddNewEmptyDocumentCompletedEventHandler AddNewEmptyDocumentCompleted;
        
        /// <remarks/>
        public event AddNewPageCompletedEventHandler AddNewPageCompleted;
        
        /// <remarks/>
        public event ProcessBatchCompletedEventHandler ProcessBatchCompleted;
        
        /// <remarks/>
        public event GetBatchPercentCompletedCompletedEventHandler GetBatchPercentCompletedCompleted;
        
        /// <remarks/>
        public event GetDocumentsCompletedEventHandler GetDocumentsCompleted;
        
        /// <remarks/>
        public event GetDocuments2CompletedEventHandler GetDocuments2Completed;
        
        /// <remarks/>
        public event GetDocumentResultsListCompletedEventHandler GetDocumentResultsListCompleted;
        
        /// <remarks/>
        public event LoadDocumentResultCompletedEventHandler LoadDocumentResultCompleted;
        
        /// <remarks/>
        public event IsSessionExistsCompletedEventHandler IsSessionExistsCompleted;
        
        /// <remarks/>
        public event GetBatchTypeCompletedEventHandler GetBatchTypeCompleted;
        
        /// <remarks/>
        public event GetBatchesCompletedEventHandler GetBatchesCompleted;
        
        /// <remarks/>
        public event GetBatchCompletedEventHandler GetBatchCompleted;
        
        /// <remarks/>
        public event GetDetailedBatchesCompletedEventHandler GetDetailedBatchesCompleted;
        
        /// <remarks/>
        public event GetDetailedBatchCompletedEventHandler GetDetailedBatchCompleted;
        
        /// <remarks/>
        public event GetDetailedBatches2CompletedEventHandler GetDetailedBatches2Completed;
        
        /// <remarks/>
        public event GetDetailedBatch2CompletedEventHandler GetDetailedBatch2Completed;
        
        /// <remarks/>
        public event FindBatchCompletedEventHandler FindBatchCompleted;
        
        /// <remarks/>
        public event GetFilteredBatchesCompletedEventHandler GetFilteredBatchesCompleted;
        
        /// <remarks/>
        public event UpdateBatchCompletedEventHandler UpdateBatchCompleted;
        
        /// <remarks/>
        public event OpenBatchCompletedEventHandler OpenBatchCompleted;
        
        /// <remarks/>
        public event CloseBatchCompletedEventHandler CloseBatchCompleted;
        
        /// <remarks/>
        public event GetDocumentCompletedEventHandler GetDocumentCompleted;
    }
}

#pragma warning restore 1591
