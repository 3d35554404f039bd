// Extracted from 008's application-server proxy (Verification/ApplicationServerApi): only the operations
// 009 calls and the types they and 009's own AppSvrApi files need, in 009's namespace.
namespace Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi {
    using System;
    using System.ServiceModel;

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public partial class WelleLiaWebServiceSoapClient : System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {

        
        /// <summary>
        /// The channel call keeps the parameter order of the contract: sessionId, projectId,
        /// stageType, then the two filter flags.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetTaskExt(int sessionId, int projectId, int stageType, bool onlyPreprocessedTasks, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetTaskExt(sessionId, projectId, stageType, onlyPreprocessedTasks, onlyPrivateBatches, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        int WelleLiaWebServiceSoap.EndGetTaskExt(System.IAsyncResult result) {
            return base.Channel.EndGetTaskExt(result);
        }
        
        private System.IAsyncResult OnBeginGetTaskExt(object[] inValues, System.AsyncCallback callback, object asyncState) {
            // Positions match GetTaskExtAsync: sessionId, projectId, stageType,
            // onlyPreprocessedTasks, onlyPrivateBatches. The two bools sit side by side, so
            // swapping them would still cast cleanly and send the flags the wrong way round.
            int sessionId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            int stageType = ((int)(inValues[2]));
            bool onlyPreprocessedTasks = ((bool)(inValues[3]));
            bool onlyPrivateBatches = ((bool)(inValues[4]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetTaskExt(sessionId, projectId, stageType, onlyPreprocessedTasks, onlyPrivateBatches, callback, asyncState);
        }
        
        private object[] OnEndGetTaskExt(System.IAsyncResult result) {
            int retVal = ((WelleLiaWebServiceSoap)(this)).EndGetTaskExt(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetTaskExtCompleted(object state) {
            if ((this.GetTaskExtCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.GetTaskExtCompleted(this, new GetTaskExtCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetTaskExtAsync(int sessionId, int projectId, int stageType, bool onlyPreprocessedTasks, bool onlyPrivateBatches) {
            this.GetTaskExtAsync(sessionId, projectId, stageType, onlyPreprocessedTasks, onlyPrivateBatches, null);
        }
        
        /// <summary>
        /// The five arguments are boxed in the order OnBeginGetTaskExt reads them.
        /// </summary>
        public void GetTaskExtAsync(int sessionId, int projectId, int stageType, bool onlyPreprocessedTasks, bool onlyPrivateBatches, object userState) {
            if ((this.onBeginGetTaskExtDelegate == null)) {
                this.onBeginGetTaskExtDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetTaskExt);
            }
            if ((this.onEndGetTaskExtDelegate == null)) {
                this.onEndGetTaskExtDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetTaskExt);
            }
            if ((this.onGetTaskExtCompletedDelegate == null)) {
                this.onGetTaskExtCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetTaskExtCompleted);
            }
            base.InvokeAsync(this.onBeginGetTaskExtDelegate, new object[] {
                        sessionId,
                        projectId,
                        stageType,
                        onlyPreprocessedTasks,
                        onlyPrivateBatches}, this.onEndGetTaskExtDelegate, this.onGetTaskExtCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Same as GetTaskExt, but it selects by a stageIds object instead of an int stage type.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetTaskByStageIdExt(int sessionId, int projectId, stageIds stageIds, bool onlyPreprocessedTasks, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetTaskByStageIdExt(sessionId, projectId, stageIds, onlyPreprocessedTasks, onlyPrivateBatches, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        int WelleLiaWebServiceSoap.EndGetTaskByStageIdExt(System.IAsyncResult result) {
            return base.Channel.EndGetTaskByStageIdExt(result);
        }
        
        private System.IAsyncResult OnBeginGetTaskByStageIdExt(object[] inValues, System.AsyncCallback callback, object asyncState) {
            // Positions match GetTaskByStageIdExtAsync. Slot 2 holds a stageIds object; a null
            // there casts to null without error and is passed on as it stands.
            int sessionId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            stageIds stageIds = ((stageIds)(inValues[2]));
            bool onlyPreprocessedTasks = ((bool)(inValues[3]));
            bool onlyPrivateBatches = ((bool)(inValues[4]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetTaskByStageIdExt(sessionId, projectId, stageIds, onlyPreprocessedTasks, onlyPrivateBatches, callback, asyncState);
        }
        
        private object[] OnEndGetTaskByStageIdExt(System.IAsyncResult result) {
            int retVal = ((WelleLiaWebServiceSoap)(this)).EndGetTaskByStageIdExt(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetTaskByStageIdExtCompleted(object state) {
            if ((this.GetTaskByStageIdExtCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.GetTaskByStageIdExtCompleted(this, new GetTaskByStageIdExtCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetTaskByStageIdExtAsync(int sessionId, int projectId, stageIds stageIds, bool onlyPreprocessedTasks, bool onlyPrivateBatches) {
            this.GetTaskByStageIdExtAsync(sessionId, projectId, stageIds, onlyPreprocessedTasks, onlyPrivateBatches, null);
        }
        
        /// <summary>
        /// stageIds is passed by reference inside the array, so changes made to it before the
        /// request is serialised would be sent with it.
        /// </summary>
        public void GetTaskByStageIdExtAsync(int sessionId, int projectId, stageIds stageIds, bool onlyPreprocessedTasks, bool onlyPrivateBatches, object userState) {
            if ((this.onBeginGetTaskByStageIdExtDelegate == null)) {
                this.onBeginGetTaskByStageIdExtDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetTaskByStageIdExt);
            }
            if ((this.onEndGetTaskByStageIdExtDelegate == null)) {
                this.onEndGetTaskByStageIdExtDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetTaskByStageIdExt);
            }
            if ((this.onGetTaskByStageIdExtCompletedDelegate == null)) {
                this.onGetTaskByStageIdExtCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetTaskByStageIdExtCompleted);
            }
            base.InvokeAsync(this.onBeginGetTaskByStageIdExtDelegate, new object[] {
                        sessionId,
                        projectId,
                        stageIds,
                        onlyPreprocessedTasks,
                        onlyPrivateBatches}, this.onEndGetTaskByStageIdExtDelegate, this.onGetTaskByStageIdExtCompletedDelegate, userState);
        }
        
        /// <summary>
        /// The contract side of a wrapped operation: the caller has already built the request
        /// message.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetAvailableTasksExt(GetAvailableTasksExtRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetAvailableTasksExt(request, callback, asyncState);
        }
        
        /// <summary>
        /// Packs the loose arguments into a GetAvailableTasksExtRequest body, following the same
        /// pattern as BeginAddNewBatchExt.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetAvailableTasksExt(int sessionId, int projectId, int processingStage, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState) {
            GetAvailableTasksExtRequest inValue = new GetAvailableTasksExtRequest();
            inValue.Body = new GetAvailableTasksExtRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.projectId = projectId;
            inValue.Body.processingStage = processingStage;
            inValue.Body.onlyPrivateBatches = onlyPrivateBatches;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetAvailableTasksExt(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetAvailableTasksExtResponse WelleLiaWebServiceSoap.EndGetAvailableTasksExt(System.IAsyncResult result) {
            return base.Channel.EndGetAvailableTasksExt(result);
        }
        
        /// <summary>
        /// Returns only Body.@return as a TaskListExt. The response wrapper is thrown away, so
        /// nothing else it carries reaches callers.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private TaskListExt EndGetAvailableTasksExt(System.IAsyncResult result) {
            GetAvailableTasksExtResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetAvailableTasksExt(result);
            return retVal.Body.@return;
        }
        
        private System.IAsyncResult OnBeginGetAvailableTasksExt(object[] inValues, System.AsyncCallback callback, object asyncState) {
            // Positions match GetAvailableTasksExtAsync: sessionId, projectId, processingStage,
            // onlyPrivateBatches.
            int sessionId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            int processingStage = ((int)(inValues[2]));
            bool onlyPrivateBatches = ((bool)(inValues[3]));
            return this.BeginGetAvailableTasksExt(sessionId, projectId, processingStage, onlyPrivateBatches, callback, asyncState);
        }
        
        private object[] OnEndGetAvailableTasksExt(System.IAsyncResult result) {
            TaskListExt retVal = this.EndGetAvailableTasksExt(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetAvailableTasksExtCompleted(object state) {
            if ((this.GetAvailableTasksExtCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.GetAvailableTasksExtCompleted(this, new GetAvailableTasksExtCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetAvailableTasksExtAsync(int sessionId, int projectId, int processingStage, bool onlyPrivateBatches) {
            this.GetAvailableTasksExtAsync(sessionId, projectId, processingStage, onlyPrivateBatches, null);
        }
        
        public void GetAvailableTasksExtAsync(int sessionId, int projectId, int processingStage, bool onlyPrivateBatches, object userState) {
            if ((this.onBeginGetAvailableTasksExtDelegate == null)) {
                this.onBeginGetAvailableTasksExtDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetAvailableTasksExt);
            }
            if ((this.onEndGetAvailableTasksExtDelegate == null)) {
                this.onEndGetAvailableTasksExtDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetAvailableTasksExt);
            }
            if ((this.onGetAvailableTasksExtCompletedDelegate == null)) {
                this.onGetAvailableTasksExtCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetAvailableTasksExtCompleted);
            }
            base.InvokeAsync(this.onBeginGetAvailableTasksExtDelegate, new object[] {
                        sessionId,
                        projectId,
                        processingStage,
                        onlyPrivateBatches}, this.onEndGetAvailableTasksExtDelegate, this.onGetAvailableTasksExtCompletedDelegate, userState);
        }

        /// <summary>
        /// ClientBase calls this to build the channel behind base.Channel. The nested class turns
        /// each contract method into BeginInvoke/EndInvoke by operation name.
        /// </summary>
        protected override WelleLiaWebServiceSoap CreateChannel() {
            // The channel is tied to this client, so it shares the client's endpoint and lifetime.
            return new WelleLiaWebServiceSoapClientChannel(this);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginOpenSessionEx(int roleType, int stationType, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginOpenSessionEx(roleType, stationType, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        int WelleLiaWebServiceSoap.EndOpenSessionEx(System.IAsyncResult result) {
            return base.Channel.EndOpenSessionEx(result);
        }
        private System.IAsyncResult OnBeginOpenSessionEx(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int roleType = ((int)(inValues[0]));
            int stationType = ((int)(inValues[1]));
            return ((WelleLiaWebServiceSoap)(this)).BeginOpenSessionEx(roleType, stationType, callback, asyncState);
        }
        private object[] OnEndOpenSessionEx(System.IAsyncResult result) {
            int retVal = ((WelleLiaWebServiceSoap)(this)).EndOpenSessionEx(result);
            return new object[] {
                    retVal};
        }
        private void OnOpenSessionExCompleted(object state) {
            if ((this.OpenSessionExCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.OpenSessionExCompleted(this, new OpenSessionExCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        public void OpenSessionExAsync(int roleType, int stationType) {
            this.OpenSessionExAsync(roleType, stationType, null);
        }

        public void OpenSessionExAsync(int roleType, int stationType, object userState) {
            if ((this.onBeginOpenSessionExDelegate == null)) {
                this.onBeginOpenSessionExDelegate = new BeginOperationDelegate(this.OnBeginOpenSessionEx);
            }
            if ((this.onEndOpenSessionExDelegate == null)) {
                this.onEndOpenSessionExDelegate = new EndOperationDelegate(this.OnEndOpenSessionEx);
            }
            if ((this.onOpenSessionExCompletedDelegate == null)) {
                this.onOpenSessionExCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnOpenSessionExCompleted);
            }
            base.InvokeAsync(this.onBeginOpenSessionExDelegate, new object[] {
                        roleType,
                        stationType}, this.onEndOpenSessionExDelegate, this.onOpenSessionExCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginOpenSessionExDelegate;

        private EndOperationDelegate onEndOpenSessionExDelegate;

        private System.Threading.SendOrPostCallback onOpenSessionExCompletedDelegate;
        public event System.EventHandler<OpenSessionExCompletedEventArgs> OpenSessionExCompleted;

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetProcessingStagesExt(GetProcessingStagesExtRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetProcessingStagesExt(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetProcessingStagesExtResponse WelleLiaWebServiceSoap.EndGetProcessingStagesExt(System.IAsyncResult result) {
            return base.Channel.EndGetProcessingStagesExt(result);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetProcessingStagesExt(int projectId, int batchTypeId, int stageType, string stageName, System.AsyncCallback callback, object asyncState) {
            GetProcessingStagesExtRequest inValue = new GetProcessingStagesExtRequest();
            inValue.Body = new GetProcessingStagesExtRequestBody();
            inValue.Body.projectId = projectId;
            inValue.Body.batchTypeId = batchTypeId;
            inValue.Body.stageType = stageType;
            inValue.Body.stageName = stageName;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetProcessingStagesExt(inValue, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private stagesExt EndGetProcessingStagesExt(System.IAsyncResult result) {
            GetProcessingStagesExtResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetProcessingStagesExt(result);
            return retVal.Body.stagesExt;
        }
        private System.IAsyncResult OnBeginGetProcessingStagesExt(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int projectId = ((int)(inValues[0]));
            int batchTypeId = ((int)(inValues[1]));
            int stageType = ((int)(inValues[2]));
            string stageName = ((string)(inValues[3]));
            return this.BeginGetProcessingStagesExt(projectId, batchTypeId, stageType, stageName, callback, asyncState);
        }
        private object[] OnEndGetProcessingStagesExt(System.IAsyncResult result) {
            stagesExt retVal = this.EndGetProcessingStagesExt(result);
            return new object[] {
                    retVal};
        }
        private void OnGetProcessingStagesExtCompleted(object state) {
            if ((this.GetProcessingStagesExtCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetProcessingStagesExtCompleted(this, new GetProcessingStagesExtCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        public void GetProcessingStagesExtAsync(int projectId, int batchTypeId, int stageType, string stageName) {
            this.GetProcessingStagesExtAsync(projectId, batchTypeId, stageType, stageName, null);
        }

        public void GetProcessingStagesExtAsync(int projectId, int batchTypeId, int stageType, string stageName, object userState) {
            if ((this.onBeginGetProcessingStagesExtDelegate == null)) {
                this.onBeginGetProcessingStagesExtDelegate = new BeginOperationDelegate(this.OnBeginGetProcessingStagesExt);
            }
            if ((this.onEndGetProcessingStagesExtDelegate == null)) {
                this.onEndGetProcessingStagesExtDelegate = new EndOperationDelegate(this.OnEndGetProcessingStagesExt);
            }
            if ((this.onGetProcessingStagesExtCompletedDelegate == null)) {
                this.onGetProcessingStagesExtCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetProcessingStagesExtCompleted);
            }
            base.InvokeAsync(this.onBeginGetProcessingStagesExtDelegate, new object[] {
                        projectId,
                        batchTypeId,
                        stageType,
                        stageName}, this.onEndGetProcessingStagesExtDelegate, this.onGetProcessingStagesExtCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginGetProcessingStagesExtDelegate;

        private EndOperationDelegate onEndGetProcessingStagesExtDelegate;

        private System.Threading.SendOrPostCallback onGetProcessingStagesExtCompletedDelegate;
        public event System.EventHandler<GetProcessingStagesExtCompletedEventArgs> GetProcessingStagesExtCompleted;

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetTemplates(int projectId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetTemplates(projectId, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        templates WelleLiaWebServiceSoap.EndGetTemplates(System.IAsyncResult result) {
            return base.Channel.EndGetTemplates(result);
        }
        private System.IAsyncResult OnBeginGetTemplates(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int projectId = ((int)(inValues[0]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetTemplates(projectId, callback, asyncState);
        }
        private object[] OnEndGetTemplates(System.IAsyncResult result) {
            templates retVal = ((WelleLiaWebServiceSoap)(this)).EndGetTemplates(result);
            return new object[] {
                    retVal};
        }
        private void OnGetTemplatesCompleted(object state) {
            if ((this.GetTemplatesCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetTemplatesCompleted(this, new GetTemplatesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        public void GetTemplatesAsync(int projectId) {
            this.GetTemplatesAsync(projectId, null);
        }

        public void GetTemplatesAsync(int projectId, object userState) {
            if ((this.onBeginGetTemplatesDelegate == null)) {
                this.onBeginGetTemplatesDelegate = new BeginOperationDelegate(this.OnBeginGetTemplates);
            }
            if ((this.onEndGetTemplatesDelegate == null)) {
                this.onEndGetTemplatesDelegate = new EndOperationDelegate(this.OnEndGetTemplates);
            }
            if ((this.onGetTemplatesCompletedDelegate == null)) {
                this.onGetTemplatesCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetTemplatesCompleted);
            }
            base.InvokeAsync(this.onBeginGetTemplatesDelegate, new object[] {
                        projectId}, this.onEndGetTemplatesDelegate, this.onGetTemplatesCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginGetTemplatesDelegate;

        private EndOperationDelegate onEndGetTemplatesDelegate;

        private System.Threading.SendOrPostCallback onGetTemplatesCompletedDelegate;
        public event System.EventHandler<GetTemplatesCompletedEventArgs> GetTemplatesCompleted;

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetBatchTypeTemplates(int projectId, int batchTypeId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetBatchTypeTemplates(projectId, batchTypeId, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        templateIds WelleLiaWebServiceSoap.EndGetBatchTypeTemplates(System.IAsyncResult result) {
            return base.Channel.EndGetBatchTypeTemplates(result);
        }
        private System.IAsyncResult OnBeginGetBatchTypeTemplates(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int projectId = ((int)(inValues[0]));
            int batchTypeId = ((int)(inValues[1]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetBatchTypeTemplates(projectId, batchTypeId, callback, asyncState);
        }
        private object[] OnEndGetBatchTypeTemplates(System.IAsyncResult result) {
            templateIds retVal = ((WelleLiaWebServiceSoap)(this)).EndGetBatchTypeTemplates(result);
            return new object[] {
                    retVal};
        }
        private void OnGetBatchTypeTemplatesCompleted(object state) {
            if ((this.GetBatchTypeTemplatesCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetBatchTypeTemplatesCompleted(this, new GetBatchTypeTemplatesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        public void GetBatchTypeTemplatesAsync(int projectId, int batchTypeId) {
            this.GetBatchTypeTemplatesAsync(projectId, batchTypeId, null);
        }

        public void GetBatchTypeTemplatesAsync(int projectId, int batchTypeId, object userState) {
            if ((this.onBeginGetBatchTypeTemplatesDelegate == null)) {
                this.onBeginGetBatchTypeTemplatesDelegate = new BeginOperationDelegate(this.OnBeginGetBatchTypeTemplates);
            }
            if ((this.onEndGetBatchTypeTemplatesDelegate == null)) {
                this.onEndGetBatchTypeTemplatesDelegate = new EndOperationDelegate(this.OnEndGetBatchTypeTemplates);
            }
            if ((this.onGetBatchTypeTemplatesCompletedDelegate == null)) {
                this.onGetBatchTypeTemplatesCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetBatchTypeTemplatesCompleted);
            }
            base.InvokeAsync(this.onBeginGetBatchTypeTemplatesDelegate, new object[] {
                        projectId,
                        batchTypeId}, this.onEndGetBatchTypeTemplatesDelegate, this.onGetBatchTypeTemplatesCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginGetBatchTypeTemplatesDelegate;

        private EndOperationDelegate onEndGetBatchTypeTemplatesDelegate;

        private System.Threading.SendOrPostCallback onGetBatchTypeTemplatesCompletedDelegate;
        public event System.EventHandler<GetBatchTypeTemplatesCompletedEventArgs> GetBatchTypeTemplatesCompleted;

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginCloseSession(int sessionId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginCloseSession(sessionId, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void WelleLiaWebServiceSoap.EndCloseSession(System.IAsyncResult result) {
            base.Channel.EndCloseSession(result);
        }
        private System.IAsyncResult OnBeginCloseSession(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            return ((WelleLiaWebServiceSoap)(this)).BeginCloseSession(sessionId, callback, asyncState);
        }
        private object[] OnEndCloseSession(System.IAsyncResult result) {
            ((WelleLiaWebServiceSoap)(this)).EndCloseSession(result);
            return null;
        }
        private void OnCloseSessionCompleted(object state) {
            if ((this.CloseSessionCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.CloseSessionCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        public void CloseSessionAsync(int sessionId) {
            this.CloseSessionAsync(sessionId, null);
        }

        public void CloseSessionAsync(int sessionId, object userState) {
            if ((this.onBeginCloseSessionDelegate == null)) {
                this.onBeginCloseSessionDelegate = new BeginOperationDelegate(this.OnBeginCloseSession);
            }
            if ((this.onEndCloseSessionDelegate == null)) {
                this.onEndCloseSessionDelegate = new EndOperationDelegate(this.OnEndCloseSession);
            }
            if ((this.onCloseSessionCompletedDelegate == null)) {
                this.onCloseSessionCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnCloseSessionCompleted);
            }
            base.InvokeAsync(this.onBeginCloseSessionDelegate, new object[] {
                        sessionId}, this.onEndCloseSessionDelegate, this.onCloseSessionCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginCloseSessionDelegate;

        private EndOperationDelegate onEndCloseSessionDelegate;

        private System.Threading.SendOrPostCallback onCloseSessionCompletedDelegate;
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CloseSessionCompleted;

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetBatchTypes(int projectId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetBatchTypes(projectId, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        batchTypes WelleLiaWebServiceSoap.EndGetBatchTypes(System.IAsyncResult result) {
            return base.Channel.EndGetBatchTypes(result);
        }
        private System.IAsyncResult OnBeginGetBatchTypes(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int projectId = ((int)(inValues[0]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetBatchTypes(projectId, callback, asyncState);
        }
        private object[] OnEndGetBatchTypes(System.IAsyncResult result) {
            batchTypes retVal = ((WelleLiaWebServiceSoap)(this)).EndGetBatchTypes(result);
            return new object[] {
                    retVal};
        }
        private void OnGetBatchTypesCompleted(object state) {
            if ((this.GetBatchTypesCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetBatchTypesCompleted(this, new GetBatchTypesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        public void GetBatchTypesAsync(int projectId) {
            this.GetBatchTypesAsync(projectId, null);
        }

        public void GetBatchTypesAsync(int projectId, object userState) {
            if ((this.onBeginGetBatchTypesDelegate == null)) {
                this.onBeginGetBatchTypesDelegate = new BeginOperationDelegate(this.OnBeginGetBatchTypes);
            }
            if ((this.onEndGetBatchTypesDelegate == null)) {
                this.onEndGetBatchTypesDelegate = new EndOperationDelegate(this.OnEndGetBatchTypes);
            }
            if ((this.onGetBatchTypesCompletedDelegate == null)) {
                this.onGetBatchTypesCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetBatchTypesCompleted);
            }
            base.InvokeAsync(this.onBeginGetBatchTypesDelegate, new object[] {
                        projectId}, this.onEndGetBatchTypesDelegate, this.onGetBatchTypesCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginGetBatchTypesDelegate;

        private EndOperationDelegate onEndGetBatchTypesDelegate;

        private System.Threading.SendOrPostCallback onGetBatchTypesCompletedDelegate;
        public event System.EventHandler<GetBatchTypesCompletedEventArgs> GetBatchTypesCompleted;

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginDeleteBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginDeleteBatch(sessionId, batchId, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        bool WelleLiaWebServiceSoap.EndDeleteBatch(System.IAsyncResult result) {
            return base.Channel.EndDeleteBatch(result);
        }
        private System.IAsyncResult OnBeginDeleteBatch(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int batchId = ((int)(inValues[1]));
            return ((WelleLiaWebServiceSoap)(this)).BeginDeleteBatch(sessionId, batchId, callback, asyncState);
        }
        private object[] OnEndDeleteBatch(System.IAsyncResult result) {
            bool retVal = ((WelleLiaWebServiceSoap)(this)).EndDeleteBatch(result);
            return new object[] {
                    retVal};
        }
        private void OnDeleteBatchCompleted(object state) {
            if ((this.DeleteBatchCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.DeleteBatchCompleted(this, new DeleteBatchCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        public void DeleteBatchAsync(int sessionId, int batchId) {
            this.DeleteBatchAsync(sessionId, batchId, null);
        }

        public void DeleteBatchAsync(int sessionId, int batchId, object userState) {
            if ((this.onBeginDeleteBatchDelegate == null)) {
                this.onBeginDeleteBatchDelegate = new BeginOperationDelegate(this.OnBeginDeleteBatch);
            }
            if ((this.onEndDeleteBatchDelegate == null)) {
                this.onEndDeleteBatchDelegate = new EndOperationDelegate(this.OnEndDeleteBatch);
            }
            if ((this.onDeleteBatchCompletedDelegate == null)) {
                this.onDeleteBatchCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnDeleteBatchCompleted);
            }
            base.InvokeAsync(this.onBeginDeleteBatchDelegate, new object[] {
                        sessionId,
                        batchId}, this.onEndDeleteBatchDelegate, this.onDeleteBatchCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginDeleteBatchDelegate;

        private EndOperationDelegate onEndDeleteBatchDelegate;

        private System.Threading.SendOrPostCallback onDeleteBatchCompletedDelegate;
        public event System.EventHandler<DeleteBatchCompletedEventArgs> DeleteBatchCompleted;

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginIsSessionExists(int sessionId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginIsSessionExists(sessionId, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        bool WelleLiaWebServiceSoap.EndIsSessionExists(System.IAsyncResult result) {
            return base.Channel.EndIsSessionExists(result);
        }
        private System.IAsyncResult OnBeginIsSessionExists(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            return ((WelleLiaWebServiceSoap)(this)).BeginIsSessionExists(sessionId, callback, asyncState);
        }
        private object[] OnEndIsSessionExists(System.IAsyncResult result) {
            bool retVal = ((WelleLiaWebServiceSoap)(this)).EndIsSessionExists(result);
            return new object[] {
                    retVal};
        }
        private void OnIsSessionExistsCompleted(object state) {
            if ((this.IsSessionExistsCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.IsSessionExistsCompleted(this, new IsSessionExistsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        public void IsSessionExistsAsync(int sessionId) {
            this.IsSessionExistsAsync(sessionId, null);
        }

        public void IsSessionExistsAsync(int sessionId, object userState) {
            if ((this.onBeginIsSessionExistsDelegate == null)) {
                this.onBeginIsSessionExistsDelegate = new BeginOperationDelegate(this.OnBeginIsSessionExists);
            }
            if ((this.onEndIsSessionExistsDelegate == null)) {
                this.onEndIsSessionExistsDelegate = new EndOperationDelegate(this.OnEndIsSessionExists);
            }
            if ((this.onIsSessionExistsCompletedDelegate == null)) {
                this.onIsSessionExistsCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnIsSessionExistsCompleted);
            }
            base.InvokeAsync(this.onBeginIsSessionExistsDelegate, new object[] {
                        sessionId}, this.onEndIsSessionExistsDelegate, this.onIsSessionExistsCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginIsSessionExistsDelegate;

        private EndOperationDelegate onEndIsSessionExistsDelegate;

        private System.Threading.SendOrPostCallback onIsSessionExistsCompletedDelegate;
        public event System.EventHandler<IsSessionExistsCompletedEventArgs> IsSessionExistsCompleted;

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetBatch(GetBatchRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetBatch(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetBatchResponse WelleLiaWebServiceSoap.EndGetBatch(System.IAsyncResult result) {
            return base.Channel.EndGetBatch(result);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetBatch(int batchId, System.AsyncCallback callback, object asyncState) {
            GetBatchRequest inValue = new GetBatchRequest();
            inValue.Body = new GetBatchRequestBody();
            inValue.Body.batchId = batchId;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetBatch(inValue, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private Batch EndGetBatch(System.IAsyncResult result) {
            GetBatchResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetBatch(result);
            return retVal.Body.@return;
        }
        private System.IAsyncResult OnBeginGetBatch(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int batchId = ((int)(inValues[0]));
            return this.BeginGetBatch(batchId, callback, asyncState);
        }
        private object[] OnEndGetBatch(System.IAsyncResult result) {
            Batch retVal = this.EndGetBatch(result);
            return new object[] {
                    retVal};
        }
        private void OnGetBatchCompleted(object state) {
            if ((this.GetBatchCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetBatchCompleted(this, new GetBatchCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        public void GetBatchAsync(int batchId) {
            this.GetBatchAsync(batchId, null);
        }

        public void GetBatchAsync(int batchId, object userState) {
            if ((this.onBeginGetBatchDelegate == null)) {
                this.onBeginGetBatchDelegate = new BeginOperationDelegate(this.OnBeginGetBatch);
            }
            if ((this.onEndGetBatchDelegate == null)) {
                this.onEndGetBatchDelegate = new EndOperationDelegate(this.OnEndGetBatch);
            }
            if ((this.onGetBatchCompletedDelegate == null)) {
                this.onGetBatchCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetBatchCompleted);
            }
            base.InvokeAsync(this.onBeginGetBatchDelegate, new object[] {
                        batchId}, this.onEndGetBatchDelegate, this.onGetBatchCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginGetBatchDelegate;

        private EndOperationDelegate onEndGetBatchDelegate;

        private System.Threading.SendOrPostCallback onGetBatchCompletedDelegate;
        public event System.EventHandler<GetBatchCompletedEventArgs> GetBatchCompleted;

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetDetailedBatch(GetDetailedBatchRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetDetailedBatch(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetDetailedBatchResponse WelleLiaWebServiceSoap.EndGetDetailedBatch(System.IAsyncResult result) {
            return base.Channel.EndGetDetailedBatch(result);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetDetailedBatch(int batchId, System.AsyncCallback callback, object asyncState) {
            GetDetailedBatchRequest inValue = new GetDetailedBatchRequest();
            inValue.Body = new GetDetailedBatchRequestBody();
            inValue.Body.batchId = batchId;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetDetailedBatch(inValue, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private DetailedBatch EndGetDetailedBatch(System.IAsyncResult result) {
            GetDetailedBatchResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetDetailedBatch(result);
            return retVal.Body.@return;
        }
        private System.IAsyncResult OnBeginGetDetailedBatch(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int batchId = ((int)(inValues[0]));
            return this.BeginGetDetailedBatch(batchId, callback, asyncState);
        }
        private object[] OnEndGetDetailedBatch(System.IAsyncResult result) {
            DetailedBatch retVal = this.EndGetDetailedBatch(result);
            return new object[] {
                    retVal};
        }
        private void OnGetDetailedBatchCompleted(object state) {
            if ((this.GetDetailedBatchCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetDetailedBatchCompleted(this, new GetDetailedBatchCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        public void GetDetailedBatchAsync(int batchId) {
            this.GetDetailedBatchAsync(batchId, null);
        }

        public void GetDetailedBatchAsync(int batchId, object userState) {
            if ((this.onBeginGetDetailedBatchDelegate == null)) {
                this.onBeginGetDetailedBatchDelegate = new BeginOperationDelegate(this.OnBeginGetDetailedBatch);
            }
            if ((this.onEndGetDetailedBatchDelegate == null)) {
                this.onEndGetDetailedBatchDelegate = new EndOperationDelegate(this.OnEndGetDetailedBatch);
            }
            if ((this.onGetDetailedBatchCompletedDelegate == null)) {
                this.onGetDetailedBatchCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetDetailedBatchCompleted);
            }
            base.InvokeAsync(this.onBeginGetDetailedBatchDelegate, new object[] {
                        batchId}, this.onEndGetDetailedBatchDelegate, this.onGetDetailedBatchCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginGetDetailedBatchDelegate;

        private EndOperationDelegate onEndGetDetailedBatchDelegate;

        private System.Threading.SendOrPostCallback onGetDetailedBatchCompletedDelegate;
        public event System.EventHandler<GetDetailedBatchCompletedEventArgs> GetDetailedBatchCompleted;

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginUpdateBatch(UpdateBatchRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginUpdateBatch(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        UpdateBatchResponse WelleLiaWebServiceSoap.EndUpdateBatch(System.IAsyncResult result) {
            return base.Channel.EndUpdateBatch(result);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginUpdateBatch(int sessionId, Batch batch, System.AsyncCallback callback, object asyncState) {
            UpdateBatchRequest inValue = new UpdateBatchRequest();
            inValue.Body = new UpdateBatchRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.batch = batch;
            return ((WelleLiaWebServiceSoap)(this)).BeginUpdateBatch(inValue, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private void EndUpdateBatch(System.IAsyncResult result) {
            UpdateBatchResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndUpdateBatch(result);
        }
        private System.IAsyncResult OnBeginUpdateBatch(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            Batch batch = ((Batch)(inValues[1]));
            return this.BeginUpdateBatch(sessionId, batch, callback, asyncState);
        }
        private object[] OnEndUpdateBatch(System.IAsyncResult result) {
            this.EndUpdateBatch(result);
            return null;
        }
        private void OnUpdateBatchCompleted(object state) {
            if ((this.UpdateBatchCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.UpdateBatchCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        public void UpdateBatchAsync(int sessionId, Batch batch) {
            this.UpdateBatchAsync(sessionId, batch, null);
        }

        public void UpdateBatchAsync(int sessionId, Batch batch, object userState) {
            if ((this.onBeginUpdateBatchDelegate == null)) {
                this.onBeginUpdateBatchDelegate = new BeginOperationDelegate(this.OnBeginUpdateBatch);
            }
            if ((this.onEndUpdateBatchDelegate == null)) {
                this.onEndUpdateBatchDelegate = new EndOperationDelegate(this.OnEndUpdateBatch);
            }
            if ((this.onUpdateBatchCompletedDelegate == null)) {
                this.onUpdateBatchCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnUpdateBatchCompleted);
            }
            base.InvokeAsync(this.onBeginUpdateBatchDelegate, new object[] {
                        sessionId,
                        batch}, this.onEndUpdateBatchDelegate, this.onUpdateBatchCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginUpdateBatchDelegate;

        private EndOperationDelegate onEndUpdateBatchDelegate;

        private System.Threading.SendOrPostCallback onUpdateBatchCompletedDelegate;
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> UpdateBatchCompleted;

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetTaskInfoExt(GetTaskInfoExtRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetTaskInfoExt(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetTaskInfoExtResponse WelleLiaWebServiceSoap.EndGetTaskInfoExt(System.IAsyncResult result) {
            return base.Channel.EndGetTaskInfoExt(result);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetTaskInfoExt(int taskId, System.AsyncCallback callback, object asyncState) {
            GetTaskInfoExtRequest inValue = new GetTaskInfoExtRequest();
            inValue.Body = new GetTaskInfoExtRequestBody();
            inValue.Body.taskId = taskId;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetTaskInfoExt(inValue, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private TaskExt EndGetTaskInfoExt(System.IAsyncResult result) {
            GetTaskInfoExtResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetTaskInfoExt(result);
            return retVal.Body.@return;
        }
        private System.IAsyncResult OnBeginGetTaskInfoExt(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int taskId = ((int)(inValues[0]));
            return this.BeginGetTaskInfoExt(taskId, callback, asyncState);
        }
        private object[] OnEndGetTaskInfoExt(System.IAsyncResult result) {
            TaskExt retVal = this.EndGetTaskInfoExt(result);
            return new object[] {
                    retVal};
        }
        private void OnGetTaskInfoExtCompleted(object state) {
            if ((this.GetTaskInfoExtCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetTaskInfoExtCompleted(this, new GetTaskInfoExtCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        public void GetTaskInfoExtAsync(int taskId) {
            this.GetTaskInfoExtAsync(taskId, null);
        }

        public void GetTaskInfoExtAsync(int taskId, object userState) {
            if ((this.onBeginGetTaskInfoExtDelegate == null)) {
                this.onBeginGetTaskInfoExtDelegate = new BeginOperationDelegate(this.OnBeginGetTaskInfoExt);
            }
            if ((this.onEndGetTaskInfoExtDelegate == null)) {
                this.onEndGetTaskInfoExtDelegate = new EndOperationDelegate(this.OnEndGetTaskInfoExt);
            }
            if ((this.onGetTaskInfoExtCompletedDelegate == null)) {
                this.onGetTaskInfoExtCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetTaskInfoExtCompleted);
            }
            base.InvokeAsync(this.onBeginGetTaskInfoExtDelegate, new object[] {
                        taskId}, this.onEndGetTaskInfoExtDelegate, this.onGetTaskInfoExtCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginGetTaskInfoExtDelegate;

        private EndOperationDelegate onEndGetTaskInfoExtDelegate;

        private System.Threading.SendOrPostCallback onGetTaskInfoExtCompletedDelegate;
        public event System.EventHandler<GetTaskInfoExtCompletedEventArgs> GetTaskInfoExtCompleted;

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginOpenTask(int sessionId, int taskId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginOpenTask(sessionId, taskId, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        bool WelleLiaWebServiceSoap.EndOpenTask(System.IAsyncResult result) {
            return base.Channel.EndOpenTask(result);
        }
        private System.IAsyncResult OnBeginOpenTask(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int taskId = ((int)(inValues[1]));
            return ((WelleLiaWebServiceSoap)(this)).BeginOpenTask(sessionId, taskId, callback, asyncState);
        }
        private object[] OnEndOpenTask(System.IAsyncResult result) {
            bool retVal = ((WelleLiaWebServiceSoap)(this)).EndOpenTask(result);
            return new object[] {
                    retVal};
        }
        private void OnOpenTaskCompleted(object state) {
            if ((this.OpenTaskCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.OpenTaskCompleted(this, new OpenTaskCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        public void OpenTaskAsync(int sessionId, int taskId) {
            this.OpenTaskAsync(sessionId, taskId, null);
        }

        public void OpenTaskAsync(int sessionId, int taskId, object userState) {
            if ((this.onBeginOpenTaskDelegate == null)) {
                this.onBeginOpenTaskDelegate = new BeginOperationDelegate(this.OnBeginOpenTask);
            }
            if ((this.onEndOpenTaskDelegate == null)) {
                this.onEndOpenTaskDelegate = new EndOperationDelegate(this.OnEndOpenTask);
            }
            if ((this.onOpenTaskCompletedDelegate == null)) {
                this.onOpenTaskCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnOpenTaskCompleted);
            }
            base.InvokeAsync(this.onBeginOpenTaskDelegate, new object[] {
                        sessionId,
                        taskId}, this.onEndOpenTaskDelegate, this.onOpenTaskCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginOpenTaskDelegate;

        private EndOperationDelegate onEndOpenTaskDelegate;

        private System.Threading.SendOrPostCallback onOpenTaskCompletedDelegate;
        public event System.EventHandler<OpenTaskCompletedEventArgs> OpenTaskCompleted;

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetTaskDocuments(GetTaskDocumentsRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetTaskDocuments(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetTaskDocumentsResponse WelleLiaWebServiceSoap.EndGetTaskDocuments(System.IAsyncResult result) {
            return base.Channel.EndGetTaskDocuments(result);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetTaskDocuments(int taskId, System.AsyncCallback callback, object asyncState) {
            GetTaskDocumentsRequest inValue = new GetTaskDocumentsRequest();
            inValue.Body = new GetTaskDocumentsRequestBody();
            inValue.Body.taskId = taskId;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetTaskDocuments(inValue, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private TaskDocumentList EndGetTaskDocuments(System.IAsyncResult result) {
            GetTaskDocumentsResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetTaskDocuments(result);
            return retVal.Body.@return;
        }
        private System.IAsyncResult OnBeginGetTaskDocuments(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int taskId = ((int)(inValues[0]));
            return this.BeginGetTaskDocuments(taskId, callback, asyncState);
        }
        private object[] OnEndGetTaskDocuments(System.IAsyncResult result) {
            TaskDocumentList retVal = this.EndGetTaskDocuments(result);
            return new object[] {
                    retVal};
        }
        private void OnGetTaskDocumentsCompleted(object state) {
            if ((this.GetTaskDocumentsCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetTaskDocumentsCompleted(this, new GetTaskDocumentsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        public void GetTaskDocumentsAsync(int taskId) {
            this.GetTaskDocumentsAsync(taskId, null);
        }

        public void GetTaskDocumentsAsync(int taskId, object userState) {
            if ((this.onBeginGetTaskDocumentsDelegate == null)) {
                this.onBeginGetTaskDocumentsDelegate = new BeginOperationDelegate(this.OnBeginGetTaskDocuments);
            }
            if ((this.onEndGetTaskDocumentsDelegate == null)) {
                this.onEndGetTaskDocumentsDelegate = new EndOperationDelegate(this.OnEndGetTaskDocuments);
            }
            if ((this.onGetTaskDocumentsCompletedDelegate == null)) {
                this.onGetTaskDocumentsCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetTaskDocumentsCompleted);
            }
            base.InvokeAsync(this.onBeginGetTaskDocumentsDelegate, new object[] {
                        taskId}, this.onEndGetTaskDocumentsDelegate, this.onGetTaskDocumentsCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginGetTaskDocumentsDelegate;

        private EndOperationDelegate onEndGetTaskDocumentsDelegate;

        private System.Threading.SendOrPostCallback onGetTaskDocumentsCompletedDelegate;
        public event System.EventHandler<GetTaskDocumentsCompletedEventArgs> GetTaskDocumentsCompleted;

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginCloseTaskEx(int sessionId, int taskId, int stageType, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginCloseTaskEx(sessionId, taskId, stageType, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void WelleLiaWebServiceSoap.EndCloseTaskEx(System.IAsyncResult result) {
            base.Channel.EndCloseTaskEx(result);
        }
        private System.IAsyncResult OnBeginCloseTaskEx(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int taskId = ((int)(inValues[1]));
            int stageType = ((int)(inValues[2]));
            return ((WelleLiaWebServiceSoap)(this)).BeginCloseTaskEx(sessionId, taskId, stageType, callback, asyncState);
        }
        private object[] OnEndCloseTaskEx(System.IAsyncResult result) {
            ((WelleLiaWebServiceSoap)(this)).EndCloseTaskEx(result);
            return null;
        }
        private void OnCloseTaskExCompleted(object state) {
            if ((this.CloseTaskExCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.CloseTaskExCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        public void CloseTaskExAsync(int sessionId, int taskId, int stageType) {
            this.CloseTaskExAsync(sessionId, taskId, stageType, null);
        }

        public void CloseTaskExAsync(int sessionId, int taskId, int stageType, object userState) {
            if ((this.onBeginCloseTaskExDelegate == null)) {
                this.onBeginCloseTaskExDelegate = new BeginOperationDelegate(this.OnBeginCloseTaskEx);
            }
            if ((this.onEndCloseTaskExDelegate == null)) {
                this.onEndCloseTaskExDelegate = new EndOperationDelegate(this.OnEndCloseTaskEx);
            }
            if ((this.onCloseTaskExCompletedDelegate == null)) {
                this.onCloseTaskExCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnCloseTaskExCompleted);
            }
            base.InvokeAsync(this.onBeginCloseTaskExDelegate, new object[] {
                        sessionId,
                        taskId,
                        stageType}, this.onEndCloseTaskExDelegate, this.onCloseTaskExCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginCloseTaskExDelegate;

        private EndOperationDelegate onEndCloseTaskExDelegate;

        private System.Threading.SendOrPostCallback onCloseTaskExCompletedDelegate;
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CloseTaskExCompleted;

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginCancelTask(int sessionId, int taskId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginCancelTask(sessionId, taskId, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void WelleLiaWebServiceSoap.EndCancelTask(System.IAsyncResult result) {
            base.Channel.EndCancelTask(result);
        }
        private System.IAsyncResult OnBeginCancelTask(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int taskId = ((int)(inValues[1]));
            return ((WelleLiaWebServiceSoap)(this)).BeginCancelTask(sessionId, taskId, callback, asyncState);
        }
        private object[] OnEndCancelTask(System.IAsyncResult result) {
            ((WelleLiaWebServiceSoap)(this)).EndCancelTask(result);
            return null;
        }
        private void OnCancelTaskCompleted(object state) {
            if ((this.CancelTaskCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.CancelTaskCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        public void CancelTaskAsync(int sessionId, int taskId) {
            this.CancelTaskAsync(sessionId, taskId, null);
        }

        public void CancelTaskAsync(int sessionId, int taskId, object userState) {
            if ((this.onBeginCancelTaskDelegate == null)) {
                this.onBeginCancelTaskDelegate = new BeginOperationDelegate(this.OnBeginCancelTask);
            }
            if ((this.onEndCancelTaskDelegate == null)) {
                this.onEndCancelTaskDelegate = new EndOperationDelegate(this.OnEndCancelTask);
            }
            if ((this.onCancelTaskCompletedDelegate == null)) {
                this.onCancelTaskCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnCancelTaskCompleted);
            }
            base.InvokeAsync(this.onBeginCancelTaskDelegate, new object[] {
                        sessionId,
                        taskId}, this.onEndCancelTaskDelegate, this.onCancelTaskCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginCancelTaskDelegate;

        private EndOperationDelegate onEndCancelTaskDelegate;

        private System.Threading.SendOrPostCallback onCancelTaskCompletedDelegate;
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CancelTaskCompleted;

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginSendTaskToException(SendTaskToExceptionRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginSendTaskToException(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        SendTaskToExceptionResponse WelleLiaWebServiceSoap.EndSendTaskToException(System.IAsyncResult result) {
            return base.Channel.EndSendTaskToException(result);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetNewTicket(GetNewTicketRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetNewTicket(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetNewTicketResponse WelleLiaWebServiceSoap.EndGetNewTicket(System.IAsyncResult result) {
            return base.Channel.EndGetNewTicket(result);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetNewTicket(int sessionId, int stationType, System.AsyncCallback callback, object asyncState) {
            GetNewTicketRequest inValue = new GetNewTicketRequest();
            inValue.Body = new GetNewTicketRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.stationType = stationType;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetNewTicket(inValue, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private bool EndGetNewTicket(System.IAsyncResult result, out TicketInfo ticketInfo) {
            GetNewTicketResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetNewTicket(result);
            ticketInfo = retVal.Body.ticketInfo;
            return retVal.Body.@return;
        }
        private System.IAsyncResult OnBeginGetNewTicket(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int stationType = ((int)(inValues[1]));
            return this.BeginGetNewTicket(sessionId, stationType, callback, asyncState);
        }
        private object[] OnEndGetNewTicket(System.IAsyncResult result) {
            TicketInfo ticketInfo;
            bool retVal = this.EndGetNewTicket(result, out ticketInfo);
            return new object[] {
                    ticketInfo, retVal};
        }
        private void OnGetNewTicketCompleted(object state) {
            if ((this.GetNewTicketCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetNewTicketCompleted(this, new GetNewTicketCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        public void GetNewTicketAsync(int sessionId, int stationType) {
            this.GetNewTicketAsync(sessionId, stationType, null);
        }

        public void GetNewTicketAsync(int sessionId, int stationType, object userState) {
            if ((this.onBeginGetNewTicketDelegate == null)) {
                this.onBeginGetNewTicketDelegate = new BeginOperationDelegate(this.OnBeginGetNewTicket);
            }
            if ((this.onEndGetNewTicketDelegate == null)) {
                this.onEndGetNewTicketDelegate = new EndOperationDelegate(this.OnEndGetNewTicket);
            }
            if ((this.onGetNewTicketCompletedDelegate == null)) {
                this.onGetNewTicketCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetNewTicketCompleted);
            }
            base.InvokeAsync(this.onBeginGetNewTicketDelegate, new object[] {
                        sessionId,
                        stationType}, this.onEndGetNewTicketDelegate, this.onGetNewTicketCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginGetNewTicketDelegate;

        private EndOperationDelegate onEndGetNewTicketDelegate;

        private System.Threading.SendOrPostCallback onGetNewTicketCompletedDelegate;
        public event System.EventHandler<GetNewTicketCompletedEventArgs> GetNewTicketCompleted;

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginUpdateTicket(UpdateTicketRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginUpdateTicket(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        UpdateTicketResponse WelleLiaWebServiceSoap.EndUpdateTicket(System.IAsyncResult result) {
            return base.Channel.EndUpdateTicket(result);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginUpdateTicket(int sessionId, int ticketId, System.AsyncCallback callback, object asyncState) {
            UpdateTicketRequest inValue = new UpdateTicketRequest();
            inValue.Body = new UpdateTicketRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.ticketId = ticketId;
            return ((WelleLiaWebServiceSoap)(this)).BeginUpdateTicket(inValue, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private bool EndUpdateTicket(System.IAsyncResult result, out TicketInfo ticketInfo) {
            UpdateTicketResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndUpdateTicket(result);
            ticketInfo = retVal.Body.ticketInfo;
            return retVal.Body.@return;
        }
        private System.IAsyncResult OnBeginUpdateTicket(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int ticketId = ((int)(inValues[1]));
            return this.BeginUpdateTicket(sessionId, ticketId, callback, asyncState);
        }
        private object[] OnEndUpdateTicket(System.IAsyncResult result) {
            TicketInfo ticketInfo;
            bool retVal = this.EndUpdateTicket(result, out ticketInfo);
            return new object[] {
                    ticketInfo, retVal};
        }
        private void OnUpdateTicketCompleted(object state) {
            if ((this.UpdateTicketCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.UpdateTicketCompleted(this, new UpdateTicketCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        public void UpdateTicketAsync(int sessionId, int ticketId) {
            this.UpdateTicketAsync(sessionId, ticketId, null);
        }

        public void UpdateTicketAsync(int sessionId, int ticketId, object userState) {
            if ((this.onBeginUpdateTicketDelegate == null)) {
                this.onBeginUpdateTicketDelegate = new BeginOperationDelegate(this.OnBeginUpdateTicket);
            }
            if ((this.onEndUpdateTicketDelegate == null)) {
                this.onEndUpdateTicketDelegate = new EndOperationDelegate(this.OnEndUpdateTicket);
            }
            if ((this.onUpdateTicketCompletedDelegate == null)) {
                this.onUpdateTicketCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnUpdateTicketCompleted);
            }
            base.InvokeAsync(this.onBeginUpdateTicketDelegate, new object[] {
                        sessionId,
                        ticketId}, this.onEndUpdateTicketDelegate, this.onUpdateTicketCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginUpdateTicketDelegate;

        private EndOperationDelegate onEndUpdateTicketDelegate;

        private System.Threading.SendOrPostCallback onUpdateTicketCompletedDelegate;
        public event System.EventHandler<UpdateTicketCompletedEventArgs> UpdateTicketCompleted;

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginSetSettingValue(SetSettingValueRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginSetSettingValue(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        SetSettingValueResponse WelleLiaWebServiceSoap.EndSetSettingValue(System.IAsyncResult result) {
            return base.Channel.EndSetSettingValue(result);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginSetSettingValue(int userId, int projectId, int batchTypeId, string settingName, string settingValue, System.AsyncCallback callback, object asyncState) {
            SetSettingValueRequest inValue = new SetSettingValueRequest();
            inValue.Body = new SetSettingValueRequestBody();
            inValue.Body.userId = userId;
            inValue.Body.projectId = projectId;
            inValue.Body.batchTypeId = batchTypeId;
            inValue.Body.settingName = settingName;
            inValue.Body.settingValue = settingValue;
            return ((WelleLiaWebServiceSoap)(this)).BeginSetSettingValue(inValue, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private void EndSetSettingValue(System.IAsyncResult result) {
            SetSettingValueResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndSetSettingValue(result);
        }
        private System.IAsyncResult OnBeginSetSettingValue(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int userId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            int batchTypeId = ((int)(inValues[2]));
            string settingName = ((string)(inValues[3]));
            string settingValue = ((string)(inValues[4]));
            return this.BeginSetSettingValue(userId, projectId, batchTypeId, settingName, settingValue, callback, asyncState);
        }
        private object[] OnEndSetSettingValue(System.IAsyncResult result) {
            this.EndSetSettingValue(result);
            return null;
        }
        private void OnSetSettingValueCompleted(object state) {
            if ((this.SetSettingValueCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.SetSettingValueCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        public void SetSettingValueAsync(int userId, int projectId, int batchTypeId, string settingName, string settingValue) {
            this.SetSettingValueAsync(userId, projectId, batchTypeId, settingName, settingValue, null);
        }

        public void SetSettingValueAsync(int userId, int projectId, int batchTypeId, string settingName, string settingValue, object userState) {
            if ((this.onBeginSetSettingValueDelegate == null)) {
                this.onBeginSetSettingValueDelegate = new BeginOperationDelegate(this.OnBeginSetSettingValue);
            }
            if ((this.onEndSetSettingValueDelegate == null)) {
                this.onEndSetSettingValueDelegate = new EndOperationDelegate(this.OnEndSetSettingValue);
            }
            if ((this.onSetSettingValueCompletedDelegate == null)) {
                this.onSetSettingValueCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnSetSettingValueCompleted);
            }
            base.InvokeAsync(this.onBeginSetSettingValueDelegate, new object[] {
                        userId,
                        projectId,
                        batchTypeId,
                        settingName,
                        settingValue}, this.onEndSetSettingValueDelegate, this.onSetSettingValueCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginSetSettingValueDelegate;

        private EndOperationDelegate onEndSetSettingValueDelegate;

        private System.Threading.SendOrPostCallback onSetSettingValueCompletedDelegate;
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SetSettingValueCompleted;

        private BeginOperationDelegate onBeginGetTaskExtDelegate;

        private EndOperationDelegate onEndGetTaskExtDelegate;

        private System.Threading.SendOrPostCallback onGetTaskExtCompletedDelegate;
        public event System.EventHandler<GetTaskExtCompletedEventArgs> GetTaskExtCompleted;

        private BeginOperationDelegate onBeginGetTaskByStageIdExtDelegate;

        private EndOperationDelegate onEndGetTaskByStageIdExtDelegate;

        private System.Threading.SendOrPostCallback onGetTaskByStageIdExtCompletedDelegate;
        public event System.EventHandler<GetTaskByStageIdExtCompletedEventArgs> GetTaskByStageIdExtCompleted;

        private BeginOperationDelegate onBeginGetAvailableTasksExtDelegate;

        private EndOperationDelegate onEndGetAvailableTasksExtDelegate;

        private System.Threading.SendOrPostCallback onGetAvailableTasksExtCompletedDelegate;
        public event System.EventHandler<GetAvailableTasksExtCompletedEventArgs> GetAvailableTasksExtCompleted;
        
        public WelleLiaWebServiceSoapClient() {
        }
        
        public WelleLiaWebServiceSoapClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        public WelleLiaWebServiceSoapClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public WelleLiaWebServiceSoapClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public WelleLiaWebServiceSoapClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        
        public System.Net.CookieContainer CookieContainer {
            get {
                System.ServiceModel.Channels.IHttpCookieContainerManager httpCookieContainerManager = this.InnerChannel.GetProperty<System.ServiceModel.Channels.IHttpCookieContainerManager>();
                if ((httpCookieContainerManager != null)) {
                    return httpCookieContainerManager.CookieContainer;
                }
                else {
                    return null;
                }
            }
            set {
                System.ServiceModel.Channels.IHttpCookieContainerManager httpCookieContainerManager = this.InnerChannel.GetProperty<System.ServiceModel.Channels.IHttpCookieContainerManager>();
                if ((httpCookieContainerManager != null)) {
                    httpCookieContainerManager.CookieContainer = value;
                }
                else {
                    throw new System.InvalidOperationException("Unable to set the CookieContainer. Please make sure the binding contains an HttpCookieC" +
                            "ontainerBindingElement.");
                }
            }
        }

        private partial class WelleLiaWebServiceSoapClientChannel : ChannelBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {


            /// <summary>
            /// The base constructor links the channel to the client's inner channel.
            /// </summary>
            public WelleLiaWebServiceSoapClientChannel(System.ServiceModel.ClientBase<WelleLiaWebServiceSoap> client) : 
                    base(client) {
            }

            public System.IAsyncResult BeginOpenSessionEx(int roleType, int stationType, System.AsyncCallback callback, object asyncState) {
                // The array length and slot order must match the operation's parameter order:
                // roleType first, then stationType.
                object[] _args = new object[2];
                _args[0] = roleType;
                _args[1] = stationType;
                System.IAsyncResult _result = base.BeginInvoke("OpenSessionEx", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// The name must match the Begin call that produced the result.
            /// </summary>
            public int EndOpenSessionEx(System.IAsyncResult result) {
                object[] _args = new object[0];
                int _result = ((int)(base.EndInvoke("OpenSessionEx", _args, result)));
                return _result;
            }

            public System.IAsyncResult BeginGetProcessingStagesExt(GetProcessingStagesExtRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetProcessingStagesExt", _args, callback, asyncState);
                return _result;
            }

            public GetProcessingStagesExtResponse EndGetProcessingStagesExt(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetProcessingStagesExtResponse _result = ((GetProcessingStagesExtResponse)(base.EndInvoke("GetProcessingStagesExt", _args, result)));
                return _result;
            }

            public System.IAsyncResult BeginGetTemplates(int projectId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = projectId;
                System.IAsyncResult _result = base.BeginInvoke("GetTemplates", _args, callback, asyncState);
                return _result;
            }

            public templates EndGetTemplates(System.IAsyncResult result) {
                object[] _args = new object[0];
                templates _result = ((templates)(base.EndInvoke("GetTemplates", _args, result)));
                return _result;
            }

            /// <summary>
            /// The slot order is projectId, then batchTypeId.
            /// </summary>
            public System.IAsyncResult BeginGetBatchTypeTemplates(int projectId, int batchTypeId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = projectId;
                _args[1] = batchTypeId;
                System.IAsyncResult _result = base.BeginInvoke("GetBatchTypeTemplates", _args, callback, asyncState);
                return _result;
            }

            public templateIds EndGetBatchTypeTemplates(System.IAsyncResult result) {
                object[] _args = new object[0];
                templateIds _result = ((templateIds)(base.EndInvoke("GetBatchTypeTemplates", _args, result)));
                return _result;
            }

            public System.IAsyncResult BeginCloseSession(int sessionId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = sessionId;
                System.IAsyncResult _result = base.BeginInvoke("CloseSession", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// There is no return value. EndInvoke is still required so that faults surface and the
            /// call completes.
            /// </summary>
            public void EndCloseSession(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("CloseSession", _args, result);
            }

            public System.IAsyncResult BeginGetBatchTypes(int projectId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = projectId;
                System.IAsyncResult _result = base.BeginInvoke("GetBatchTypes", _args, callback, asyncState);
                return _result;
            }

            public batchTypes EndGetBatchTypes(System.IAsyncResult result) {
                object[] _args = new object[0];
                batchTypes _result = ((batchTypes)(base.EndInvoke("GetBatchTypes", _args, result)));
                return _result;
            }

            /// <summary>
            /// The slot order is sessionId, then batchId.
            /// </summary>
            public System.IAsyncResult BeginDeleteBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = sessionId;
                _args[1] = batchId;
                System.IAsyncResult _result = base.BeginInvoke("DeleteBatch", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// The bool is unboxed directly. A null reply would throw.
            /// </summary>
            public bool EndDeleteBatch(System.IAsyncResult result) {
                object[] _args = new object[0];
                bool _result = ((bool)(base.EndInvoke("DeleteBatch", _args, result)));
                return _result;
            }

            public System.IAsyncResult BeginIsSessionExists(int sessionId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = sessionId;
                System.IAsyncResult _result = base.BeginInvoke("IsSessionExists", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// The bool is unboxed directly from the reply.
            /// </summary>
            public bool EndIsSessionExists(System.IAsyncResult result) {
                object[] _args = new object[0];
                bool _result = ((bool)(base.EndInvoke("IsSessionExists", _args, result)));
                return _result;
            }

            public System.IAsyncResult BeginGetBatch(GetBatchRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetBatch", _args, callback, asyncState);
                return _result;
            }

            public GetBatchResponse EndGetBatch(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetBatchResponse _result = ((GetBatchResponse)(base.EndInvoke("GetBatch", _args, result)));
                return _result;
            }

            public System.IAsyncResult BeginGetDetailedBatch(GetDetailedBatchRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetDetailedBatch", _args, callback, asyncState);
                return _result;
            }

            public GetDetailedBatchResponse EndGetDetailedBatch(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetDetailedBatchResponse _result = ((GetDetailedBatchResponse)(base.EndInvoke("GetDetailedBatch", _args, result)));
                return _result;
            }

            public System.IAsyncResult BeginUpdateBatch(UpdateBatchRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("UpdateBatch", _args, callback, asyncState);
                return _result;
            }

            public UpdateBatchResponse EndUpdateBatch(System.IAsyncResult result) {
                object[] _args = new object[0];
                UpdateBatchResponse _result = ((UpdateBatchResponse)(base.EndInvoke("UpdateBatch", _args, result)));
                return _result;
            }

            public System.IAsyncResult BeginGetTaskInfoExt(GetTaskInfoExtRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetTaskInfoExt", _args, callback, asyncState);
                return _result;
            }
            public GetTaskInfoExtResponse EndGetTaskInfoExt(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetTaskInfoExtResponse _result = ((GetTaskInfoExtResponse)(base.EndInvoke("GetTaskInfoExt", _args, result)));
                return _result;
            }

            public System.IAsyncResult BeginOpenTask(int sessionId, int taskId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = sessionId;
                _args[1] = taskId;
                System.IAsyncResult _result = base.BeginInvoke("OpenTask", _args, callback, asyncState);
                return _result;
            }
            public bool EndOpenTask(System.IAsyncResult result) {
                object[] _args = new object[0];
                bool _result = ((bool)(base.EndInvoke("OpenTask", _args, result)));
                return _result;
            }

            public System.IAsyncResult BeginGetTaskDocuments(GetTaskDocumentsRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetTaskDocuments", _args, callback, asyncState);
                return _result;
            }
            public GetTaskDocumentsResponse EndGetTaskDocuments(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetTaskDocumentsResponse _result = ((GetTaskDocumentsResponse)(base.EndInvoke("GetTaskDocuments", _args, result)));
                return _result;
            }

            public System.IAsyncResult BeginCloseTaskEx(int sessionId, int taskId, int stageType, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[3];
                _args[0] = sessionId;
                _args[1] = taskId;
                _args[2] = stageType;
                System.IAsyncResult _result = base.BeginInvoke("CloseTaskEx", _args, callback, asyncState);
                return _result;
            }
            public void EndCloseTaskEx(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("CloseTaskEx", _args, result);
            }

            public System.IAsyncResult BeginCancelTask(int sessionId, int taskId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = sessionId;
                _args[1] = taskId;
                System.IAsyncResult _result = base.BeginInvoke("CancelTask", _args, callback, asyncState);
                return _result;
            }
            public void EndCancelTask(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("CancelTask", _args, result);
            }

            public System.IAsyncResult BeginSendTaskToException(SendTaskToExceptionRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("SendTaskToException", _args, callback, asyncState);
                return _result;
            }
            public SendTaskToExceptionResponse EndSendTaskToException(System.IAsyncResult result) {
                object[] _args = new object[0];
                SendTaskToExceptionResponse _result = ((SendTaskToExceptionResponse)(base.EndInvoke("SendTaskToException", _args, result)));
                return _result;
            }

            public System.IAsyncResult BeginGetNewTicket(GetNewTicketRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetNewTicket", _args, callback, asyncState);
                return _result;
            }
            public GetNewTicketResponse EndGetNewTicket(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetNewTicketResponse _result = ((GetNewTicketResponse)(base.EndInvoke("GetNewTicket", _args, result)));
                return _result;
            }

            public System.IAsyncResult BeginUpdateTicket(UpdateTicketRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("UpdateTicket", _args, callback, asyncState);
                return _result;
            }
            public UpdateTicketResponse EndUpdateTicket(System.IAsyncResult result) {
                object[] _args = new object[0];
                UpdateTicketResponse _result = ((UpdateTicketResponse)(base.EndInvoke("UpdateTicket", _args, result)));
                return _result;
            }

            public System.IAsyncResult BeginSetSettingValue(SetSettingValueRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("SetSettingValue", _args, callback, asyncState);
                return _result;
            }
            public SetSettingValueResponse EndSetSettingValue(System.IAsyncResult result) {
                object[] _args = new object[0];
                SetSettingValueResponse _result = ((SetSettingValueResponse)(base.EndInvoke("SetSettingValue", _args, result)));
                return _result;
            }

            public System.IAsyncResult BeginGetTaskExt(int sessionId, int projectId, int stageType, bool onlyPreprocessedTasks, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[5];
                _args[0] = sessionId;
                _args[1] = projectId;
                _args[2] = stageType;
                _args[3] = onlyPreprocessedTasks;
                _args[4] = onlyPrivateBatches;
                System.IAsyncResult _result = base.BeginInvoke("GetTaskExt", _args, callback, asyncState);
                return _result;
            }
            public int EndGetTaskExt(System.IAsyncResult result) {
                object[] _args = new object[0];
                int _result = ((int)(base.EndInvoke("GetTaskExt", _args, result)));
                return _result;
            }

            public System.IAsyncResult BeginGetTaskByStageIdExt(int sessionId, int projectId, stageIds stageIds, bool onlyPreprocessedTasks, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[5];
                _args[0] = sessionId;
                _args[1] = projectId;
                _args[2] = stageIds;
                _args[3] = onlyPreprocessedTasks;
                _args[4] = onlyPrivateBatches;
                System.IAsyncResult _result = base.BeginInvoke("GetTaskByStageIdExt", _args, callback, asyncState);
                return _result;
            }
            public int EndGetTaskByStageIdExt(System.IAsyncResult result) {
                object[] _args = new object[0];
                int _result = ((int)(base.EndInvoke("GetTaskByStageIdExt", _args, result)));
                return _result;
            }
        }
    }
}
