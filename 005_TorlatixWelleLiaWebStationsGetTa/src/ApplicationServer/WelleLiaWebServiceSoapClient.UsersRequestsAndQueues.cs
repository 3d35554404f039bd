/*
 * Implements the event-based asynchronous calls of a WCF SOAP client for user lookup, server
 * requests and their status, queues and batches. Each public XxxAsync method creates three cached
 * delegates and hands them to ClientBase.InvokeAsync. InvokeAsync calls OnBeginXxx with the boxed
 * arguments, then OnEndXxx when the channel call finishes, and finally posts OnXxxCompleted to the
 * synchronization context captured when the call started. OnBegin and OnEnd unpack or pack object
 * arrays whose element order must match the public method's parameters. Operations with
 * message-contract types go through private Begin/End overloads that build the Request Body or
 * unwrap the Response Body, while the explicit interface members forward straight to base.Channel.
 */
namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    using System.ServiceModel;
    
    
    public partial class WelleLiaWebServiceSoapClient : System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetUser(int userId, System.AsyncCallback callback, object asyncState) {
            // Wraps the plain userId into the GetUserRequest message. The Body must exist before
            // userId is assigned, otherwise the assignment would dereference null.
            GetUserRequest inValue = new GetUserRequest();
            inValue.Body = new GetUserRequestBody();
            inValue.Body.userId = userId;
            // The explicit interface implementation can only be reached through the interface
            // type, hence the cast on this. It receives the wrapped message, not the bare int.
            return ((WelleLiaWebServiceSoap)(this)).BeginGetUser(inValue, callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetUserResponse WelleLiaWebServiceSoap.EndGetUser(System.IAsyncResult result) {
            // Returns the whole response message from the channel. Unwrapping it into the out user
            // and the bool result happens in the private overload below.
            return base.Channel.EndGetUser(result);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private bool EndGetUser(System.IAsyncResult result, out User user) {
            // Must receive the same IAsyncResult that the matching begin call returned. Faults
            // raised when the call ends surface here as exceptions, and InvokeAsync records them
            // in the completion's Error.
            GetUserResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetUser(result);
            // The response body carries two values: the user object, handed out through the out
            // parameter, and a bool stored in @return. The @ lets a C# keyword serve as the member
            // name.
            user = retVal.Body.user;
            return retVal.Body.@return;
        }
        
        private System.IAsyncResult OnBeginGetUser(object[] inValues, System.AsyncCallback callback, object asyncState) {
            // inValues is the array built in GetUserAsync, and index 0 holds the boxed userId. The
            // unboxing cast requires exactly an int, so {42} yields userId 42, while a boxed long
            // would throw InvalidCastException.
            int userId = ((int)(inValues[0]));
            return this.BeginGetUser(userId, callback, asyncState);
        }
        
        private object[] OnEndGetUser(System.IAsyncResult result) {
            // Starts from default(User), which is null for a reference type. The out argument
            // overwrites it whenever EndGetUser returns normally.
            User user = base.GetDefaultValueForInitialization<User>();
            bool retVal = this.EndGetUser(result, out user);
            // Out value first, then the return value: Results[0] is the User and Results[1] the
            // bool. The completed event args are built from this array without reordering.
            return new object[] {
                    user,
                    retVal};
        }
        
        private void OnGetUserCompleted(object state) {
            // Runs on the context captured by InvokeAsync. With no subscribers, the outcome,
            // including any Error, is dropped without notice.
            if ((this.GetUserCompleted != null)) {
                // ClientBase passes its InvokeAsyncCompletedEventArgs as the SendOrPostCallback
                // state, which is why this cast is expected to hold.
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                // Results is forwarded unchanged. When the call failed or was cancelled, Error or
                // Cancelled carries the outcome instead of a usable result.
                this.GetUserCompleted(this, new GetUserCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetUserAsync(int userId) {
            // A null userState leaves the completed handler no way to tell overlapping GetUser
            // calls apart.
            this.GetUserAsync(userId, null);
        }
        
        public void GetUserAsync(int userId, object userState) {
            // The three delegates are created on first use and kept in instance fields, so later
            // calls reuse them instead of allocating new ones. They hold no per-call data; that
            // travels in inValues and userState.
            if ((this.onBeginGetUserDelegate == null)) {
                this.onBeginGetUserDelegate = new BeginOperationDelegate(this.OnBeginGetUser);
            }
            if ((this.onEndGetUserDelegate == null)) {
                this.onEndGetUserDelegate = new EndOperationDelegate(this.OnEndGetUser);
            }
            if ((this.onGetUserCompletedDelegate == null)) {
                this.onGetUserCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetUserCompleted);
            }
            // InvokeAsync returns at once, and the result arrives only through GetUserCompleted.
            // userId is boxed into a one-element array that OnBeginGetUser reads by index.
            base.InvokeAsync(this.onBeginGetUserDelegate, new object[] {
                        userId}, this.onEndGetUserDelegate, this.onGetUserCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetUsers(GetUsersRequest request, System.AsyncCallback callback, object asyncState) {
            // Forwards the already wrapped GetUsersRequest to the channel, which performs the SOAP
            // call.
            return base.Channel.BeginGetUsers(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetUsers(System.AsyncCallback callback, object asyncState) {
            GetUsersRequest inValue = new GetUsersRequest();
            // GetUsers takes no parameters, but the message contract still needs an empty,
            // non-null Body to serialize.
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
            // Only the UserList from the response Body is returned; the response wrapper is
            // discarded.
            return retVal.Body.@return;
        }
        
        private System.IAsyncResult OnBeginGetUsers(object[] inValues, System.AsyncCallback callback, object asyncState) {
            // GetUsersAsync passes null for inValues, so the array is not read here; indexing it
            // would throw NullReferenceException.
            return this.BeginGetUsers(callback, asyncState);
        }
        
        private object[] OnEndGetUsers(System.IAsyncResult result) {
            UserList retVal = this.EndGetUsers(result);
            // A single-element result: Results[0] holds the UserList, or null if the service
            // returned none.
            return new object[] {
                    retVal};
        }
        
        private void OnGetUsersCompleted(object state) {
            if ((this.GetUsersCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                // Same pattern as GetUserCompleted: a handler is raised only when one is attached,
                // and Results, Error, Cancelled and UserState are passed through.
                this.GetUsersCompleted(this, new GetUsersCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetUsersAsync() {
            // Forwards with a null userState, so concurrent GetUsers calls cannot be told apart in
            // the handler.
            this.GetUsersAsync(null);
        }
        
        public void GetUsersAsync(object userState) {
            // Lazily creates and caches the begin, end and completion delegates, as GetUserAsync
            // does, so repeated calls allocate none.
            if ((this.onBeginGetUsersDelegate == null)) {
                this.onBeginGetUsersDelegate = new BeginOperationDelegate(this.OnBeginGetUsers);
            }
            if ((this.onEndGetUsersDelegate == null)) {
                this.onEndGetUsersDelegate = new EndOperationDelegate(this.OnEndGetUsers);
            }
            if ((this.onGetUsersCompletedDelegate == null)) {
                this.onGetUsersCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetUsersCompleted);
            }
            // No arguments are needed, so null stands in for the inValues array.
            base.InvokeAsync(this.onBeginGetUsersDelegate, null, this.onEndGetUsersDelegate, this.onGetUsersCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginCreateRequest(CreateRequestRequest request, System.AsyncCallback callback, object asyncState) {
            // Forwards the wrapped CreateRequestRequest to the channel unchanged.
            return base.Channel.BeginCreateRequest(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginCreateRequest(ServerRequest request, System.AsyncCallback callback, object asyncState) {
            CreateRequestRequest inValue = new CreateRequestRequest();
            inValue.Body = new CreateRequestRequestBody();
            // The caller's ServerRequest object is placed in the Body as it is and serialized when
            // the channel sends the message.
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
            // The int from the response Body is passed on unchanged; this wrapper gives it no
            // meaning.
            return retVal.Body.@return;
        }
        
        private System.IAsyncResult OnBeginCreateRequest(object[] inValues, System.AsyncCallback callback, object asyncState) {
            // Unlike the int operations, this is a reference cast, so a null element passes
            // through as a null request rather than throwing.
            ServerRequest request = ((ServerRequest)(inValues[0]));
            return this.BeginCreateRequest(request, callback, asyncState);
        }
        
        private object[] OnEndCreateRequest(System.IAsyncResult result) {
            // The int result is boxed into Results[0] for CreateRequestCompletedEventArgs.
            int retVal = this.EndCreateRequest(result);
            return new object[] {
                    retVal};
        }
        
        private void OnCreateRequestCompleted(object state) {
            if ((this.CreateRequestCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                // Raised only when a handler is attached; the args are built from the same Results
                // array that OnEndCreateRequest produced.
                this.CreateRequestCompleted(this, new CreateRequestCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void CreateRequestAsync(ServerRequest request) {
            this.CreateRequestAsync(request, null);
        }
        
        public void CreateRequestAsync(ServerRequest request, object userState) {
            // The three delegates are cached on first use, as in the other XxxAsync methods.
            if ((this.onBeginCreateRequestDelegate == null)) {
                this.onBeginCreateRequestDelegate = new BeginOperationDelegate(this.OnBeginCreateRequest);
            }
            if ((this.onEndCreateRequestDelegate == null)) {
                this.onEndCreateRequestDelegate = new EndOperationDelegate(this.OnEndCreateRequest);
            }
            if ((this.onCreateRequestCompletedDelegate == null)) {
                this.onCreateRequestCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnCreateRequestCompleted);
            }
            // The ServerRequest goes in as element 0, which OnBeginCreateRequest casts back to
            // ServerRequest.
            base.InvokeAsync(this.onBeginCreateRequestDelegate, new object[] {
                        request}, this.onEndCreateRequestDelegate, this.onCreateRequestCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginDeleteRequest(int requestId, int sessionId, System.AsyncCallback callback, object asyncState) {
            // DeleteRequest uses plain parameters rather than a message-contract wrapper. The
            // interface method therefore takes requestId and sessionId directly, and no private
            // begin overload is involved.
            return base.Channel.BeginDeleteRequest(requestId, sessionId, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void WelleLiaWebServiceSoap.EndDeleteRequest(System.IAsyncResult result) {
            // Even with no result, the end call is needed to finish the operation and to rethrow
            // any fault from the service.
            base.Channel.EndDeleteRequest(result);
        }
        
        private System.IAsyncResult OnBeginDeleteRequest(object[] inValues, System.AsyncCallback callback, object asyncState) {
            // Positions must match DeleteRequestAsync: DeleteRequestAsync(42, 7) builds {42, 7},
            // giving requestId 42 and sessionId 7. Swapping the indexes would still compile but
            // would send the wrong values.
            int requestId = ((int)(inValues[0]));
            int sessionId = ((int)(inValues[1]));
            return ((WelleLiaWebServiceSoap)(this)).BeginDeleteRequest(requestId, sessionId, callback, asyncState);
        }
        
        private object[] OnEndDeleteRequest(System.IAsyncResult result) {
            ((WelleLiaWebServiceSoap)(this)).EndDeleteRequest(result);
            // A void operation has no results, so null is returned and the completion handler
            // never reads Results.
            return null;
        }
        
        private void OnDeleteRequestCompleted(object state) {
            if ((this.DeleteRequestCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                // Uses the base AsyncCompletedEventArgs because there is no result to expose. Only
                // Error, Cancelled and UserState carry information.
                this.DeleteRequestCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void DeleteRequestAsync(int requestId, int sessionId) {
            // Forwards with a null userState to the overload below.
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
            // Both ints are boxed in parameter order, requestId first, for OnBeginDeleteRequest.
            base.InvokeAsync(this.onBeginDeleteRequestDelegate, new object[] {
                        requestId,
                        sessionId}, this.onEndDeleteRequestDelegate, this.onDeleteRequestCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetRequestStatus(int requestId, System.AsyncCallback callback, object asyncState) {
            // Plain-parameter operation: the int goes straight to the channel without a request
            // wrapper.
            return base.Channel.BeginGetRequestStatus(requestId, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        int WelleLiaWebServiceSoap.EndGetRequestStatus(System.IAsyncResult result) {
            // Returns the status as a bare int straight from the channel; no response wrapper is
            // involved.
            return base.Channel.EndGetRequestStatus(result);
        }
        
        private System.IAsyncResult OnBeginGetRequestStatus(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int requestId = ((int)(inValues[0]));
            // Unboxes index 0 as requestId and calls the interface method through the cast on
            // this.
            return ((WelleLiaWebServiceSoap)(this)).BeginGetRequestStatus(requestId, callback, asyncState);
        }
        
        private object[] OnEndGetRequestStatus(System.IAsyncResult result) {
            // The status int becomes Results[0] for GetRequestStatusCompletedEventArgs.
            int retVal = ((WelleLiaWebServiceSoap)(this)).EndGetRequestStatus(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetRequestStatusCompleted(object state) {
            if ((this.GetRequestStatusCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                // Raised only when a handler is attached, with Results, Error, Cancelled and
                // UserState passed through.
                this.GetRequestStatusCompleted(this, new GetRequestStatusCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetRequestStatusAsync(int requestId) {
            this.GetRequestStatusAsync(requestId, null);
        }
        
        public void GetRequestStatusAsync(int requestId, object userState) {
            // Caches the begin, end and completion delegates on first use.
            if ((this.onBeginGetRequestStatusDelegate == null)) {
                this.onBeginGetRequestStatusDelegate = new BeginOperationDelegate(this.OnBeginGetRequestStatus);
            }
            if ((this.onEndGetRequestStatusDelegate == null)) {
                this.onEndGetRequestStatusDelegate = new EndOperationDelegate(this.OnEndGetRequestStatus);
            }
            if ((this.onGetRequestStatusCompletedDelegate == null)) {
                this.onGetRequestStatusCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetRequestStatusCompleted);
            }
            // requestId is boxed as the only element of inValues.
            base.InvokeAsync(this.onBeginGetRequestStatusDelegate, new object[] {
                        requestId}, this.onEndGetRequestStatusDelegate, this.onGetRequestStatusCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginSetRequestStatus(int requestId, int status, System.AsyncCallback callback, object asyncState) {
            // status is an int code passed through unchanged; its values are not checked here.
            return base.Channel.BeginSetRequestStatus(requestId, status, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void WelleLiaWebServiceSoap.EndSetRequestStatus(System.IAsyncResult result) {
            // Completes the void call, rethrowing any service fault so that InvokeAsync can report
            // it in Error.
            base.Channel.EndSetRequestStatus(result);
        }
        
        private System.IAsyncResult OnBeginSetRequestStatus(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int requestId = ((int)(inValues[0]));
            // For SetRequestStatusAsync(42, 3), inValues is {42, 3}, so requestId is 42 and status
            // is 3.
            int status = ((int)(inValues[1]));
            return ((WelleLiaWebServiceSoap)(this)).BeginSetRequestStatus(requestId, status, callback, asyncState);
        }
        
        private object[] OnEndSetRequestStatus(System.IAsyncResult result) {
            ((WelleLiaWebServiceSoap)(this)).EndSetRequestStatus(result);
            // Nothing to return from a void operation, so Results stays null.
            return null;
        }
        
        private void OnSetRequestStatusCompleted(object state) {
            if ((this.SetRequestStatusCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                // Only Error, Cancelled and UserState are reported, since the operation has no
                // result.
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
            // The order requestId, status must match the indexes read in OnBeginSetRequestStatus.
            base.InvokeAsync(this.onBeginSetRequestStatusDelegate, new object[] {
                        requestId,
                        status}, this.onEndSetRequestStatusDelegate, this.onSetRequestStatusCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetRequests(int batchId, int taskId, int sessionId, System.AsyncCallback callback, object asyncState) {
            // Three plain ints go straight to the channel, in the order batchId, taskId,
            // sessionId.
            return base.Channel.BeginGetRequests(batchId, taskId, sessionId, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        requests WelleLiaWebServiceSoap.EndGetRequests(System.IAsyncResult result) {
            return base.Channel.EndGetRequests(result);
        }
        
        private System.IAsyncResult OnBeginGetRequests(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int batchId = ((int)(inValues[0]));
            int taskId = ((int)(inValues[1]));
            // sessionId is last here but first in GetAvailableQueues, so each OnBegin method must
            // follow the parameter order of its own public method.
            int sessionId = ((int)(inValues[2]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetRequests(batchId, taskId, sessionId, callback, asyncState);
        }
        
        private object[] OnEndGetRequests(System.IAsyncResult result) {
            requests retVal = ((WelleLiaWebServiceSoap)(this)).EndGetRequests(result);
            // The requests object from the channel becomes Results[0] without being inspected.
            return new object[] {
                    retVal};
        }
        
        private void OnGetRequestsCompleted(object state) {
            if ((this.GetRequestsCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                // Raised only when a handler is attached; the event args receive Results, Error,
                // Cancelled and UserState as they are.
                this.GetRequestsCompleted(this, new GetRequestsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetRequestsAsync(int batchId, int taskId, int sessionId) {
            this.GetRequestsAsync(batchId, taskId, sessionId, null);
        }
        
        public void GetRequestsAsync(int batchId, int taskId, int sessionId, object userState) {
            // Caches the three delegates on the first call, as the other operations do.
            if ((this.onBeginGetRequestsDelegate == null)) {
                this.onBeginGetRequestsDelegate = new BeginOperationDelegate(this.OnBeginGetRequests);
            }
            if ((this.onEndGetRequestsDelegate == null)) {
                this.onEndGetRequestsDelegate = new EndOperationDelegate(this.OnEndGetRequests);
            }
            if ((this.onGetRequestsCompletedDelegate == null)) {
                this.onGetRequestsCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetRequestsCompleted);
            }
            // Builds {batchId, taskId, sessionId}; for example GetRequestsAsync(5, 8, 7) gives
            // batchId 5, taskId 8 and sessionId 7 in OnBeginGetRequests.
            base.InvokeAsync(this.onBeginGetRequestsDelegate, new object[] {
                        batchId,
                        taskId,
                        sessionId}, this.onEndGetRequestsDelegate, this.onGetRequestsCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetAvailableQueues(int sessionId, int projectId, System.AsyncCallback callback, object asyncState) {
            // Forwards sessionId and projectId, in that order, straight to the channel.
            return base.Channel.BeginGetAvailableQueues(sessionId, projectId, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        queueInfo WelleLiaWebServiceSoap.EndGetAvailableQueues(System.IAsyncResult result) {
            return base.Channel.EndGetAvailableQueues(result);
        }
        
        private System.IAsyncResult OnBeginGetAvailableQueues(object[] inValues, System.AsyncCallback callback, object asyncState) {
            // Index 0 is sessionId and index 1 is projectId, the same order that
            // GetAvailableQueuesAsync uses to build the array.
            int sessionId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetAvailableQueues(sessionId, projectId, callback, asyncState);
        }
        
        private object[] OnEndGetAvailableQueues(System.IAsyncResult result) {
            // The queueInfo object is returned as Results[0].
            queueInfo retVal = ((WelleLiaWebServiceSoap)(this)).EndGetAvailableQueues(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetAvailableQueuesCompleted(object state) {
            if ((this.GetAvailableQueuesCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                // Raised only when a handler is attached, with Results, Error, Cancelled and
                // UserState passed through.
                this.GetAvailableQueuesCompleted(this, new GetAvailableQueuesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetAvailableQueuesAsync(int sessionId, int projectId) {
            this.GetAvailableQueuesAsync(sessionId, projectId, null);
        }
        
        public void GetAvailableQueuesAsync(int sessionId, int projectId, object userState) {
            // Caches the three delegates on first use.
            if ((this.onBeginGetAvailableQueuesDelegate == null)) {
                this.onBeginGetAvailableQueuesDelegate = new BeginOperationDelegate(this.OnBeginGetAvailableQueues);
            }
            if ((this.onEndGetAvailableQueuesDelegate == null)) {
                this.onEndGetAvailableQueuesDelegate = new EndOperationDelegate(this.OnEndGetAvailableQueues);
            }
            if ((this.onGetAvailableQueuesCompletedDelegate == null)) {
                this.onGetAvailableQueuesCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetAvailableQueuesCompleted);
            }
            // sessionId precedes projectId here, unlike GetBatchesExt, where projectId comes
            // first.
            base.InvokeAsync(this.onBeginGetAvailableQueuesDelegate, new object[] {
                        sessionId,
                        projectId}, this.onEndGetAvailableQueuesDelegate, this.onGetAvailableQueuesCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginAddNewBatchExt(AddNewBatchExtRequest request, System.AsyncCallback callback, object asyncState) {
            // Forwards the wrapped AddNewBatchExtRequest to the channel unchanged.
            return base.Channel.BeginAddNewBatchExt(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginAddNewBatchExt(int sessionId, int projectId, Batch batch, int ownerId, System.AsyncCallback callback, object asyncState) {
            AddNewBatchExtRequest inValue = new AddNewBatchExtRequest();
            // The Body is created first so that each of the four field assignments below has a
            // target; the values are copied as given, with no checks.
            inValue.Body = new AddNewBatchExtRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.projectId = projectId;
            inValue.Body.batch = batch;
            inValue.Body.ownerId = ownerId;
            return ((WelleLiaWebServiceSoap)(this)).BeginAddNewBatchExt(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        AddNewBatchExtResponse WelleLiaWebServiceSoap.EndAddNewBatchExt(System.IAsyncResult result) {
            // Returns the whole response message, which the private overload below unwraps.
            return base.Channel.EndAddNewBatchExt(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private int EndAddNewBatchExt(System.IAsyncResult result) {
            AddNewBatchExtResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndAddNewBatchExt(result);
            // The int in the response Body is returned unchanged.
            return retVal.Body.@return;
        }
        
        private System.IAsyncResult OnBeginAddNewBatchExt(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            // Index 2 is a reference cast, so it may hold a Batch or null, while indexes 0, 1 and
            // 3 must hold boxed ints. This matches the array built in AddNewBatchExtAsync.
            Batch batch = ((Batch)(inValues[2]));
            int ownerId = ((int)(inValues[3]));
            return this.BeginAddNewBatchExt(sessionId, projectId, batch, ownerId, callback, asyncState);
        }
        
        private object[] OnEndAddNewBatchExt(System.IAsyncResult result) {
            // The int result is boxed into Results[0] for AddNewBatchExtCompletedEventArgs.
            int retVal = this.EndAddNewBatchExt(result);
            return new object[] {
                    retVal};
        }
        
        private void OnAddNewBatchExtCompleted(object state) {
            if ((this.AddNewBatchExtCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                // Raised only when a handler is attached; otherwise the result and any error are
                // discarded.
                this.AddNewBatchExtCompleted(this, new AddNewBatchExtCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void AddNewBatchExtAsync(int sessionId, int projectId, Batch batch, int ownerId) {
            this.AddNewBatchExtAsync(sessionId, projectId, batch, ownerId, null);
        }
        
        public void AddNewBatchExtAsync(int sessionId, int projectId, Batch batch, int ownerId, object userState) {
            // Caches the three delegates on first use.
            if ((this.onBeginAddNewBatchExtDelegate == null)) {
                this.onBeginAddNewBatchExtDelegate = new BeginOperationDelegate(this.OnBeginAddNewBatchExt);
            }
            if ((this.onEndAddNewBatchExtDelegate == null)) {
                this.onEndAddNewBatchExtDelegate = new EndOperationDelegate(this.OnEndAddNewBatchExt);
            }
            if ((this.onAddNewBatchExtCompletedDelegate == null)) {
                this.onAddNewBatchExtCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnAddNewBatchExtCompleted);
            }
            // Four arguments in parameter order, mixing boxed ints with the Batch reference.
            base.InvokeAsync(this.onBeginAddNewBatchExtDelegate, new object[] {
                        sessionId,
                        projectId,
                        batch,
                        ownerId}, this.onEndAddNewBatchExtDelegate, this.onAddNewBatchExtCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetBatchesExt(int projectId, int sessionId, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState) {
            // Plain-parameter operation: projectId, sessionId and the bool flag go straight to the
            // channel.
            return base.Channel.BeginGetBatchesExt(projectId, sessionId, onlyPrivateBatches, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        batches WelleLiaWebServiceSoap.EndGetBatchesExt(System.IAsyncResult result) {
            return base.Channel.EndGetBatchesExt(result);
        }
        
        private System.IAsyncResult OnBeginGetBatchesExt(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int projectId = ((int)(inValues[0]));
            int sessionId = ((int)(inValues[1]));
            // The bool is unboxed the same way as the ints; a boxed value of any other type would
            // throw InvalidCastException.
            bool onlyPrivateBatches = ((bool)(inValues[2]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetBatchesExt(projectId, sessionId, onlyPrivateBatches, callback, asyncState);
        }
        
        private object[] OnEndGetBatchesExt(System.IAsyncResult result) {
            // The batches object becomes Results[0] without being inspected.
            batches retVal = ((WelleLiaWebServiceSoap)(this)).EndGetBatchesExt(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetBatchesExtCompleted(object state) {
            if ((this.GetBatchesExtCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                // Raised only when a handler is attached, with Results, Error, Cancelled and
                // UserState passed through.
                this.GetBatchesExtCompleted(this, new GetBatchesExtCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetBatchesExtAsync(int projectId, int sessionId, bool onlyPrivateBatches) {
            // Forwards with a null userState to the overload that also takes userState, keeping
            // the order projectId, sessionId, onlyPrivateBatches.
            this.GetBatchesExtAsync(projectId, sessionId, onlyPrivateBatches, null);
        }
    }
}
