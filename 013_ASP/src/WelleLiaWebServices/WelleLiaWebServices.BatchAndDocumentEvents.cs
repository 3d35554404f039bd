namespace WelleLiaWebServices {
    
    
    /// <remarks/>
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(DBCacheInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(BatchItemReference[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ProjectInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(RegistrationPropertyInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(BatchInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(int[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(AssemblingErrorInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(IndexedFieldInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(PageInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(DocumentInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(LockInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(TemplateInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(string[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(RegistrationPropertyDef[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(BatchTypeInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(QueueInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Task[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(RoutingNode[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(TaskItemInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(UserInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(LogRecord[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(DriveInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(LicenseStationInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(LicenseCustomFeature[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(TicketInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(MethodStatistics[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(SearchPair[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(SearchResultField[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(SearchResultRow[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(MessageInfo[]))]
    public partial class WelleLiaWebServices : System.Web.Services.Protocols.SoapHttpClientProtocol {
        /// <remarks/>
        public event CloseProjectCompletedEventHandler CloseProjectCompleted;
        /// <remarks/>
        public event GetBatchesCompletedEventHandler GetBatchesCompleted;
        /// <remarks/>
        public event GetUpdatedBatchesCompletedEventHandler GetUpdatedBatchesCompleted;
        /// <remarks/>
        public event FindBatchesCompletedEventHandler FindBatchesCompleted;
        /// <remarks/>
        public event GetFilteredBatchesCompletedEventHandler GetFilteredBatchesCompleted;
        /// <remarks/>
        public event GetBatchesForDelayedRemoveCompletedEventHandler GetBatchesForDelayedRemoveCompleted;
        /// <remarks/>
        public event GetExpiredSessionsCompletedEventHandler GetExpiredSessionsCompleted;
        /// <remarks/>
        public event AddNewBatchCompletedEventHandler AddNewBatchCompleted;
        /// <remarks/>
        public event DeleteBatchCompletedEventHandler DeleteBatchCompleted;
        /// <remarks/>
        public event LoadBatchCompletedEventHandler LoadBatchCompleted;
        /// <remarks/>
        public event SaveBatchCompletedEventHandler SaveBatchCompleted;
        /// <remarks/>
        public event OpenBatchCompletedEventHandler OpenBatchCompleted;
        /// <remarks/>
        public event CloseBatchCompletedEventHandler CloseBatchCompleted;
        /// <remarks/>
        public event UpdateBatchStatisticsCompletedEventHandler UpdateBatchStatisticsCompleted;
        /// <remarks/>
        public event GetDocumentsCompletedEventHandler GetDocumentsCompleted;
        /// <remarks/>
        public event GetUpdatedDocumentsCompletedEventHandler GetUpdatedDocumentsCompleted;
        /// <remarks/>
        public event GetDocumentLocksCompletedEventHandler GetDocumentLocksCompleted;
        /// <remarks/>
        public event AddNewDocumentCompletedEventHandler AddNewDocumentCompleted;
        /// <remarks/>
        public event MoveDocumentCompletedEventHandler MoveDocumentCompleted;
        /// <remarks/>
        public event LockDocumentCompletedEventHandler LockDocumentCompleted;
        /// <remarks/>
        public event LoadDocumentCompletedEventHandler LoadDocumentCompleted;
        /// <remarks/>
        public event SaveDocumentCompletedEventHandler SaveDocumentCompleted;
        /// <remarks/>
        public event SaveDocumentsCompletedEventHandler SaveDocumentsCompleted;
        /// <remarks/>
        public event LoadDocumentSourceImageCompletedEventHandler LoadDocumentSourceImageCompleted;
        /// <remarks/>
        public event GetDocumentSourceImageNameCompletedEventHandler GetDocumentSourceImageNameCompleted;
        /// <remarks/>
        public event AddNewPageCompletedEventHandler AddNewPageCompleted;
    }
}
