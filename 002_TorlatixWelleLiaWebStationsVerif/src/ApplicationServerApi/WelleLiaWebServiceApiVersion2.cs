namespace Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi {
    using System.Diagnostics;
    using System.Xml.Serialization;
    using System.Web.Services.Protocols;
    using System.Web.Services;
    using System.ComponentModel;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.6.1038.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="WelleLiaWebServiceSoap", Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(string[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(int[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ServerRequest[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(RegistrationPropertyDef[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Project[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ProcessingStage[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(ProcessingStageExt[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Queue[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(BatchType[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Template[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(BatchTypeIdentity[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Document[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Page[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Batch[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(DetailedBatch[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Document2[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Page2[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(DetailedBatch2[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Task[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(LogRecord[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(TaskPage[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(TaskDocument[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(RegistrationProperty[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(TaskExt[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(TaskExt2[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(User[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(Role[]))]
    public partial class WelleLiaWebServiceApiVersion2 : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        private System.Threading.SendOrPostCallback OpenSessionOperationCompleted;
        
        private System.Threading.SendOrPostCallback OpenSessionExOperationCompleted;

        private System.Threading.SendOrPostCallback GetProjectsOperationCompleted;

        private System.Threading.SendOrPostCallback GetProjectsForUserOperationCompleted;

        private System.Threading.SendOrPostCallback GetProcessingStagesOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetProcessingStagesExtOperationCompleted;

        private System.Threading.SendOrPostCallback GetTemplatesOperationCompleted;

        private System.Threading.SendOrPostCallback GetBatchTypeTemplatesOperationCompleted;

        private System.Threading.SendOrPostCallback CloseSessionOperationCompleted;

        private System.Threading.SendOrPostCallback OpenProjectOperationCompleted;

        private System.Threading.SendOrPostCallback CloseProjectOperationCompleted;

        private System.Threading.SendOrPostCallback GetBatchTypesOperationCompleted;

        private System.Threading.SendOrPostCallback GetAllowedBatchTypesOperationCompleted;
        
        private System.Threading.SendOrPostCallback AddNewBatchOperationCompleted;
        
        private System.Threading.SendOrPostCallback DeleteBatchOperationCompleted;
        
        private System.Threading.SendOrPostCallback AddNewImageOperationCompleted;
        
        private System.Threading.SendOrPostCallback AddNewDocumentOperationCompleted;

        private System.Threading.SendOrPostCallback AddNewEmptyDocumentOperationCompleted;

        private System.Threading.SendOrPostCallback AddNewPageOperationCompleted;

        private System.Threading.SendOrPostCallback ProcessBatchOperationCompleted;

        private System.Threading.SendOrPostCallback GetBatchPercentCompletedOperationCompleted;

        private System.Threading.SendOrPostCallback GetDocumentsOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetDocuments2OperationCompleted;

        private System.Threading.SendOrPostCallback GetDocumentResultsListOperationCompleted;

        private System.Threading.SendOrPostCallback LoadDocumentResultOperationCompleted;

        private System.Threading.SendOrPostCallback IsSessionExistsOperationCompleted;

        private System.Threading.SendOrPostCallback GetBatchTypeOperationCompleted;

        private System.Threading.SendOrPostCallback GetBatchesOperationCompleted;

        private System.Threading.SendOrPostCallback GetBatchOperationCompleted;

        private System.Threading.SendOrPostCallback GetDetailedBatchesOperationCompleted;

        private System.Threading.SendOrPostCallback GetDetailedBatchOperationCompleted;

        private System.Threading.SendOrPostCallback GetDetailedBatches2OperationCompleted;

        private System.Threading.SendOrPostCallback GetDetailedBatch2OperationCompleted;

        private System.Threading.SendOrPostCallback FindBatchOperationCompleted;

        private System.Threading.SendOrPostCallback GetFilteredBatchesOperationCompleted;
        
        private System.Threading.SendOrPostCallback UpdateBatchOperationCompleted;
        
        private System.Threading.SendOrPostCallback OpenBatchOperationCompleted;

        private System.Threading.SendOrPostCallback CloseBatchOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetDocumentOperationCompleted;

        private System.Threading.SendOrPostCallback GetDocument2OperationCompleted;

        private System.Threading.SendOrPostCallback DeletePageOperationCompleted;

        private System.Threading.SendOrPostCallback DeleteDocumentOperationCompleted;

        private System.Threading.SendOrPostCallback AddNewDocumentExOperationCompleted;
        
        private System.Threading.SendOrPostCallback AddNewPageExOperationCompleted;

        private System.Threading.SendOrPostCallback ReplacePageImageOperationCompleted;
        
        private System.Threading.SendOrPostCallback SetDocumentPropertiesOperationCompleted;

        private System.Threading.SendOrPostCallback LoadCustomFileOperationCompleted;

        private System.Threading.SendOrPostCallback SaveCustomFileOperationCompleted;

        private System.Threading.SendOrPostCallback RemoveCustomFileOperationCompleted;

        private System.Threading.SendOrPostCallback GetCustomFileNamesOperationCompleted;

        private System.Threading.SendOrPostCallback LoadAttachmentOperationCompleted;
        
        private System.Threading.SendOrPostCallback SaveAttachmentOperationCompleted;
        
        private System.Threading.SendOrPostCallback RemoveAttachmentOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetAttachmentNamesOperationCompleted;
        
        private System.Threading.SendOrPostCallback WriteToLogOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetAvailableTasksOperationCompleted;

        private System.Threading.SendOrPostCallback GetAvailableTasksByStageIdOperationCompleted;

        private System.Threading.SendOrPostCallback GetTaskInfoOperationCompleted;

        private System.Threading.SendOrPostCallback GetTaskInfoExtOperationCompleted;

        private System.Threading.SendOrPostCallback GetTaskInfoExt2OperationCompleted;

        private System.Threading.SendOrPostCallback CreateTaskOperationCompleted;

        private System.Threading.SendOrPostCallback OpenTaskOperationCompleted;

        private System.Threading.SendOrPostCallback GetTaskOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetTaskByStageIdOperationCompleted;

        private System.Threading.SendOrPostCallback GetCurrentTaskOperationCompleted;

        private System.Threading.SendOrPostCallback GetTaskDocumentsOperationCompleted;
        
        private System.Threading.SendOrPostCallback CloseTaskOperationCompleted;
        
        private System.Threading.SendOrPostCallback CloseTaskExOperationCompleted;
        
        private System.Threading.SendOrPostCallback CancelTaskOperationCompleted;

        private System.Threading.SendOrPostCallback PostponeTaskOperationCompleted;

        private System.Threading.SendOrPostCallback GetPostponedTasksOperationCompleted;

        private System.Threading.SendOrPostCallback GetPostponedTasksExt2OperationCompleted;

        private System.Threading.SendOrPostCallback SendTaskToExceptionOperationCompleted;

        private System.Threading.SendOrPostCallback SendTaskOperationCompleted;

        private System.Threading.SendOrPostCallback GetNewTicketOperationCompleted;

        private System.Threading.SendOrPostCallback UpdateTicketOperationCompleted;
        
        private System.Threading.SendOrPostCallback ReleaseTicketOperationCompleted;

        private System.Threading.SendOrPostCallback HasRightsForBatchTypeOperationCompleted;

        private System.Threading.SendOrPostCallback GetSettingValueOperationCompleted;

        private System.Threading.SendOrPostCallback SetSettingValueOperationCompleted;
        
        private System.Threading.SendOrPostCallback FindUserOperationCompleted;

        private System.Threading.SendOrPostCallback AddUserIfNotExistOperationCompleted;

        private System.Threading.SendOrPostCallback GetUserOperationCompleted;

        private System.Threading.SendOrPostCallback GetUsersOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetAvailableUsersOperationCompleted;
        
        private System.Threading.SendOrPostCallback CreateRequestOperationCompleted;

        private System.Threading.SendOrPostCallback DeleteRequestOperationCompleted;

        private System.Threading.SendOrPostCallback GetRequestStatusOperationCompleted;

        private System.Threading.SendOrPostCallback SetRequestStatusOperationCompleted;

        private System.Threading.SendOrPostCallback GetRequestsOperationCompleted;

        private System.Threading.SendOrPostCallback GetAvailableQueuesOperationCompleted;
        
        private System.Threading.SendOrPostCallback AddNewBatchExtOperationCompleted;

        private System.Threading.SendOrPostCallback GetBatchesExtOperationCompleted;

        private System.Threading.SendOrPostCallback GetTaskExtOperationCompleted;

        private System.Threading.SendOrPostCallback GetTaskByStageIdExtOperationCompleted;

        private System.Threading.SendOrPostCallback GetAvailableTasksExtOperationCompleted;

        private System.Threading.SendOrPostCallback GetAvailableTasksByStageIdExtOperationCompleted;

        private System.Threading.SendOrPostCallback GetAvailableTasksExt2OperationCompleted;

        private System.Threading.SendOrPostCallback GetAvailableTasksByStageIdExt2OperationCompleted;

        private System.Threading.SendOrPostCallback GetUserStatisticsOperationCompleted;

        private System.Threading.SendOrPostCallback GetRolesOperationCompleted;

        private System.Threading.SendOrPostCallback GetUserRolesOperationCompleted;
        
        private System.Threading.SendOrPostCallback SetTaskPriorityOperationCompleted;
        
        private System.Threading.SendOrPostCallback SetDocumentPriorityOperationCompleted;

        private bool useDefaultCredentialsSetExplicitly;
        
        public WelleLiaWebServiceApiVersion2() {
            this.Url = global::Torlatix.WelleLia.WebStations.Verification.Properties.Settings.Default.VerificationStation_ApplicationServerApi_WelleLiaWebServiceApiVersion2;
            if ((this.IsLocalFileSystemWebService(this.Url) == true)) {
                this.UseDefaultCredentials = true;
                this.useDefaultCredentialsSetExplicitly = false;
            }
            else {
                this.useDefaultCredentialsSetExplicitly = true;
            }
        }
        
        public new string Url {
            get {
                return base.Url;
            }
            set {
                if ((((this.IsLocalFileSystemWebService(base.Url) == true) 
                            && (this.useDefaultCredentialsSetExplicitly == false)) 
                            && (this.IsLocalFileSystemWebService(value) == false))) {
                    base.UseDefaultCredentials = false;
                }
                base.Url = value;
            }
        }
        
        public new bool UseDefaultCredentials {
            get {
                return base.UseDefaultCredentials;
            }
            set {
                base.UseDefaultCredentials = value;
                this.useDefaultCredentialsSetExplicitly = true;
            }
        }
        
        public event OpenSessionCompletedEventHandler OpenSessionCompleted;
        
        public event OpenSessionExCompletedEventHandler OpenSessionExCompleted;

        public event GetProjectsCompletedEventHandler GetProjectsCompleted;

        public event GetProjectsForUserCompletedEventHandler GetProjectsForUserCompleted;

        public event GetProcessingStagesCompletedEventHandler GetProcessingStagesCompleted;
        
        public event GetProcessingStagesExtCompletedEventHandler GetProcessingStagesExtCompleted;

        public event GetTemplatesCompletedEventHandler GetTemplatesCompleted;

        public event GetBatchTypeTemplatesCompletedEventHandler GetBatchTypeTemplatesCompleted;

        public event CloseSessionCompletedEventHandler CloseSessionCompleted;

        public event OpenProjectCompletedEventHandler OpenProjectCompleted;

        public event CloseProjectCompletedEventHandler CloseProjectCompleted;

        public event GetBatchTypesCompletedEventHandler GetBatchTypesCompleted;
    }
}
