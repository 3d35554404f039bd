namespace Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi {
    using System.Diagnostics;
    using System.Web.Services;
    using System.ComponentModel;
    using System.Web.Services.Protocols;
    using System;
    using System.Xml.Serialization;
    
    
    public partial class WelleLiaWebServiceApiVersion2 : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
         public void GetAvailableTasksExt2Async(int sessionId, int projectId, int processingStage, bool onlyPrivateBatches, object userState) {
            if ((this.GetAvailableTasksExt2OperationCompleted == null)) {
                this.GetAvailableTasksExt2OperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetAvailableTasksExt2OperationCompleted);
            }
            this.InvokeAsync("GetAvailableTasksExt2", new object[] {
                        sessionId,
                        projectId,
                        processingStage,
                        onlyPrivateBatches}, this.GetAvailableTasksExt2OperationCompleted, userState);
        }
        
        private void OnGetAvailableTasksExt2OperationCompleted(object arg) {
            if ((this.getAvailableTasksExt2Completed != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs e = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.getAvailableTasksExt2Completed(this, new GetAvailableTasksExt2CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetAvailableTasksByStageIdExt2", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public TaskListExt2 GetAvailableTasksByStageIdExt2(int sessionId, int projectId, [System.Xml.Serialization.XmlArrayItemAttribute("stageId", IsNullable=false)] [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)] int[] stageIds, bool onlyPrivateBatches) {
            object[] results = this.Invoke("GetAvailableTasksByStageIdExt2", new object[] {
                        sessionId,
                        projectId,
                        stageIds,
                        onlyPrivateBatches});
            return ((TaskListExt2)(results[0]));
        }
        
         public void GetAvailableTasksByStageIdExt2Async(int sessionId, int projectId, int[] stageIds, bool onlyPrivateBatches) {
            this.GetAvailableTasksByStageIdExt2Async(sessionId, projectId, stageIds, onlyPrivateBatches, null);
        }
        
         public void GetAvailableTasksByStageIdExt2Async(int sessionId, int projectId, int[] stageIds, bool onlyPrivateBatches, object userState) {
            if ((this.GetAvailableTasksByStageIdExt2OperationCompleted == null)) {
                this.GetAvailableTasksByStageIdExt2OperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetAvailableTasksByStageIdExt2OperationCompleted);
            }
            this.InvokeAsync("GetAvailableTasksByStageIdExt2", new object[] {
                        sessionId,
                        projectId,
                        stageIds,
                        onlyPrivateBatches}, this.GetAvailableTasksByStageIdExt2OperationCompleted, userState);
        }
        
        private void OnGetAvailableTasksByStageIdExt2OperationCompleted(object arg) {
            if ((this.getAvailableTasksByStageIdExt2Completed != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs e = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.getAvailableTasksByStageIdExt2Completed(this, new GetAvailableTasksByStageIdExt2CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetUserStatistics", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("userStat")]
        public UserStatistics GetUserStatistics(int userId, long fromDate, long toDate) {
            object[] results = this.Invoke("GetUserStatistics", new object[] {
                        userId,
                        fromDate,
                        toDate});
            return ((UserStatistics)(results[0]));
        }
        
         public void GetUserStatisticsAsync(int userId, long fromDate, long toDate) {
            this.GetUserStatisticsAsync(userId, fromDate, toDate, null);
        }
        
         public void GetUserStatisticsAsync(int userId, long fromDate, long toDate, object userState) {
            if ((this.GetUserStatisticsOperationCompleted == null)) {
                this.GetUserStatisticsOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetUserStatisticsOperationCompleted);
            }
            this.InvokeAsync("GetUserStatistics", new object[] {
                        userId,
                        fromDate,
                        toDate}, this.GetUserStatisticsOperationCompleted, userState);
        }
        
        private void OnGetUserStatisticsOperationCompleted(object arg) {
            if ((this.getUserStatisticsCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs e = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.getUserStatisticsCompleted(this, new GetUserStatisticsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetRoles", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        [return: System.Xml.Serialization.XmlArrayAttribute("roles", IsNullable=true)]
        public Role[] GetRoles(int projectId) {
            object[] results = this.Invoke("GetRoles", new object[] {
                        projectId});
            return ((Role[])(results[0]));
        }
        
         public void GetRolesAsync(int projectId) {
            this.GetRolesAsync(projectId, null);
        }
        
        public void GetRolesAsync(int projectId, object userState) {
            if ((this.GetRolesOperationCompleted == null)) {
                this.GetRolesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetRolesOperationCompleted);
            }
            this.InvokeAsync("GetRoles", new object[] {
                        projectId}, this.GetRolesOperationCompleted, userState);
        }
        
        private void OnGetRolesOperationCompleted(object arg) {
            if ((this.getRolesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs e = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.getRolesCompleted(this, new GetRolesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetUserRoles", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("roles", IsNullable=true)]
        public int[] GetUserRoles(int projectId) {
            object[] results = this.Invoke("GetUserRoles", new object[] {
                        projectId});
            return ((int[])(results[0]));
        }
        
         public void GetUserRolesAsync(int projectId) {
            this.GetUserRolesAsync(projectId, null);
        }
        
         public void GetUserRolesAsync(int projectId, object userState) {
            if ((this.GetUserRolesOperationCompleted == null)) {
                this.GetUserRolesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetUserRolesOperationCompleted);
            }
            this.InvokeAsync("GetUserRoles", new object[] {
                        projectId}, this.GetUserRolesOperationCompleted, userState);
        }
        
        private void OnGetUserRolesOperationCompleted(object arg) {
            if ((this.getUserRolesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs e = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.getUserRolesCompleted(this, new GetUserRolesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SetTaskPriority", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void SetTaskPriority(int sessionId, int taskId, int priority) {
            this.Invoke("SetTaskPriority", new object[] {
                        sessionId,
                        taskId,
                        priority});
        }
        
         public void SetTaskPriorityAsync(int sessionId, int taskId, int priority) {
            this.SetTaskPriorityAsync(sessionId, taskId, priority, null);
        }
        
         public void SetTaskPriorityAsync(int sessionId, int taskId, int priority, object userState) {
            if ((this.SetTaskPriorityOperationCompleted == null)) {
                this.SetTaskPriorityOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSetTaskPriorityOperationCompleted);
            }
            this.InvokeAsync("SetTaskPriority", new object[] {
                        sessionId,
                        taskId,
                        priority}, this.SetTaskPriorityOperationCompleted, userState);
        }
        
        private void OnSetTaskPriorityOperationCompleted(object arg) {
            if ((this.setTaskPriorityCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs e = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.setTaskPriorityCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SetDocumentPriority", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void SetDocumentPriority(int sessionId, int documentId, int priority) {
            this.Invoke("SetDocumentPriority", new object[] {
                        sessionId,
                        documentId,
                        priority});
        }
        
         public void SetDocumentPriorityAsync(int sessionId, int documentId, int priority) {
            this.SetDocumentPriorityAsync(sessionId, documentId, priority, null);
        }
        
         public void SetDocumentPriorityAsync(int sessionId, int documentId, int priority, object userState) {
            if ((this.SetDocumentPriorityOperationCompleted == null)) {
                this.SetDocumentPriorityOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSetDocumentPriorityOperationCompleted);
            }
            this.InvokeAsync("SetDocumentPriority", new object[] {
                        sessionId,
                        documentId,
                        priority}, this.SetDocumentPriorityOperationCompleted, userState);
        }
        
        private void OnSetDocumentPriorityOperationCompleted(object arg) {
            if ((this.setDocumentPriorityCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs e = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.setDocumentPriorityCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
         public new void CancelAsync(object userState) {
            base.CancelAsync(userState);
        }
        
        private bool IsLocalFileSystemWebService(string url) {
            if (((url == null) 
                        || (url == string.Empty))) {
                return false;
            }
            System.Uri wsUri = new System.Uri(url);
            if (((wsUri.Port >= 1024) 
                        && (string.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) == 0))) {
                return true;
            }
            return false;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class Role {
        
        private int idField;
        
        private int typeField;
        
        private string nameField;
        
        private int projectIdField;
        
        private int attributesField;
        
        public int Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        public int Type {
            get {
                return this.typeField;
            }
            set {
                this.typeField = value;
            }
        }
        
        public string Name {
            get {
                return this.nameField;
            }
            set {
                this.nameField = value;
            }
        }
        
        public int ProjectId {
            get {
                return this.projectIdField;
            }
            set {
                this.projectIdField = value;
            }
        }
        
        public int Attributes {
            get {
                return this.attributesField;
            }
            set {
                this.attributesField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class Project {
        
        private int idField;
        
        private string nameField;
        
        private string guidField;
        
        private bool isTestProjectField;
        
        public int Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        public string Name {
            get {
                return this.nameField;
            }
            set {
                this.nameField = value;
            }
        }
        
        public string Guid {
            get {
                return this.guidField;
            }
            set {
                this.guidField = value;
            }
        }
        
        public bool IsTestProject {
            get {
                return this.isTestProjectField;
            }
            set {
                this.isTestProjectField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class UserStatistics {
        
        private int batchesCountField;
        
        private int documentsCountField;
        
        private int pagesCountField;
        
        public int BatchesCount {
            get {
                return this.batchesCountField;
            }
            set {
                this.batchesCountField = value;
            }
        }
        
        public int DocumentsCount {
            get {
                return this.documentsCountField;
            }
            set {
                this.documentsCountField = value;
            }
        }
        
        public int PagesCount {
            get {
                return this.pagesCountField;
            }
            set {
                this.pagesCountField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class TaskListExt {
        
        private TaskExt[] tasksField;
        
        private int tasksCountField;
        
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        public TaskExt[] Tasks {
            get {
                return this.tasksField;
            }
            set {
                this.tasksField = value;
            }
        }
        
        public int TasksCount {
            get {
                return this.tasksCountField;
            }
            set {
                this.tasksCountField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class TaskExt {
        
        private int idField;
        
        private int projectIdField;
        
        private int batchIdField;
        
        private int priorityField;
        
        private uint statusField;
        
        private long creationTimeField;
        
        private long modificationTimeField;
        
        private string commentField;
        
        private int stageTypeField;
        
        private int userIdField;
        
        private int flagsField;
        
        private int creatorIdField;
        
        private string batchNameField;
        
        private int stageExternalIdField;
        
        public int Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        public int ProjectId {
            get {
                return this.projectIdField;
            }
            set {
                this.projectIdField = value;
            }
        }
        
        public int BatchId {
            get {
                return this.batchIdField;
            }
            set {
                this.batchIdField = value;
            }
        }
        
        public int Priority {
            get {
                return this.priorityField;
            }
            set {
                this.priorityField = value;
            }
        }
        
        public uint Status {
            get {
                return this.statusField;
            }
            set {
                this.statusField = value;
            }
        }
        
        public long CreationTime {
            get {
                return this.creationTimeField;
            }
            set {
                this.creationTimeField = value;
            }
        }
        
        public long ModificationTime {
            get {
                return this.modificationTimeField;
            }
            set {
                this.modificationTimeField = value;
            }
        }
        
        public string Comment {
            get {
                return this.commentField;
            }
            set {
                this.commentField = value;
            }
        }
        
        public int StageType {
            get {
                return this.stageTypeField;
            }
            set {
                this.stageTypeField = value;
            }
        }
        
        public int UserId {
            get {
                return this.userIdField;
            }
            set {
                this.userIdField = value;
            }
        }
        
        public int Flags {
            get {
                return this.flagsField;
            }
            set {
                this.flagsField = value;
            }
        }
        
        public int CreatorId {
            get {
                return this.creatorIdField;
            }
            set {
                this.creatorIdField = value;
            }
        }
        
        public string BatchName {
            get {
                return this.batchNameField;
            }
            set {
                this.batchNameField = value;
            }
        }
        
        public int StageExternalId {
            get {
                return this.stageExternalIdField;
            }
            set {
                this.stageExternalIdField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class Queue {
        
        private string nameField;
        
        private int stageTypeField;
        
        private int tasksCountField;
        
        private int userTasksCountField;
        
        private int postponedTaskCountField;
        
        private bool isEnabledField;
        
        private int idField;
        
        public string Name {
            get {
                return this.nameField;
            }
            set {
                this.nameField = value;
            }
        }
        
        public int StageType {
            get {
                return this.stageTypeField;
            }
            set {
                this.stageTypeField = value;
            }
        }
        
        public int TasksCount {
            get {
                return this.tasksCountField;
            }
            set {
                this.tasksCountField = value;
            }
        }
        
        public int UserTasksCount {
            get {
                return this.userTasksCountField;
            }
            set {
                this.userTasksCountField = value;
            }
        }
        
        public int PostponedTaskCount {
            get {
                return this.postponedTaskCountField;
            }
            set {
                this.postponedTaskCountField = value;
            }
        }
        
        public bool IsEnabled {
            get {
                return this.isEnabledField;
            }
            set {
                this.isEnabledField = value;
            }
        }
        
        public int Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class ServerRequest {
        
        private int idField;
        
        private int batchIdField;
        
        private int taskIdField;
        
        private int sessionIdField;
        
        private int statusField;
        
        public int Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        public int BatchId {
            get {
                return this.batchIdField;
            }
            set {
                this.batchIdField = value;
            }
        }
        
        public int TaskId {
            get {
                return this.taskIdField;
            }
            set {
                this.taskIdField = value;
            }
        }
        
        public int SessionId {
            get {
                return this.sessionIdField;
            }
            set {
                this.sessionIdField = value;
            }
        }
        
        public int Status {
            get {
                return this.statusField;
            }
            set {
                this.statusField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class UserList {
        
        private User[] usersField;
        
        private int usersCountField;
        
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        public User[] Users {
            get {
                return this.usersField;
            }
            set {
                this.usersField = value;
            }
        }
        
        public int UsersCount {
            get {
                return this.usersCountField;
            }
            set {
                this.usersCountField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class User {
        
        private int idField;
        
        private string nameField;
        
        private string fullNameField;
        
        public int Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        public string Name {
            get {
                return this.nameField;
            }
            set {
                this.nameField = value;
            }
        }
        
        public string FullName {
            get {
                return this.fullNameField;
            }
            set {
                this.fullNameField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class TicketInfo {
        
        private int ticketIdField;
        
        private string licenseNumberField;
        
        private int stationTypeField;
        
        private long expirationDateField;
        
        private long expirationPeriodField;
        
        private uint availableModulesField;
        
        private int issuedForSessionIdField;
        
        private string signatureField;
        
        public int TicketId {
            get {
                return this.ticketIdField;
            }
            set {
                this.ticketIdField = value;
            }
        }
        
        public string LicenseNumber {
            get {
                return this.licenseNumberField;
            }
            set {
                this.licenseNumberField = value;
            }
        }
        
        public int StationType {
            get {
                return this.stationTypeField;
            }
            set {
                this.stationTypeField = value;
            }
        }
        
        public long ExpirationDate {
            get {
                return this.expirationDateField;
            }
            set {
                this.expirationDateField = value;
            }
        }
        
        public long ExpirationPeriod {
            get {
                return this.expirationPeriodField;
            }
            set {
                this.expirationPeriodField = value;
            }
        }
        
        public uint AvailableModules {
            get {
                return this.availableModulesField;
            }
            set {
                this.availableModulesField = value;
            }
        }
        
        public int IssuedForSessionId {
            get {
                return this.issuedForSessionIdField;
            }
            set {
                this.issuedForSessionIdField = value;
            }
        }
        
        public string Signature {
            get {
                return this.signatureField;
            }
            set {
                this.signatureField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class TaskListExt2 {
        
        private TaskExt2[] tasksField;
        
        private int tasksCountField;
        
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        public TaskExt2[] Tasks {
            get {
                return this.tasksField;
            }
            set {
                this.tasksField = value;
            }
        }
        
        public int TasksCount {
            get {
                return this.tasksCountField;
            }
            set {
                this.tasksCountField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class TaskExt2 {
        
        private int idField;
        
        private int projectIdField;
        
        private int batchTypeIdField;
        
        private int batchIdField;
        
        private int priorityField;
        
        private uint statusField;
        
        private long creationTimeField;
        
        private long modificationTimeField;
        
        private string commentField;
        
        private int stageTypeField;
        
        private int userIdField;
        
        private int flagsField;
        
        private int creatorIdField;
        
        private string batchNameField;
        
        private int stageExternalIdField;
        
        public int Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        public int ProjectId {
            get {
                return this.projectIdField;
            }
            set {
                this.projectIdField = value;
            }
        }
        
        public int BatchTypeId {
            get {
                return this.batchTypeIdField;
            }
            set {
                this.batchTypeIdField = value;
            }
        }
        
        public int BatchId {
            get {
                return this.batchIdField;
            }
            set {
                this.batchIdField = value;
            }
        }
        
        public int Priority {
            get {
                return this.priorityField;
            }
            set {
                this.priorityField = value;
            }
        }
        
        public uint Status {
            get {
                return this.statusField;
            }
            set {
                this.statusField = value;
            }
        }
        
        public long CreationTime {
            get {
                return this.creationTimeField;
            }
            set {
                this.creationTimeField = value;
            }
        }
        
        public long ModificationTime {
            get {
                return this.modificationTimeField;
            }
            set {
                this.modificationTimeField = value;
            }
        }
        
        public string Comment {
            get {
                return this.commentField;
            }
            set {
                this.commentField = value;
            }
        }
        
        public int StageType {
            get {
                return this.stageTypeField;
            }
            set {
                this.stageTypeField = value;
            }
        }
        
        public int UserId {
            get {
                return this.userIdField;
            }
            set {
                this.userIdField = value;
            }
        }
        
        public int Flags {
            get {
                return this.flagsField;
            }
            set {
                this.flagsField = value;
            }
        }
        
        public int CreatorId {
            get {
                return this.creatorIdField;
            }
            set {
                this.creatorIdField = value;
            }
        }
        
        public string BatchName {
            get {
                return this.batchNameField;
            }
            set {
                this.batchNameField = value;
            }
        }
        
        public int StageExternalId {
            get {
                return this.stageExternalIdField;
            }
            set {
                this.stageExternalIdField = value;
            }
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.6.1064.2")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class TaskPage {
        
        private int pageIdField;
        
        private int uncertainSymbolsField;
        
        private int verificationSymbolsField;
        
        private int totalSymbolsField;
        
        private string commentField;
        
        private string imageFileNameField;
        
        private string imageSourceDetailsField;
        
        private int imageSourcePageNumberField;
        
        private int imageSourceTypeField;
        
        private int flagsField;
        
        private int versionField;
        
        public int PageId {
            get {
                return this.pageIdField;
            }
            set {
                this.pageIdField = value;
            }
        }
        
        public int UncertainSymbols {
            get {
                return this.uncertainSymbolsField;
            }
            set {
                this.uncertainSymbolsField = value;
            }
        }
        
        public int VerificationSymbols {
            get {
                return this.verificationSymbolsField;
            }
            set {
                this.verificationSymbolsField = value;
            }
        }
        
        public int TotalSymbols {
            get {
                return this.totalSymbolsField;
            }
            set {
                this.totalSymbolsField = value;
            }
        }
        
        public string Comment {
            get {
                return this.commentField;
            }
            set {
                this.commentField = value;
            }
        }
        
        public string ImageFileName {
            get {
                return this.imageFileNameField;
            }
            set {
                this.imageFileNameField = value;
            }
        }
        
        public string ImageSourceDetails {
            get {
                return this.imageSourceDetailsField;
            }
            set {
                this.imageSourceDetailsField = value;
            }
        }
        
        public int ImageSourcePageNumber {
            get {
                return this.imageSourcePageNumberField;
            }
            set {
                this.imageSourcePageNumberField = value;
            }
        }
        
        public int ImageSourceType {
            get {
                return this.imageSourceTypeField;
            }
            set {
                this.imageSourceTypeField = value;
            }
        }
        
        public int Flags {
            get {
                return this.flagsField;
            }
            set {
                this.flagsField = value;
            }
        }
        
        public int Version {
            get {
                return this.versionField;
            }
            set {
                this.versionField = value;
            }
        }
    }
}
