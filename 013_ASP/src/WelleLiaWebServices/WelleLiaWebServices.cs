namespace WelleLiaWebServices {
    
    /// <remarks/>
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(BatchItemReference[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(int[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(TemplateInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(string[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(LockInfo[]))]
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
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(DBCacheInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ProjectInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(RegistrationPropertyInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(BatchInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(AssemblingErrorInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(IndexedFieldInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(PageInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(DocumentInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(RegistrationPropertyDef[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(BatchTypeInfo[]))]
    public partial class WelleLiaWebServices : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        private System.Threading.SendOrPostCallback GetProjectsOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetProjectInfoOperationCompleted;
        
        private System.Threading.SendOrPostCallback FindProjectOperationCompleted;
        
        private System.Threading.SendOrPostCallback AddNewProjectOperationCompleted;
        
        private System.Threading.SendOrPostCallback LoadProjectOperationCompleted;
        
        private System.Threading.SendOrPostCallback SaveProjectOperationCompleted;
        
        private System.Threading.SendOrPostCallback OpenProjectOperationCompleted;
        
        private System.Threading.SendOrPostCallback CloseProjectOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetBatchesOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetUpdatedBatchesOperationCompleted;
        
        private System.Threading.SendOrPostCallback FindBatchesOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetFilteredBatchesOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetBatchesForDelayedRemoveOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetExpiredSessionsOperationCompleted;
        
        private System.Threading.SendOrPostCallback AddNewBatchOperationCompleted;
        
        private System.Threading.SendOrPostCallback DeleteBatchOperationCompleted;
        
        private System.Threading.SendOrPostCallback LoadBatchOperationCompleted;
        
        private System.Threading.SendOrPostCallback SaveBatchOperationCompleted;
        
        private System.Threading.SendOrPostCallback OpenBatchOperationCompleted;
        
        private System.Threading.SendOrPostCallback CloseBatchOperationCompleted;
        
        private System.Threading.SendOrPostCallback UpdateBatchStatisticsOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetDocumentsOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetUpdatedDocumentsOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetDocumentLocksOperationCompleted;
        
        private System.Threading.SendOrPostCallback AddNewDocumentOperationCompleted;
        
        private System.Threading.SendOrPostCallback MoveDocumentOperationCompleted;
        
        private System.Threading.SendOrPostCallback LockDocumentOperationCompleted;
        
        private System.Threading.SendOrPostCallback LoadDocumentOperationCompleted;
        
        private System.Threading.SendOrPostCallback SaveDocumentOperationCompleted;
        
        private System.Threading.SendOrPostCallback SaveDocumentsOperationCompleted;
        
        private System.Threading.SendOrPostCallback LoadDocumentSourceImageOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetDocumentSourceImageNameOperationCompleted;
        
        private System.Threading.SendOrPostCallback AddNewPageOperationCompleted;
        
        private System.Threading.SendOrPostCallback LoadPageOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetTemplatesOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetUpdatedTemplatesOperationCompleted;
        
        private System.Threading.SendOrPostCallback AddNewTemplateOperationCompleted;
        
        private System.Threading.SendOrPostCallback DeleteTemplateOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetCheckoutInfoOperationCompleted;
        
        private System.Threading.SendOrPostCallback CheckOutTemplateOperationCompleted;
        
        private System.Threading.SendOrPostCallback LoadTemplateOperationCompleted;
        
        private System.Threading.SendOrPostCallback CheckInTemplateOperationCompleted;
        
        private System.Threading.SendOrPostCallback UndoCheckoutTemplateOperationCompleted;
        
        private System.Threading.SendOrPostCallback UpdateTemplateInfoOperationCompleted;
        
        private System.Threading.SendOrPostCallback MoveTemplateOperationCompleted;
        
        private System.Threading.SendOrPostCallback LoadTemplateAttachmentOperationCompleted;
        
        private System.Threading.SendOrPostCallback SaveTemplateAttachmentOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetAttachmentNamesOperationCompleted;
        
        private System.Threading.SendOrPostCallback RemoveAttachmentOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetBatchTypesOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetUpdatedBatchTypesOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetAllowedBatchTypesOperationCompleted;
        
        private System.Threading.SendOrPostCallback AddNewBatchTypeOperationCompleted;
        
        private System.Threading.SendOrPostCallback DeleteBatchTypeOperationCompleted;
        
        private System.Threading.SendOrPostCallback LoadBatchTypeOperationCompleted;
        
        private System.Threading.SendOrPostCallback SaveBatchTypeOperationCompleted;
        
        private System.Threading.SendOrPostCallback DeleteLockedOperationCompleted;
        
        private System.Threading.SendOrPostCallback ReleaseLockOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetStorageIdentityOperationCompleted;
        
        private System.Threading.SendOrPostCallback OpenSessionOperationCompleted;
        
        private System.Threading.SendOrPostCallback CloseSessionOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetSessionInfoOperationCompleted;
        
        private System.Threading.SendOrPostCallback CreateTaskOperationCompleted;
        
        private System.Threading.SendOrPostCallback CreateTasksForFreeDocumentsOperationCompleted;
        
        private System.Threading.SendOrPostCallback OpenTaskOperationCompleted;
        
        private System.Threading.SendOrPostCallback HasTaskOperationCompleted;
        
        private System.Threading.SendOrPostCallback CloseTaskOperationCompleted;
        
        private System.Threading.SendOrPostCallback RouteTaskDocumentsOperationCompleted;
        
        private System.Threading.SendOrPostCallback CancelTaskOperationCompleted;
        
        private System.Threading.SendOrPostCallback DestroyTaskOperationCompleted;
        
        private System.Threading.SendOrPostCallback SendTaskOperationCompleted;
        
        private System.Threading.SendOrPostCallback SendBatchToStageOperationCompleted;
        
        private System.Threading.SendOrPostCallback SendDocumentsToStageOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetCurrentTaskOperationCompleted;
        
        private System.Threading.SendOrPostCallback SetCurrentTaskOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetAvailableQueuesOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetQueueTasksOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetPostponedTasksOperationCompleted;
        
        private System.Threading.SendOrPostCallback LoadRoutingSchemaOperationCompleted;
        
        private System.Threading.SendOrPostCallback SaveRoutingSchemaOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetTaskItemsOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetBatchItemsOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetTaskInfoOperationCompleted;
        
        private System.Threading.SendOrPostCallback SetTaskAttributesOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetUsersOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetUsersExOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetUserInfoOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetCurrentUserRolesOperationCompleted;
        
        private System.Threading.SendOrPostCallback WriteToLogOperationCompleted;
        
        private System.Threading.SendOrPostCallback RegisterProcessingNodeOperationCompleted;
        
        private System.Threading.SendOrPostCallback UnregisterProcessingNodeOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetDatabaseConnectionStringOperationCompleted;
        
        private System.Threading.SendOrPostCallback SetDatabaseConnectionStringOperationCompleted;
        
        private System.Threading.SendOrPostCallback ConfigureDatabaseOperationCompleted;
        
        private System.Threading.SendOrPostCallback ConfigureOracleDatabaseOperationCompleted;
        
        private System.Threading.SendOrPostCallback CheckServerConnectionOperationCompleted;
        
        private System.Threading.SendOrPostCallback CheckOracleServerConnectionOperationCompleted;
        
        private System.Threading.SendOrPostCallback UpgradeDatabaseOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetFileStoragePathOperationCompleted;
        
        private System.Threading.SendOrPostCallback SetFileStoragePathOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetServerDrivesInfoOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetFileStorageInfoOperationCompleted;
        
        private System.Threading.SendOrPostCallback DeleteProjectOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetLicenseParametersOperationCompleted;
        
        private System.Threading.SendOrPostCallback UpdateLicenseParametersOperationCompleted;
        
        private System.Threading.SendOrPostCallback ResetLicenseParametersOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetNewTicketOperationCompleted;
        
        private System.Threading.SendOrPostCallback UpdateTicketOperationCompleted;
        
        private System.Threading.SendOrPostCallback ReleaseTicketOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetTicketsOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetLoggedOnUserNameOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetBLOBOperationCompleted;
        
        private System.Threading.SendOrPostCallback SendBLOBOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetStatisticsOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetWorkstationTypesOperationCompleted;
        
        private System.Threading.SendOrPostCallback SaveWorkstationTypesOperationCompleted;
        
        private System.Threading.SendOrPostCallback AddWorkstationTypeOperationCompleted;
        
        private System.Threading.SendOrPostCallback DeleteWorkstationTypeOperationCompleted;
        
        private System.Threading.SendOrPostCallback UpdateWorkstationTypeOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetRolesOperationCompleted;
        
        private System.Threading.SendOrPostCallback SaveRolesOperationCompleted;
        
        private System.Threading.SendOrPostCallback AddRoleOperationCompleted;
        
        private System.Threading.SendOrPostCallback DeleteRoleOperationCompleted;
        
        private System.Threading.SendOrPostCallback UpdateRoleOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetDBCachesOperationCompleted;
        
        private System.Threading.SendOrPostCallback SaveDBCacheOperationCompleted;
        
        private System.Threading.SendOrPostCallback DeleteDBCacheOperationCompleted;
        
        private System.Threading.SendOrPostCallback RebuildDBCacheOperationCompleted;
        
        private System.Threading.SendOrPostCallback DBCacheLookupOperationCompleted;
        
        private System.Threading.SendOrPostCallback AddDBCacheRecordOperationCompleted;
        
        private System.Threading.SendOrPostCallback UpdateDBCacheRecordOperationCompleted;
        
        private System.Threading.SendOrPostCallback DeleteDBCacheRecordOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetVersionOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetVersionExWOperationCompleted;
        
        private System.Threading.SendOrPostCallback CreateRequestOperationCompleted;
        
        private System.Threading.SendOrPostCallback DeleteRequestOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetRequestStatusOperationCompleted;
        
        private System.Threading.SendOrPostCallback SetRequestStatusOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetRequestsOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetRequestInfoOperationCompleted;
        
        private System.Threading.SendOrPostCallback StartCleanupJobOperationCompleted;
        
        /// <remarks/>
        public WelleLiaWebServices() {
            string urlSetting = System.Configuration.ConfigurationManager.AppSettings["WelleLiaWebServices.WebServices"];
            if ((urlSetting != null)) {
                this.Url = urlSetting;
            }
            else {
                this.Url = "http://localhost/WelleLia11/Server/WebServices.dll?Handler=Default";
            }
        }
        
        /// <remarks/>
        public event GetProjectsCompletedEventHandler GetProjectsCompleted;
        
        /// <remarks/>
        public event GetProjectInfoCompletedEventHandler GetProjectInfoCompleted;
        
        /// <remarks/>
        public event FindProjectCompletedEventHandler FindProjectCompleted;
        
        /// <remarks/>
        public event AddNewProjectCompletedEventHandler AddNewProjectCompleted;
        
        /// <remarks/>
        public event LoadProjectCompletedEventHandler LoadProjectCompleted;
        
        /// <remarks/>
        public event SaveProjectCompletedEventHandler SaveProjectCompleted;
        
        /// <remarks/>
        public event OpenProjectCompletedEventHandler OpenProjectCompleted;
    }
}
