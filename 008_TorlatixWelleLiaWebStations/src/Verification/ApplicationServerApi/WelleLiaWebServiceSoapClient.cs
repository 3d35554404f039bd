namespace Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi {
    using System;
    using System.ServiceModel;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public partial class WelleLiaWebServiceSoapClient : System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {
        private void OnAddUserIfNotExistCompleted(object state) {
            if ((this.AddUserIfNotExistCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.AddUserIfNotExistCompleted(this, new AddUserIfNotExistCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void AddUserIfNotExistAsync() {
            this.AddUserIfNotExistAsync(null);
        }
        
        public void AddUserIfNotExistAsync(object userState) {
            if ((this.onBeginAddUserIfNotExistDelegate == null)) {
                this.onBeginAddUserIfNotExistDelegate = new BeginOperationDelegate(this.OnBeginAddUserIfNotExist);
            }
            if ((this.onEndAddUserIfNotExistDelegate == null)) {
                this.onEndAddUserIfNotExistDelegate = new EndOperationDelegate(this.OnEndAddUserIfNotExist);
            }
            if ((this.onAddUserIfNotExistCompletedDelegate == null)) {
                this.onAddUserIfNotExistCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnAddUserIfNotExistCompleted);
            }
            base.InvokeAsync(this.onBeginAddUserIfNotExistDelegate, null, this.onEndAddUserIfNotExistDelegate, this.onAddUserIfNotExistCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetUser(GetUserRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetUser(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetUser(int userId, System.AsyncCallback callback, object asyncState) {
            GetUserRequest inValue = new GetUserRequest();
            inValue.Body = new GetUserRequestBody();
            inValue.Body.userId = userId;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetUser(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetUserResponse WelleLiaWebServiceSoap.EndGetUser(System.IAsyncResult result) {
            return base.Channel.EndGetUser(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private bool EndGetUser(System.IAsyncResult result, out User user) {
            GetUserResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetUser(result);
            user = retVal.Body.user;
            return retVal.Body.@return;
        }
        
        private System.IAsyncResult OnBeginGetUser(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int userId = ((int)(inValues[0]));
            return this.BeginGetUser(userId, callback, asyncState);
        }
        
        private object[] OnEndGetUser(System.IAsyncResult result) {
            User user;
            bool retVal = this.EndGetUser(result, out user);
            return new object[] {
                    user,
                    retVal};
        }
        
        private void OnGetUserCompleted(object state) {
            if ((this.GetUserCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.GetUserCompleted(this, new GetUserCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetUserAsync(int userId) {
            this.GetUserAsync(userId, null);
        }
        
        public void GetUserAsync(int userId, object userState) {
            if ((this.onBeginGetUserDelegate == null)) {
                this.onBeginGetUserDelegate = new BeginOperationDelegate(this.OnBeginGetUser);
            }
            if ((this.onEndGetUserDelegate == null)) {
                this.onEndGetUserDelegate = new EndOperationDelegate(this.OnEndGetUser);
            }
            if ((this.onGetUserCompletedDelegate == null)) {
                this.onGetUserCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetUserCompleted);
            }
            base.InvokeAsync(this.onBeginGetUserDelegate, new object[] {
                        userId}, this.onEndGetUserDelegate, this.onGetUserCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetUsers(GetUsersRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetUsers(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetUsers(System.AsyncCallback callback, object asyncState) {
            GetUsersRequest inValue = new GetUsersRequest();
            inValue.Body = new GetUsersRequestBody();
            return ((WelleLiaWebServiceSoap)(this)).BeginGetUsers(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetUsersResponse WelleLiaWebServiceSoap.EndGetUsers(System.IAsyncResult result) {
            return base.Channel.EndGetUsers(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private UserList EndGetUsers(System.IAsyncResult result) {
            GetUsersResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetUsers(result);
            return retVal.Body.@return;
        }
        
        private System.IAsyncResult OnBeginGetUsers(object[] inValues, System.AsyncCallback callback, object asyncState) {
            return this.BeginGetUsers(callback, asyncState);
        }
        
        private object[] OnEndGetUsers(System.IAsyncResult result) {
            UserList retVal = this.EndGetUsers(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetUsersCompleted(object state) {
            if ((this.GetUsersCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.GetUsersCompleted(this, new GetUsersCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetUsersAsync() {
            this.GetUsersAsync(null);
        }
        
        public void GetUsersAsync(object userState) {
            if ((this.onBeginGetUsersDelegate == null)) {
                this.onBeginGetUsersDelegate = new BeginOperationDelegate(this.OnBeginGetUsers);
            }
            if ((this.onEndGetUsersDelegate == null)) {
                this.onEndGetUsersDelegate = new EndOperationDelegate(this.OnEndGetUsers);
            }
            if ((this.onGetUsersCompletedDelegate == null)) {
                this.onGetUsersCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetUsersCompleted);
            }
            base.InvokeAsync(this.onBeginGetUsersDelegate, null, this.onEndGetUsersDelegate, this.onGetUsersCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetAvailableUsers(GetAvailableUsersRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetAvailableUsers(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetAvailableUsers(int projectId, int batchTypeId, int stageExternalId, System.AsyncCallback callback, object asyncState) {
            GetAvailableUsersRequest inValue = new GetAvailableUsersRequest();
            inValue.Body = new GetAvailableUsersRequestBody();
            inValue.Body.projectId = projectId;
            inValue.Body.batchTypeId = batchTypeId;
            inValue.Body.stageExternalId = stageExternalId;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetAvailableUsers(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetAvailableUsersResponse WelleLiaWebServiceSoap.EndGetAvailableUsers(System.IAsyncResult result) {
            return base.Channel.EndGetAvailableUsers(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private UserList EndGetAvailableUsers(System.IAsyncResult result) {
            GetAvailableUsersResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetAvailableUsers(result);
            return retVal.Body.@return;
        }
        
        private System.IAsyncResult OnBeginGetAvailableUsers(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int projectId = ((int)(inValues[0]));
            int batchTypeId = ((int)(inValues[1]));
            int stageExternalId = ((int)(inValues[2]));
            return this.BeginGetAvailableUsers(projectId, batchTypeId, stageExternalId, callback, asyncState);
        }
        
        private object[] OnEndGetAvailableUsers(System.IAsyncResult result) {
            UserList retVal = this.EndGetAvailableUsers(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetAvailableUsersCompleted(object state) {
            if ((this.GetAvailableUsersCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.GetAvailableUsersCompleted(this, new GetAvailableUsersCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetAvailableUsersAsync(int projectId, int batchTypeId, int stageExternalId) {
            this.GetAvailableUsersAsync(projectId, batchTypeId, stageExternalId, null);
        }
        
        public void GetAvailableUsersAsync(int projectId, int batchTypeId, int stageExternalId, object userState) {
            if ((this.onBeginGetAvailableUsersDelegate == null)) {
                this.onBeginGetAvailableUsersDelegate = new BeginOperationDelegate(this.OnBeginGetAvailableUsers);
            }
            if ((this.onEndGetAvailableUsersDelegate == null)) {
                this.onEndGetAvailableUsersDelegate = new EndOperationDelegate(this.OnEndGetAvailableUsers);
            }
            if ((this.onGetAvailableUsersCompletedDelegate == null)) {
                this.onGetAvailableUsersCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetAvailableUsersCompleted);
            }
            base.InvokeAsync(this.onBeginGetAvailableUsersDelegate, new object[] {
                        projectId,
                        batchTypeId,
                        stageExternalId}, this.onEndGetAvailableUsersDelegate, this.onGetAvailableUsersCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginCreateRequest(CreateRequestRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginCreateRequest(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginCreateRequest(ServerRequest request, System.AsyncCallback callback, object asyncState) {
            CreateRequestRequest inValue = new CreateRequestRequest();
            inValue.Body = new CreateRequestRequestBody();
            inValue.Body.request = request;
            return ((WelleLiaWebServiceSoap)(this)).BeginCreateRequest(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        CreateRequestResponse WelleLiaWebServiceSoap.EndCreateRequest(System.IAsyncResult result) {
            return base.Channel.EndCreateRequest(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private int EndCreateRequest(System.IAsyncResult result) {
            CreateRequestResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndCreateRequest(result);
            return retVal.Body.@return;
        }
        
        private System.IAsyncResult OnBeginCreateRequest(object[] inValues, System.AsyncCallback callback, object asyncState) {
            ServerRequest request = ((ServerRequest)(inValues[0]));
            return this.BeginCreateRequest(request, callback, asyncState);
        }
        
        private object[] OnEndCreateRequest(System.IAsyncResult result) {
            int retVal = this.EndCreateRequest(result);
            return new object[] {
                    retVal};
        }
        
        private void OnCreateRequestCompleted(object state) {
            if ((this.CreateRequestCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.CreateRequestCompleted(this, new CreateRequestCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void CreateRequestAsync(ServerRequest request) {
            this.CreateRequestAsync(request, null);
        }
        
        public void CreateRequestAsync(ServerRequest request, object userState) {
            if ((this.onBeginCreateRequestDelegate == null)) {
                this.onBeginCreateRequestDelegate = new BeginOperationDelegate(this.OnBeginCreateRequest);
            }
            if ((this.onEndCreateRequestDelegate == null)) {
                this.onEndCreateRequestDelegate = new EndOperationDelegate(this.OnEndCreateRequest);
            }
            if ((this.onCreateRequestCompletedDelegate == null)) {
                this.onCreateRequestCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnCreateRequestCompleted);
            }
            base.InvokeAsync(this.onBeginCreateRequestDelegate, new object[] {
                        request}, this.onEndCreateRequestDelegate, this.onCreateRequestCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginDeleteRequest(int requestId, int sessionId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginDeleteRequest(requestId, sessionId, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void WelleLiaWebServiceSoap.EndDeleteRequest(System.IAsyncResult result) {
            base.Channel.EndDeleteRequest(result);
        }
        
        private System.IAsyncResult OnBeginDeleteRequest(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int requestId = ((int)(inValues[0]));
            int sessionId = ((int)(inValues[1]));
            return ((WelleLiaWebServiceSoap)(this)).BeginDeleteRequest(requestId, sessionId, callback, asyncState);
        }
        
        private object[] OnEndDeleteRequest(System.IAsyncResult result) {
            ((WelleLiaWebServiceSoap)(this)).EndDeleteRequest(result);
            return null;
        }
        
        private void OnDeleteRequestCompleted(object state) {
            if ((this.DeleteRequestCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.DeleteRequestCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void DeleteRequestAsync(int requestId, int sessionId) {
            this.DeleteRequestAsync(requestId, sessionId, null);
        }
        
        public void DeleteRequestAsync(int requestId, int sessionId, object userState) {
            if ((this.onBeginDeleteRequestDelegate == null)) {
                this.onBeginDeleteRequestDelegate = new BeginOperationDelegate(this.OnBeginDeleteRequest);
            }
            if ((this.onEndDeleteRequestDelegate == null)) {
                this.onEndDeleteRequestDelegate = new EndOperationDelegate(this.OnEndDeleteRequest);
            }
            if ((this.onDeleteRequestCompletedDelegate == null)) {
                this.onDeleteRequestCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnDeleteRequestCompleted);
            }
            base.InvokeAsync(this.onBeginDeleteRequestDelegate, new object[] {
                        requestId,
                        sessionId}, this.onEndDeleteRequestDelegate, this.onDeleteRequestCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetRequestStatus(int requestId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetRequestStatus(requestId, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        int WelleLiaWebServiceSoap.EndGetRequestStatus(System.IAsyncResult result) {
            return base.Channel.EndGetRequestStatus(result);
        }
        
        private System.IAsyncResult OnBeginGetRequestStatus(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int requestId = ((int)(inValues[0]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetRequestStatus(requestId, callback, asyncState);
        }
        
        private object[] OnEndGetRequestStatus(System.IAsyncResult result) {
            int retVal = ((WelleLiaWebServiceSoap)(this)).EndGetRequestStatus(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetRequestStatusCompleted(object state) {
            if ((this.GetRequestStatusCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.GetRequestStatusCompleted(this, new GetRequestStatusCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetRequestStatusAsync(int requestId) {
            this.GetRequestStatusAsync(requestId, null);
        }
        
        public void GetRequestStatusAsync(int requestId, object userState) {
            if ((this.onBeginGetRequestStatusDelegate == null)) {
                this.onBeginGetRequestStatusDelegate = new BeginOperationDelegate(this.OnBeginGetRequestStatus);
            }
            if ((this.onEndGetRequestStatusDelegate == null)) {
                this.onEndGetRequestStatusDelegate = new EndOperationDelegate(this.OnEndGetRequestStatus);
            }
            if ((this.onGetRequestStatusCompletedDelegate == null)) {
                this.onGetRequestStatusCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetRequestStatusCompleted);
            }
            base.InvokeAsync(this.onBeginGetRequestStatusDelegate, new object[] {
                        requestId}, this.onEndGetRequestStatusDelegate, this.onGetRequestStatusCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginSetRequestStatus(int requestId, int status, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginSetRequestStatus(requestId, status, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void WelleLiaWebServiceSoap.EndSetRequestStatus(System.IAsyncResult result) {
            base.Channel.EndSetRequestStatus(result);
        }
        
        private System.IAsyncResult OnBeginSetRequestStatus(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int requestId = ((int)(inValues[0]));
            int status = ((int)(inValues[1]));
            return ((WelleLiaWebServiceSoap)(this)).BeginSetRequestStatus(requestId, status, callback, asyncState);
        }
        
        private object[] OnEndSetRequestStatus(System.IAsyncResult result) {
            ((WelleLiaWebServiceSoap)(this)).EndSetRequestStatus(result);
            return null;
        }
        
        private void OnSetRequestStatusCompleted(object state) {
            if ((this.SetRequestStatusCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.SetRequestStatusCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void SetRequestStatusAsync(int requestId, int status) {
            this.SetRequestStatusAsync(requestId, status, null);
        }
        
        public void SetRequestStatusAsync(int requestId, int status, object userState) {
            if ((this.onBeginSetRequestStatusDelegate == null)) {
                this.onBeginSetRequestStatusDelegate = new BeginOperationDelegate(this.OnBeginSetRequestStatus);
            }
            if ((this.onEndSetRequestStatusDelegate == null)) {
                this.onEndSetRequestStatusDelegate = new EndOperationDelegate(this.OnEndSetRequestStatus);
            }
            if ((this.onSetRequestStatusCompletedDelegate == null)) {
                this.onSetRequestStatusCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnSetRequestStatusCompleted);
            }
            base.InvokeAsync(this.onBeginSetRequestStatusDelegate, new object[] {
                        requestId,
                        status}, this.onEndSetRequestStatusDelegate, this.onSetRequestStatusCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetRequests(int batchId, int taskId, int sessionId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetRequests(batchId, taskId, sessionId, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        requests WelleLiaWebServiceSoap.EndGetRequests(System.IAsyncResult result) {
            return base.Channel.EndGetRequests(result);
        }
        
        private System.IAsyncResult OnBeginGetRequests(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int batchId = ((int)(inValues[0]));
            int taskId = ((int)(inValues[1]));
            int sessionId = ((int)(inValues[2]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetRequests(batchId, taskId, sessionId, callback, asyncState);
        }
        
        private object[] OnEndGetRequests(System.IAsyncResult result) {
            requests retVal = ((WelleLiaWebServiceSoap)(this)).EndGetRequests(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetRequestsCompleted(object state) {
            if ((this.GetRequestsCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.GetRequestsCompleted(this, new GetRequestsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetRequestsAsync(int batchId, int taskId, int sessionId) {
            this.GetRequestsAsync(batchId, taskId, sessionId, null);
        }
        
        public void GetRequestsAsync(int batchId, int taskId, int sessionId, object userState) {
            if ((this.onBeginGetRequestsDelegate == null)) {
                this.onBeginGetRequestsDelegate = new BeginOperationDelegate(this.OnBeginGetRequests);
            }
            if ((this.onEndGetRequestsDelegate == null)) {
                this.onEndGetRequestsDelegate = new EndOperationDelegate(this.OnEndGetRequests);
            }
            if ((this.onGetRequestsCompletedDelegate == null)) {
                this.onGetRequestsCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetRequestsCompleted);
            }
            base.InvokeAsync(this.onBeginGetRequestsDelegate, new object[] {
                        batchId,
                        taskId,
                        sessionId}, this.onEndGetRequestsDelegate, this.onGetRequestsCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetAvailableQueues(int sessionId, int projectId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetAvailableQueues(sessionId, projectId, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        queueInfo WelleLiaWebServiceSoap.EndGetAvailableQueues(System.IAsyncResult result) {
            return base.Channel.EndGetAvailableQueues(result);
        }
        
        private System.IAsyncResult OnBeginGetAvailableQueues(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetAvailableQueues(sessionId, projectId, callback, asyncState);
        }
        
        private object[] OnEndGetAvailableQueues(System.IAsyncResult result) {
            queueInfo retVal = ((WelleLiaWebServiceSoap)(this)).EndGetAvailableQueues(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetAvailableQueuesCompleted(object state) {
            if ((this.GetAvailableQueuesCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.GetAvailableQueuesCompleted(this, new GetAvailableQueuesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetAvailableQueuesAsync(int sessionId, int projectId) {
            this.GetAvailableQueuesAsync(sessionId, projectId, null);
        }
        
        public void GetAvailableQueuesAsync(int sessionId, int projectId, object userState) {
            if ((this.onBeginGetAvailableQueuesDelegate == null)) {
                this.onBeginGetAvailableQueuesDelegate = new BeginOperationDelegate(this.OnBeginGetAvailableQueues);
            }
            if ((this.onEndGetAvailableQueuesDelegate == null)) {
                this.onEndGetAvailableQueuesDelegate = new EndOperationDelegate(this.OnEndGetAvailableQueues);
            }
            if ((this.onGetAvailableQueuesCompletedDelegate == null)) {
                this.onGetAvailableQueuesCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetAvailableQueuesCompleted);
            }
            base.InvokeAsync(this.onBeginGetAvailableQueuesDelegate, new object[] {
                        sessionId,
                        projectId}, this.onEndGetAvailableQueuesDelegate, this.onGetAvailableQueuesCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginAddNewBatchExt(AddNewBatchExtRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginAddNewBatchExt(request, callback, asyncState);
        }
    }
}
