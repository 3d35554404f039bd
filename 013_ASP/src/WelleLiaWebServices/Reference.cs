#pragma warning disable 1591

namespace WelleLiaWebServices {
    using System.Diagnostics;
    using System.Web.Services;
    using System.ComponentModel;
    using System.Web.Services.Protocols;
    using System;
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Web.Services.WebServiceBindingAttribute(Name="WelleLiaWebServicesSoap", Namespace="urn:WelleLiaWebServices")]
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
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(MessageInfo[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(SearchPair[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(SearchResultField[]))]
    [System.Xml.Serialization.XmlIncludeAttribute(typeof(SearchResultRow[]))]
    public partial class WelleLiaWebServices : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        private System.Threading.SendOrPostCallback GetMessagesToSendOperationCompleted;
        
        private System.Threading.SendOrPostCallback AddMessageToQueueOperationCompleted;
        
        private System.Threading.SendOrPostCallback AddPredefinedMessageToQueueOperationCompleted;
        
        private System.Threading.SendOrPostCallback DeleteMessageOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetMailingListOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetMessageTypesOperationCompleted;
        
        private System.Threading.SendOrPostCallback GetSettingValueOperationCompleted;
        
        private System.Threading.SendOrPostCallback SetSettingValueOperationCompleted;
        
        /// <remarks/>
        public event GetMessagesToSendCompletedEventHandler GetMessagesToSendCompleted;
        
        /// <remarks/>
        public event AddMessageToQueueCompletedEventHandler AddMessageToQueueCompleted;
        
        /// <remarks/>
        public event AddPredefinedMessageToQueueCompletedEventHandler AddPredefinedMessageToQueueCompleted;
        
        /// <remarks/>
        public event DeleteMessageCompletedEventHandler DeleteMessageCompleted;
        
        /// <remarks/>
        public event GetMailingListCompletedEventHandler GetMailingListCompleted;
        
        /// <remarks/>
        public event GetMessageTypesCompletedEventHandler GetMessageTypesCompleted;
        
        /// <remarks/>
        public event GetSettingValueCompletedEventHandler GetSettingValueCompleted;
        
        /// <remarks/>
        public event SetSettingValueCompletedEventHandler SetSettingValueCompleted;
        
        /// <remarks/>
        public void GetMessagesToSendAsync() {
            this.GetMessagesToSendAsync(null);
        }
        
        /// <remarks/>
        public void GetMessagesToSendAsync(object userState) {
            if ((this.GetMessagesToSendOperationCompleted == null)) {
                this.GetMessagesToSendOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetMessagesToSendOperationCompleted);
            }
            this.InvokeAsync("GetMessagesToSend", new object[0], this.GetMessagesToSendOperationCompleted, userState);
        }
        
        private void OnGetMessagesToSendOperationCompleted(object arg) {
            if ((this.GetMessagesToSendCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetMessagesToSendCompleted(this, new GetMessagesToSendCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#AddMessageToQueue", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void AddMessageToQueue(int sessionId, MessageInfo messageInfo, int principalId, int projectId, int batchTypeId, int batchId) {
            this.Invoke("AddMessageToQueue", new object[] {
                        sessionId,
                        messageInfo,
                        principalId,
                        projectId,
                        batchTypeId,
                        batchId});
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginAddMessageToQueue(int sessionId, MessageInfo messageInfo, int principalId, int projectId, int batchTypeId, int batchId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("AddMessageToQueue", new object[] {
                        sessionId,
                        messageInfo,
                        principalId,
                        projectId,
                        batchTypeId,
                        batchId}, callback, asyncState);
        }
        
        /// <remarks/>
        public void EndAddMessageToQueue(System.IAsyncResult asyncResult) {
            this.EndInvoke(asyncResult);
        }
        
        /// <remarks/>
        public void AddMessageToQueueAsync(int sessionId, MessageInfo messageInfo, int principalId, int projectId, int batchTypeId, int batchId) {
            this.AddMessageToQueueAsync(sessionId, messageInfo, principalId, projectId, batchTypeId, batchId, null);
        }
        
        /// <remarks/>
        public void AddMessageToQueueAsync(int sessionId, MessageInfo messageInfo, int principalId, int projectId, int batchTypeId, int batchId, object userState) {
            if ((this.AddMessageToQueueOperationCompleted == null)) {
                this.AddMessageToQueueOperationCompleted = new System.Threading.SendOrPostCallback(this.OnAddMessageToQueueOperationCompleted);
            }
            this.InvokeAsync("AddMessageToQueue", new object[] {
                        sessionId,
                        messageInfo,
                        principalId,
                        projectId,
                        batchTypeId,
                        batchId}, this.AddMessageToQueueOperationCompleted, userState);
        }
        
        private void OnAddMessageToQueueOperationCompleted(object arg) {
            if ((this.AddMessageToQueueCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.AddMessageToQueueCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#AddPredefinedMessageToQueue", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void AddPredefinedMessageToQueue(int sessionId, int messageType, [System.Xml.Serialization.XmlArrayItemAttribute("String", IsNullable=false)] string[] parameters) {
            this.Invoke("AddPredefinedMessageToQueue", new object[] {
                        sessionId,
                        messageType,
                        parameters});
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginAddPredefinedMessageToQueue(int sessionId, int messageType, string[] parameters, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("AddPredefinedMessageToQueue", new object[] {
                        sessionId,
                        messageType,
                        parameters}, callback, asyncState);
        }
        
        /// <remarks/>
        public void EndAddPredefinedMessageToQueue(System.IAsyncResult asyncResult) {
            this.EndInvoke(asyncResult);
        }
        
        /// <remarks/>
        public void AddPredefinedMessageToQueueAsync(int sessionId, int messageType, string[] parameters) {
            this.AddPredefinedMessageToQueueAsync(sessionId, messageType, parameters, null);
        }
        
        /// <remarks/>
        public void AddPredefinedMessageToQueueAsync(int sessionId, int messageType, string[] parameters, object userState) {
            if ((this.AddPredefinedMessageToQueueOperationCompleted == null)) {
                this.AddPredefinedMessageToQueueOperationCompleted = new System.Threading.SendOrPostCallback(this.OnAddPredefinedMessageToQueueOperationCompleted);
            }
            this.InvokeAsync("AddPredefinedMessageToQueue", new object[] {
                        sessionId,
                        messageType,
                        parameters}, this.AddPredefinedMessageToQueueOperationCompleted, userState);
        }
        
        private void OnAddPredefinedMessageToQueueOperationCompleted(object arg) {
            if ((this.AddPredefinedMessageToQueueCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.AddPredefinedMessageToQueueCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#DeleteMessage", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void DeleteMessage(int sessionId, int messageId) {
            this.Invoke("DeleteMessage", new object[] {
                        sessionId,
                        messageId});
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginDeleteMessage(int sessionId, int messageId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("DeleteMessage", new object[] {
                        sessionId,
                        messageId}, callback, asyncState);
        }
        
        /// <remarks/>
        public void EndDeleteMessage(System.IAsyncResult asyncResult) {
            this.EndInvoke(asyncResult);
        }
        
        /// <remarks/>
        public void DeleteMessageAsync(int sessionId, int messageId) {
            this.DeleteMessageAsync(sessionId, messageId, null);
        }
        
        /// <remarks/>
        public void DeleteMessageAsync(int sessionId, int messageId, object userState) {
            if ((this.DeleteMessageOperationCompleted == null)) {
                this.DeleteMessageOperationCompleted = new System.Threading.SendOrPostCallback(this.OnDeleteMessageOperationCompleted);
            }
            this.InvokeAsync("DeleteMessage", new object[] {
                        sessionId,
                        messageId}, this.DeleteMessageOperationCompleted, userState);
        }
        
        private void OnDeleteMessageOperationCompleted(object arg) {
            if ((this.DeleteMessageCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.DeleteMessageCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetMailingList", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        [return: System.Xml.Serialization.XmlArrayAttribute("emails", IsNullable=true)]
        public string[] GetMailingList(int sessionId, int messageType, int principalId, int projectId, int batchTypeId, int batchId) {
            object[] results = this.Invoke("GetMailingList", new object[] {
                        sessionId,
                        messageType,
                        principalId,
                        projectId,
                        batchTypeId,
                        batchId});
            return ((string[])(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetMailingList(int sessionId, int messageType, int principalId, int projectId, int batchTypeId, int batchId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetMailingList", new object[] {
                        sessionId,
                        messageType,
                        principalId,
                        projectId,
                        batchTypeId,
                        batchId}, callback, asyncState);
        }
        
        /// <remarks/>
        public string[] EndGetMailingList(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((string[])(results[0]));
        }
        
        /// <remarks/>
        public void GetMailingListAsync(int sessionId, int messageType, int principalId, int projectId, int batchTypeId, int batchId) {
            this.GetMailingListAsync(sessionId, messageType, principalId, projectId, batchTypeId, batchId, null);
        }
        
        /// <remarks/>
        public void GetMailingListAsync(int sessionId, int messageType, int principalId, int projectId, int batchTypeId, int batchId, object userState) {
            if ((this.GetMailingListOperationCompleted == null)) {
                this.GetMailingListOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetMailingListOperationCompleted);
            }
            this.InvokeAsync("GetMailingList", new object[] {
                        sessionId,
                        messageType,
                        principalId,
                        projectId,
                        batchTypeId,
                        batchId}, this.GetMailingListOperationCompleted, userState);
        }
        
        private void OnGetMailingListOperationCompleted(object arg) {
            if ((this.GetMailingListCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetMailingListCompleted(this, new GetMailingListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetMessageTypes", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute("string", IsNullable=false)]
        [return: System.Xml.Serialization.XmlArrayAttribute("messageTypes", IsNullable=true)]
        public MessageType[] GetMessageTypes(int messageType) {
            object[] results = this.Invoke("GetMessageTypes", new object[] {
                        messageType});
            return ((MessageType[])(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetMessageTypes(int messageType, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetMessageTypes", new object[] {
                        messageType}, callback, asyncState);
        }
        
        /// <remarks/>
        public MessageType[] EndGetMessageTypes(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((MessageType[])(results[0]));
        }
        
        /// <remarks/>
        public void GetMessageTypesAsync(int messageType) {
            this.GetMessageTypesAsync(messageType, null);
        }
        
        /// <remarks/>
        public void GetMessageTypesAsync(int messageType, object userState) {
            if ((this.GetMessageTypesOperationCompleted == null)) {
                this.GetMessageTypesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetMessageTypesOperationCompleted);
            }
            this.InvokeAsync("GetMessageTypes", new object[] {
                        messageType}, this.GetMessageTypesOperationCompleted, userState);
        }
        
        private void OnGetMessageTypesOperationCompleted(object arg) {
            if ((this.GetMessageTypesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetMessageTypesCompleted(this, new GetMessageTypesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetSettingValue", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public string GetSettingValue(int userId, int projectId, int batchTypeId, string settingName) {
            object[] results = this.Invoke("GetSettingValue", new object[] {
                        userId,
                        projectId,
                        batchTypeId,
                        settingName});
            return ((string)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetSettingValue(int userId, int projectId, int batchTypeId, string settingName, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetSettingValue", new object[] {
                        userId,
                        projectId,
                        batchTypeId,
                        settingName}, callback, asyncState);
        }
        
        /// <remarks/>
        public string EndGetSettingValue(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((string)(results[0]));
        }
        
        /// <remarks/>
        public void GetSettingValueAsync(int userId, int projectId, int batchTypeId, string settingName) {
            this.GetSettingValueAsync(userId, projectId, batchTypeId, settingName, null);
        }
        
        /// <remarks/>
        public void GetSettingValueAsync(int userId, int projectId, int batchTypeId, string settingName, object userState) {
            if ((this.GetSettingValueOperationCompleted == null)) {
                this.GetSettingValueOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetSettingValueOperationCompleted);
            }
            this.InvokeAsync("GetSettingValue", new object[] {
                        userId,
                        projectId,
                        batchTypeId,
                        settingName}, this.GetSettingValueOperationCompleted, userState);
        }
        
        private void OnGetSettingValueOperationCompleted(object arg) {
            if ((this.GetSettingValueCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetSettingValueCompleted(this, new GetSettingValueCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SetSettingValue", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void SetSettingValue(int userId, int projectId, int batchTypeId, string settingName, string settingValue) {
            this.Invoke("SetSettingValue", new object[] {
                        userId,
                        projectId,
                        batchTypeId,
                        settingName,
                        settingValue});
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginSetSettingValue(int userId, int projectId, int batchTypeId, string settingName, string settingValue, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("SetSettingValue", new object[] {
                        userId,
                        projectId,
                        batchTypeId,
                        settingName,
                        settingValue}, callback, asyncState);
        }
        
        /// <remarks/>
        public void EndSetSettingValue(System.IAsyncResult asyncResult) {
            this.EndInvoke(asyncResult);
        }
        
        /// <remarks/>
        public void SetSettingValueAsync(int userId, int projectId, int batchTypeId, string settingName, string settingValue) {
            this.SetSettingValueAsync(userId, projectId, batchTypeId, settingName, settingValue, null);
        }
        
        /// <remarks/>
        public void SetSettingValueAsync(int userId, int projectId, int batchTypeId, string settingName, string settingValue, object userState) {
            if ((this.SetSettingValueOperationCompleted == null)) {
                this.SetSettingValueOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSetSettingValueOperationCompleted);
            }
            this.InvokeAsync("SetSettingValue", new object[] {
                        userId,
                        projectId,
                        batchTypeId,
                        settingName,
                        settingValue}, this.SetSettingValueOperationCompleted, userState);
        }
        
        private void OnSetSettingValueOperationCompleted(object arg) {
            if ((this.SetSettingValueCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SetSettingValueCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        public new void CancelAsync(object userState) {
            base.CancelAsync(userState);
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class ProjectInfo {
        
        private int idField;
        
        private string nameField;
        
        private string guidField;
        
        private string linkedGuidField;
        
        private byte[] propertiesField;
        
        private uint flagsField;
        
        private long creationDateField;
        
        private int ownerIdField;
        
        private DBCacheInfo[] dBCachesField;
        
        private int dBCachesCountField;
        
        /// <remarks/>
        public int Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        /// <remarks/>
        public string Name {
            get {
                return this.nameField;
            }
            set {
                this.nameField = value;
            }
        }
        
        /// <remarks/>
        public string Guid {
            get {
                return this.guidField;
            }
            set {
                this.guidField = value;
            }
        }
        
        /// <remarks/>
        public string LinkedGuid {
            get {
                return this.linkedGuidField;
            }
            set {
                this.linkedGuidField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlElementAttribute(DataType="base64Binary")]
        public byte[] Properties {
            get {
                return this.propertiesField;
            }
            set {
                this.propertiesField = value;
            }
        }
        
        /// <remarks/>
        public uint Flags {
            get {
                return this.flagsField;
            }
            set {
                this.flagsField = value;
            }
        }
        
        /// <remarks/>
        public long CreationDate {
            get {
                return this.creationDateField;
            }
            set {
                this.creationDateField = value;
            }
        }
        
        /// <remarks/>
        public int OwnerId {
            get {
                return this.ownerIdField;
            }
            set {
                this.ownerIdField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        public DBCacheInfo[] DBCaches {
            get {
                return this.dBCachesField;
            }
            set {
                this.dBCachesField = value;
            }
        }
        
        /// <remarks/>
        public int DBCachesCount {
            get {
                return this.dBCachesCountField;
            }
            set {
                this.dBCachesCountField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class DBCacheInfo {
        
        private string nameField;
        
        private int fileVersionField;
        
        private int modificationNumberField;
        
        private long modificationDateField;
        
        /// <remarks/>
        public string Name {
            get {
                return this.nameField;
            }
            set {
                this.nameField = value;
            }
        }
        
        /// <remarks/>
        public int FileVersion {
            get {
                return this.fileVersionField;
            }
            set {
                this.fileVersionField = value;
            }
        }
        
        /// <remarks/>
        public int ModificationNumber {
            get {
                return this.modificationNumberField;
            }
            set {
                this.modificationNumberField = value;
            }
        }
        
        /// <remarks/>
        public long ModificationDate {
            get {
                return this.modificationDateField;
            }
            set {
                this.modificationDateField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class MessageType {
        
        private int idField;
        
        private string nameField;
        
        private string descriptionField;
        
        private string subjectTemplateField;
        
        private string bodyTemplateField;
        
        private string additionalBodyTextField;
        
        /// <remarks/>
        public int Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        /// <remarks/>
        public string Name {
            get {
                return this.nameField;
            }
            set {
                this.nameField = value;
            }
        }
        
        /// <remarks/>
        public string Description {
            get {
                return this.descriptionField;
            }
            set {
                this.descriptionField = value;
            }
        }
        
        /// <remarks/>
        public string SubjectTemplate {
            get {
                return this.subjectTemplateField;
            }
            set {
                this.subjectTemplateField = value;
            }
        }
        
        /// <remarks/>
        public string BodyTemplate {
            get {
                return this.bodyTemplateField;
            }
            set {
                this.bodyTemplateField = value;
            }
        }
        
        /// <remarks/>
        public string AdditionalBodyText {
            get {
                return this.additionalBodyTextField;
            }
            set {
                this.additionalBodyTextField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class MessageInfo {
        
        private int idField;
        
        private int typeIdField;
        
        private string[] emailsField;
        
        private int emailsCountField;
        
        private string subjectField;
        
        private string bodyField;
        
        /// <remarks/>
        public int Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        /// <remarks/>
        public int TypeId {
            get {
                return this.typeIdField;
            }
            set {
                this.typeIdField = value;
            }
        }
        
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public string[] Emails {
            get {
                return this.emailsField;
            }
            set {
                this.emailsField = value;
            }
        }
        
        /// <remarks/>
        public int EmailsCount {
            get {
                return this.emailsCountField;
            }
            set {
                this.emailsCountField = value;
            }
        }
        
        /// <remarks/>
        public string Subject {
            get {
                return this.subjectField;
            }
            set {
                this.subjectField = value;
            }
        }
        
        /// <remarks/>
        public string Body {
            get {
                return this.bodyField;
            }
            set {
                this.bodyField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class ServerRequest {
        
        private int idField;
        
        private int projectIdField;
        
        private int batchIdField;
        
        private int taskIdField;
        
        private int sessionIdField;
        
        private int statusField;
        
        /// <remarks/>
        public int Id {
            get {
                return this.idField;
            }
            set {
                this.idField = value;
            }
        }
        
        /// <remarks/>
        public int ProjectId {
            get {
                return this.projectIdField;
            }
            set {
                this.projectIdField = value;
            }
        }
        
        /// <remarks/>
        public int BatchId {
            get {
                return this.batchIdField;
            }
            set {
                this.batchIdField = value;
            }
        }
        
        /// <remarks/>
        public int TaskId {
            get {
                return this.taskIdField;
            }
            set {
                this.taskIdField = value;
            }
        }
        
        /// <remarks/>
        public int SessionId {
            get {
                return this.sessionIdField;
            }
            set {
                this.sessionIdField = value;
            }
        }
        
        /// <remarks/>
        public int Status {
            get {
                return this.statusField;
            }
            set {
                this.statusField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class SearchResultField {
        
        private string fieldNameField;
        
        private string fieldValueField;
        
        private string symbolHitsField;
        
        /// <remarks/>
        public string FieldName {
            get {
                return this.fieldNameField;
            }
            set {
                this.fieldNameField = value;
            }
        }
        
        /// <remarks/>
        public string FieldValue {
            get {
                return this.fieldValueField;
            }
            set {
                this.fieldValueField = value;
            }
        }
        
        /// <remarks/>
        public string SymbolHits {
            get {
                return this.symbolHitsField;
            }
            set {
                this.symbolHitsField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class SearchResultRow {
        
        private SearchResultField[] resultFieldsField;
        
        /// <remarks/>
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public SearchResultField[] ResultFields {
            get {
                return this.resultFieldsField;
            }
            set {
                this.resultFieldsField = value;
            }
        }
    }
    
    /// <remarks/>
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:WelleLiaWebServices")]
    public partial class SearchPair {
        
        private string fieldNameField;
        
        private string fieldValueField;
        
        /// <remarks/>
        public string FieldName {
            get {
                return this.fieldNameField;
            }
            set {
                this.fieldNameField = value;
            }
        }
        
        /// <remarks/>
        public string FieldValue {
            get {
                return this.fieldValueField;
            }
            set {
                this.fieldValueField = value;
            }
        }
    }
}

#pragma warning restore 1591
