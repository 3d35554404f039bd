/*
 * Provides event-based asynchronous wrappers for GetUserRoles, SetTaskPriority,
 * SetDocumentPriority and the client's own open and close, plus the channel class that turns
 * contract Begin/End calls into named remote invocations. Each XxxAsync method caches three
 * delegates and passes them to ClientBase.InvokeAsync, which calls the OnBegin delegate to unpack
 * an object array and start the call, then the OnEnd delegate to finish it and pack any result. It
 * then posts the OnCompleted callback, which raises the matching Completed event. The explicit
 * Begin/End interface members forward to base.Channel, and CreateChannel makes that channel an
 * instance of the nested class. That class fills an argument array in contract order and calls
 * ChannelBase.BeginInvoke and EndInvoke with the operation name; every Begin must be paired with
 * an End on the same IAsyncResult.
 */
namespace Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi {
    public partial class WelleLiaWebServiceSoapClient : System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {

        /// <summary>
        /// Finishes GetUserRoles and wraps the single roles value in a one-element array, which
        /// InvokeAsync hands on as e.Results. If the End call throws, InvokeAsync catches the
        /// exception and delivers it as e.Error instead of results.
        /// </summary>
        private object[] OnEndGetUserRoles(System.IAsyncResult result) {
            roles retVal = ((WelleLiaWebServiceSoap)(this)).EndGetUserRoles(result);
            return new object[] {
                    retVal};
        }

        /// <summary>
        /// InvokeAsync calls this with an InvokeAsyncCompletedEventArgs as state, on the
        /// synchronization context captured when the call started. If nobody subscribed to
        /// GetUserRolesCompleted, nothing is raised, and any error from the call goes unseen.
        /// </summary>
        private void OnGetUserRolesCompleted(object state) {
            if ((this.GetUserRolesCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                // Re-wraps the untyped results, error, cancel flag and user state into the typed
                // event args so handlers read the roles value from the array built in
                // OnEndGetUserRoles.
                this.GetUserRolesCompleted(this, new GetUserRolesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <remarks/>
        public void GetUserRolesAsync(int projectId) {
            // Passes a null user state, so handlers of this overload always see e.UserState as
            // null and cannot tell overlapping calls apart by it.
            this.GetUserRolesAsync(projectId, null);
        }

        /// <remarks/>
        public void GetUserRolesAsync(int projectId, object userState) {
            // Each of the three delegates is created on the first call and stored in a field, so
            // later calls reuse the same instances instead of allocating new ones.
            if ((this.onBeginGetUserRolesDelegate == null)) {
                this.onBeginGetUserRolesDelegate = new BeginOperationDelegate(this.OnBeginGetUserRoles);
            }
            if ((this.onEndGetUserRolesDelegate == null)) {
                this.onEndGetUserRolesDelegate = new EndOperationDelegate(this.OnEndGetUserRoles);
            }
            if ((this.onGetUserRolesCompletedDelegate == null)) {
                this.onGetUserRolesCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetUserRolesCompleted);
            }
            // projectId travels boxed as element 0 of the input array; the begin delegate must
            // unpack it at that same index, and userState comes back unchanged in the completed
            // event.
            base.InvokeAsync(this.onBeginGetUserRolesDelegate, new object[] {
                        projectId}, this.onEndGetUserRolesDelegate, this.onGetUserRolesCompletedDelegate, userState);
        }

        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginSetTaskPriority(int sessionId, int taskId, int priority, System.AsyncCallback callback, object asyncState) {
            // Forwards all arguments unchanged to the channel made by CreateChannel; callback and
            // asyncState pass straight through to ChannelBase.BeginInvoke.
            return base.Channel.BeginSetTaskPriority(sessionId, taskId, priority, callback, asyncState);
        }

        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void WelleLiaWebServiceSoap.EndSetTaskPriority(System.IAsyncResult result) {
            // The result must be the IAsyncResult returned by BeginSetTaskPriority; the channel's
            // End rethrows any failure of the remote call here.
            base.Channel.EndSetTaskPriority(result);
        }

        /// <summary>
        /// Unpacks the array in the order SetTaskPriorityAsync packed it: index 0 sessionId, 1
        /// taskId, 2 priority. For example {7, 42, 3} gives session 7, task 42, priority 3. Since
        /// all three are int, swapping the order in only one place would compile and silently mix
        /// up the values.
        /// </summary>
        private System.IAsyncResult OnBeginSetTaskPriority(object[] inValues, System.AsyncCallback callback, object asyncState) {
            // Unboxing to int requires the element to be a boxed int; any other boxed type throws
            // InvalidCastException.
            int sessionId = ((int)(inValues[0]));
            int taskId = ((int)(inValues[1]));
            int priority = ((int)(inValues[2]));
            // The cast is needed because BeginSetTaskPriority is an explicit interface
            // implementation, reachable only through the interface type.
            return ((WelleLiaWebServiceSoap)(this)).BeginSetTaskPriority(sessionId, taskId, priority, callback, asyncState);
        }

        /// <summary>
        /// SetTaskPriority returns nothing, so there are no results to pack; calling End still
        /// completes the call and lets InvokeAsync catch a failure.
        /// </summary>
        private object[] OnEndSetTaskPriority(System.IAsyncResult result) {
            ((WelleLiaWebServiceSoap)(this)).EndSetTaskPriority(result);
            // Null is enough because OnSetTaskPriorityCompleted builds plain
            // AsyncCompletedEventArgs and never reads results.
            return null;
        }

        /// <summary>
        /// Raises SetTaskPriorityCompleted on the captured context; with no subscriber the outcome,
        /// including any error, is dropped.
        /// </summary>
        private void OnSetTaskPriorityCompleted(object state) {
            if ((this.SetTaskPriorityCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                // Only error, cancellation and user state are passed on, matching the operation's
                // lack of a return value.
                this.SetTaskPriorityCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <remarks/>
        public void SetTaskPriorityAsync(int sessionId, int taskId, int priority) {
            // Convenience overload that passes a null user state.
            this.SetTaskPriorityAsync(sessionId, taskId, priority, null);
        }

        /// <remarks/>
        public void SetTaskPriorityAsync(int sessionId, int taskId, int priority, object userState) {
            // Lazily creates the begin, end and completed delegates once and keeps them in fields
            // for reuse by later calls.
            if ((this.onBeginSetTaskPriorityDelegate == null)) {
                this.onBeginSetTaskPriorityDelegate = new BeginOperationDelegate(this.OnBeginSetTaskPriority);
            }
            if ((this.onEndSetTaskPriorityDelegate == null)) {
                this.onEndSetTaskPriorityDelegate = new EndOperationDelegate(this.OnEndSetTaskPriority);
            }
            if ((this.onSetTaskPriorityCompletedDelegate == null)) {
                this.onSetTaskPriorityCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnSetTaskPriorityCompleted);
            }
            // The three ints are boxed in the order sessionId, taskId, priority, which
            // OnBeginSetTaskPriority relies on when unpacking by index.
            base.InvokeAsync(this.onBeginSetTaskPriorityDelegate, new object[] {
                        sessionId,
                        taskId,
                        priority}, this.onEndSetTaskPriorityDelegate, this.onSetTaskPriorityCompletedDelegate, userState);
        }

        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginSetDocumentPriority(int sessionId, int documentId, int priority, System.AsyncCallback callback, object asyncState) {
            // Same forwarding as BeginSetTaskPriority, with documentId in the second position
            // instead of taskId.
            return base.Channel.BeginSetDocumentPriority(sessionId, documentId, priority, callback, asyncState);
        }

        /// <remarks/>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void WelleLiaWebServiceSoap.EndSetDocumentPriority(System.IAsyncResult result) {
            // Completes the call started by BeginSetDocumentPriority; a remote fault surfaces as
            // an exception thrown here.
            base.Channel.EndSetDocumentPriority(result);
        }

        /// <summary>
        /// Index 0 is sessionId, 1 documentId, 2 priority, mirroring the array built in
        /// SetDocumentPriorityAsync.
        /// </summary>
        private System.IAsyncResult OnBeginSetDocumentPriority(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int documentId = ((int)(inValues[1]));
            int priority = ((int)(inValues[2]));
            // The interface cast reaches the explicitly implemented BeginSetDocumentPriority shown
            // above.
            return ((WelleLiaWebServiceSoap)(this)).BeginSetDocumentPriority(sessionId, documentId, priority, callback, asyncState);
        }

        /// <summary>
        /// Void operation: End is called only to finish the call and surface errors, and null is
        /// returned as there is nothing to hand on.
        /// </summary>
        private object[] OnEndSetDocumentPriority(System.IAsyncResult result) {
            ((WelleLiaWebServiceSoap)(this)).EndSetDocumentPriority(result);
            return null;
        }

        /// <summary>
        /// Completion callback run by InvokeAsync; raises SetDocumentPriorityCompleted only when a
        /// handler is attached.
        /// </summary>
        private void OnSetDocumentPriorityCompleted(object state) {
            if ((this.SetDocumentPriorityCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                // No result slot is used, so the plain AsyncCompletedEventArgs carries only error,
                // cancel flag and user state.
                this.SetDocumentPriorityCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <remarks/>
        public void SetDocumentPriorityAsync(int sessionId, int documentId, int priority) {
            // Delegates to the full overload with a null user state.
            this.SetDocumentPriorityAsync(sessionId, documentId, priority, null);
        }

        /// <remarks/>
        public void SetDocumentPriorityAsync(int sessionId, int documentId, int priority, object userState) {
            // The delegates are created on first use and cached in fields for every later call.
            if ((this.onBeginSetDocumentPriorityDelegate == null)) {
                this.onBeginSetDocumentPriorityDelegate = new BeginOperationDelegate(this.OnBeginSetDocumentPriority);
            }
            if ((this.onEndSetDocumentPriorityDelegate == null)) {
                this.onEndSetDocumentPriorityDelegate = new EndOperationDelegate(this.OnEndSetDocumentPriority);
            }
            if ((this.onSetDocumentPriorityCompletedDelegate == null)) {
                this.onSetDocumentPriorityCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnSetDocumentPriorityCompleted);
            }
            // Packs sessionId, documentId and priority in that order; OnBeginSetDocumentPriority
            // reads them back by the same indexes.
            base.InvokeAsync(this.onBeginSetDocumentPriorityDelegate, new object[] {
                        sessionId,
                        documentId,
                        priority}, this.onEndSetDocumentPriorityDelegate, this.onSetDocumentPriorityCompletedDelegate, userState);
        }

        /// <summary>
        /// Opens the client's own communication object rather than calling a service operation;
        /// inValues is ignored because OpenAsync passes null.
        /// </summary>
        private System.IAsyncResult OnBeginOpen(object[] inValues, System.AsyncCallback callback, object asyncState) {
            // The cast selects the asynchronous BeginOpen of ICommunicationObject, which this
            // client implements through ClientBase.
            return ((System.ServiceModel.ICommunicationObject)(this)).BeginOpen(callback, asyncState);
        }

        /// <summary>
        /// Finishes the open; returns null because opening yields no value, and InvokeAsync reports
        /// any failure as e.Error.
        /// </summary>
        private object[] OnEndOpen(System.IAsyncResult result) {
            ((System.ServiceModel.ICommunicationObject)(this)).EndOpen(result);
            return null;
        }

        /// <summary>
        /// Raises OpenCompleted with the outcome of the open; with no subscriber a failed open is
        /// not reported anywhere.
        /// </summary>
        private void OnOpenCompleted(object state) {
            if ((this.OpenCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.OpenCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <remarks/>
        public void OpenAsync() {
            // Starts the open with a null user state.
            this.OpenAsync(null);
        }

        /// <remarks/>
        public void OpenAsync(object userState) {
            // Same lazy caching of the three delegates as the service-operation wrappers.
            if ((this.onBeginOpenDelegate == null)) {
                this.onBeginOpenDelegate = new BeginOperationDelegate(this.OnBeginOpen);
            }
            if ((this.onEndOpenDelegate == null)) {
                this.onEndOpenDelegate = new EndOperationDelegate(this.OnEndOpen);
            }
            if ((this.onOpenCompletedDelegate == null)) {
                this.onOpenCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnOpenCompleted);
            }
            // Null is passed as the input array because opening takes no arguments.
            base.InvokeAsync(this.onBeginOpenDelegate, null, this.onEndOpenDelegate, this.onOpenCompletedDelegate, userState);
        }

        /// <summary>
        /// Closes the client's communication object asynchronously; inValues is unused because
        /// CloseAsync passes null.
        /// </summary>
        private System.IAsyncResult OnBeginClose(object[] inValues, System.AsyncCallback callback, object asyncState) {
            return ((System.ServiceModel.ICommunicationObject)(this)).BeginClose(callback, asyncState);
        }

        /// <summary>
        /// Completes the close started in OnBeginClose and returns null, as closing yields no
        /// value.
        /// </summary>
        private object[] OnEndClose(System.IAsyncResult result) {
            ((System.ServiceModel.ICommunicationObject)(this)).EndClose(result);
            return null;
        }

        /// <summary>
        /// Reports the close outcome through CloseCompleted, if a handler is attached.
        /// </summary>
        private void OnCloseCompleted(object state) {
            if ((this.CloseCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.CloseCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <remarks/>
        public void CloseAsync() {
            // Starts the close with a null user state.
            this.CloseAsync(null);
        }

        /// <remarks/>
        public void CloseAsync(object userState) {
            // Builds the close delegates on the first call and reuses them afterwards.
            if ((this.onBeginCloseDelegate == null)) {
                this.onBeginCloseDelegate = new BeginOperationDelegate(this.OnBeginClose);
            }
            if ((this.onEndCloseDelegate == null)) {
                this.onEndCloseDelegate = new EndOperationDelegate(this.OnEndClose);
            }
            if ((this.onCloseCompletedDelegate == null)) {
                this.onCloseCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnCloseCompleted);
            }
            // No input values are needed for closing, so the array argument is null.
            base.InvokeAsync(this.onBeginCloseDelegate, null, this.onEndCloseDelegate, this.onCloseCompletedDelegate, userState);
        }

        /// <summary>
        /// ClientBase calls this to create the object behind base.Channel, so every Channel call
        /// above goes through the nested channel's BeginInvoke/EndInvoke methods.
        /// </summary>
        protected override WelleLiaWebServiceSoap CreateChannel() {
            return new WelleLiaWebServiceSoapClientChannel(this);
        }

        private partial class WelleLiaWebServiceSoapClientChannel : ChannelBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {

            /// <summary>
            /// The owning client is handed to ChannelBase, which sends each named invocation
            /// through it.
            /// </summary>
            public WelleLiaWebServiceSoapClientChannel(System.ServiceModel.ClientBase<WelleLiaWebServiceSoap> client) : 
                    base(client) {
            }

            /// <summary>
            /// OpenSession takes no arguments, so an empty array is sent. The string must match the
            /// contract's operation name exactly, or the call cannot be mapped.
            /// </summary>
            public System.IAsyncResult BeginOpenSession(System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[0];
                System.IAsyncResult _result = base.BeginInvoke("OpenSession", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// The array given to EndInvoke holds out parameters; it is empty because the operation
            /// has none. The reply object is unboxed to int, which requires a boxed int.
            /// </summary>
            public int EndOpenSession(System.IAsyncResult result) {
                object[] _args = new object[0];
                int _result = ((int)(base.EndInvoke("OpenSession", _args, result)));
                return _result;
            }

            /// <summary>
            /// Arguments go into the array in contract parameter order: index 0 roleType, 1
            /// stationType.
            /// </summary>
            public System.IAsyncResult BeginOpenSessionEx(int roleType, int stationType, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = roleType;
                _args[1] = stationType;
                System.IAsyncResult _result = base.BeginInvoke("OpenSessionEx", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// Unboxes the session number returned for OpenSessionEx; the operation name must match
            /// the one used in BeginOpenSessionEx.
            /// </summary>
            public int EndOpenSessionEx(System.IAsyncResult result) {
                object[] _args = new object[0];
                int _result = ((int)(base.EndInvoke("OpenSessionEx", _args, result)));
                return _result;
            }

            /// <summary>
            /// Parameterless call; an empty argument array is required rather than null.
            /// </summary>
            public System.IAsyncResult BeginGetProjects(System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[0];
                System.IAsyncResult _result = base.BeginInvoke("GetProjects", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// Casts the reply to projects; a reply of another type would throw
            /// InvalidCastException here.
            /// </summary>
            public projects EndGetProjects(System.IAsyncResult result) {
                object[] _args = new object[0];
                projects _result = ((projects)(base.EndInvoke("GetProjects", _args, result)));
                return _result;
            }

            /// <summary>
            /// userId goes at index 0 and roleType at index 1, matching the contract's parameter
            /// order.
            /// </summary>
            public System.IAsyncResult BeginGetProjectsForUser(int userId, int roleType, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = userId;
                _args[1] = roleType;
                System.IAsyncResult _result = base.BeginInvoke("GetProjectsForUser", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// Finishes GetProjectsForUser with an empty out-parameter array and casts the reply to
            /// projects.
            /// </summary>
            public projects EndGetProjectsForUser(System.IAsyncResult result) {
                object[] _args = new object[0];
                projects _result = ((projects)(base.EndInvoke("GetProjectsForUser", _args, result)));
                return _result;
            }

            /// <summary>
            /// Request-wrapped operations send the whole request object as the single argument
            /// instead of separate values.
            /// </summary>
            public System.IAsyncResult BeginGetProcessingStages(GetProcessingStagesRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetProcessingStages", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// The reply arrives as one GetProcessingStagesResponse object rather than as separate
            /// values.
            /// </summary>
            public GetProcessingStagesResponse EndGetProcessingStages(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetProcessingStagesResponse _result = ((GetProcessingStagesResponse)(base.EndInvoke("GetProcessingStages", _args, result)));
                return _result;
            }

            /// <summary>
            /// Same single-request-object shape as GetProcessingStages, under a different operation
            /// name.
            /// </summary>
            public System.IAsyncResult BeginGetProcessingStagesExt(GetProcessingStagesExtRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetProcessingStagesExt", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// Casts the reply to the extended response type for this operation.
            /// </summary>
            public GetProcessingStagesExtResponse EndGetProcessingStagesExt(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetProcessingStagesExtResponse _result = ((GetProcessingStagesExtResponse)(base.EndInvoke("GetProcessingStagesExt", _args, result)));
                return _result;
            }

            /// <summary>
            /// projectId is the only argument, at index 0.
            /// </summary>
            public System.IAsyncResult BeginGetTemplates(int projectId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = projectId;
                System.IAsyncResult _result = base.BeginInvoke("GetTemplates", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// Returns the templates reply for the project passed to BeginGetTemplates.
            /// </summary>
            public templates EndGetTemplates(System.IAsyncResult result) {
                object[] _args = new object[0];
                templates _result = ((templates)(base.EndInvoke("GetTemplates", _args, result)));
                return _result;
            }

            /// <summary>
            /// Two arguments in order: projectId at index 0, batchTypeId at index 1.
            /// </summary>
            public System.IAsyncResult BeginGetBatchTypeTemplates(int projectId, int batchTypeId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = projectId;
                _args[1] = batchTypeId;
                System.IAsyncResult _result = base.BeginInvoke("GetBatchTypeTemplates", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// The reply is cast to templateIds.
            /// </summary>
            public templateIds EndGetBatchTypeTemplates(System.IAsyncResult result) {
                object[] _args = new object[0];
                templateIds _result = ((templateIds)(base.EndInvoke("GetBatchTypeTemplates", _args, result)));
                return _result;
            }

            /// <summary>
            /// sessionId is the single argument sent to CloseSession.
            /// </summary>
            public System.IAsyncResult BeginCloseSession(int sessionId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = sessionId;
                System.IAsyncResult _result = base.BeginInvoke("CloseSession", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// Nothing is returned, but End must still be called to complete the call; EndInvoke
            /// rethrows any failure of the remote call.
            /// </summary>
            public void EndCloseSession(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("CloseSession", _args, result);
            }

            /// <summary>
            /// Sends the OpenProjectRequest object as the only argument.
            /// </summary>
            public System.IAsyncResult BeginOpenProject(OpenProjectRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("OpenProject", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// Casts the reply to OpenProjectResponse.
            /// </summary>
            public OpenProjectResponse EndOpenProject(System.IAsyncResult result) {
                object[] _args = new object[0];
                OpenProjectResponse _result = ((OpenProjectResponse)(base.EndInvoke("OpenProject", _args, result)));
                return _result;
            }

            /// <summary>
            /// sessionId goes first, then projectId.
            /// </summary>
            public System.IAsyncResult BeginCloseProject(int sessionId, int projectId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = sessionId;
                _args[1] = projectId;
                System.IAsyncResult _result = base.BeginInvoke("CloseProject", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// Void completion; its only effect is to finish the call and surface any error.
            /// </summary>
            public void EndCloseProject(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("CloseProject", _args, result);
            }

            /// <summary>
            /// Single projectId argument.
            /// </summary>
            public System.IAsyncResult BeginGetBatchTypes(int projectId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = projectId;
                System.IAsyncResult _result = base.BeginInvoke("GetBatchTypes", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// The reply is cast to batchTypes.
            /// </summary>
            public batchTypes EndGetBatchTypes(System.IAsyncResult result) {
                object[] _args = new object[0];
                batchTypes _result = ((batchTypes)(base.EndInvoke("GetBatchTypes", _args, result)));
                return _result;
            }

            /// <summary>
            /// Three arguments in contract order: userId, roleType, projectId; since all are int, a
            /// swapped order would still compile.
            /// </summary>
            public System.IAsyncResult BeginGetAllowedBatchTypes(int userId, int roleType, int projectId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[3];
                _args[0] = userId;
                _args[1] = roleType;
                _args[2] = projectId;
                System.IAsyncResult _result = base.BeginInvoke("GetAllowedBatchTypes", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// The reply is cast to batchTypeIds.
            /// </summary>
            public batchTypeIds EndGetAllowedBatchTypes(System.IAsyncResult result) {
                object[] _args = new object[0];
                batchTypeIds _result = ((batchTypeIds)(base.EndInvoke("GetAllowedBatchTypes", _args, result)));
                return _result;
            }

            /// <summary>
            /// The whole AddNewBatchRequest is sent as one argument.
            /// </summary>
            public System.IAsyncResult BeginAddNewBatch(AddNewBatchRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("AddNewBatch", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// Casts the reply to AddNewBatchResponse.
            /// </summary>
            public AddNewBatchResponse EndAddNewBatch(System.IAsyncResult result) {
                object[] _args = new object[0];
                AddNewBatchResponse _result = ((AddNewBatchResponse)(base.EndInvoke("AddNewBatch", _args, result)));
                return _result;
            }

            /// <summary>
            /// sessionId at index 0, batchId at index 1.
            /// </summary>
            public System.IAsyncResult BeginDeleteBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = sessionId;
                _args[1] = batchId;
                System.IAsyncResult _result = base.BeginInvoke("DeleteBatch", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// The reply is unboxed to bool, so it must be a boxed bool.
            /// </summary>
            public bool EndDeleteBatch(System.IAsyncResult result) {
                object[] _args = new object[0];
                bool _result = ((bool)(base.EndInvoke("DeleteBatch", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the AddNewImageRequest as the sole argument.
            /// </summary>
            public System.IAsyncResult BeginAddNewImage(AddNewImageRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("AddNewImage", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// Casts the reply to AddNewImageResponse.
            /// </summary>
            public AddNewImageResponse EndAddNewImage(System.IAsyncResult result) {
                object[] _args = new object[0];
                AddNewImageResponse _result = ((AddNewImageResponse)(base.EndInvoke("AddNewImage", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the AddNewDocumentRequest as the sole argument.
            /// </summary>
            public System.IAsyncResult BeginAddNewDocument(AddNewDocumentRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("AddNewDocument", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// Casts the reply to AddNewDocumentResponse.
            /// </summary>
            public AddNewDocumentResponse EndAddNewDocument(System.IAsyncResult result) {
                object[] _args = new object[0];
                AddNewDocumentResponse _result = ((AddNewDocumentResponse)(base.EndInvoke("AddNewDocument", _args, result)));
                return _result;
            }

            /// <summary>
            /// Only sessionId and batchId are sent for an empty document, in that order.
            /// </summary>
            public System.IAsyncResult BeginAddNewEmptyDocument(int sessionId, int batchId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = sessionId;
                _args[1] = batchId;
                System.IAsyncResult _result = base.BeginInvoke("AddNewEmptyDocument", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// The reply is unboxed to int.
            /// </summary>
            public int EndAddNewEmptyDocument(System.IAsyncResult result) {
                object[] _args = new object[0];
                int _result = ((int)(base.EndInvoke("AddNewEmptyDocument", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the AddNewPageRequest as the sole argument.
            /// </summary>
            public System.IAsyncResult BeginAddNewPage(AddNewPageRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("AddNewPage", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// Casts the reply to AddNewPageResponse.
            /// </summary>
            public AddNewPageResponse EndAddNewPage(System.IAsyncResult result) {
                object[] _args = new object[0];
                AddNewPageResponse _result = ((AddNewPageResponse)(base.EndInvoke("AddNewPage", _args, result)));
                return _result;
            }

            /// <summary>
            /// sessionId and batchId are sent in that order.
            /// </summary>
            public System.IAsyncResult BeginProcessBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = sessionId;
                _args[1] = batchId;
                System.IAsyncResult _result = base.BeginInvoke("ProcessBatch", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// Void completion; End finishes the call and rethrows any failure.
            /// </summary>
            public void EndProcessBatch(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("ProcessBatch", _args, result);
            }

            /// <summary>
            /// batchId is the single argument.
            /// </summary>
            public System.IAsyncResult BeginGetBatchPercentCompleted(int batchId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = batchId;
                System.IAsyncResult _result = base.BeginInvoke("GetBatchPercentCompleted", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// The reply is unboxed to int.
            /// </summary>
            public int EndGetBatchPercentCompleted(System.IAsyncResult result) {
                object[] _args = new object[0];
                int _result = ((int)(base.EndInvoke("GetBatchPercentCompleted", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends batchId under the operation name GetDocuments.
            /// </summary>
            public System.IAsyncResult BeginGetDocuments(int batchId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = batchId;
                System.IAsyncResult _result = base.BeginInvoke("GetDocuments", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// Casts the reply to documents.
            /// </summary>
            public documents EndGetDocuments(System.IAsyncResult result) {
                object[] _args = new object[0];
                documents _result = ((documents)(base.EndInvoke("GetDocuments", _args, result)));
                return _result;
            }

            /// <summary>
            /// Same argument shape as BeginGetDocuments but names the separate GetDocuments2
            /// operation, so the two calls are not interchangeable.
            /// </summary>
            public System.IAsyncResult BeginGetDocuments2(int batchId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = batchId;
                System.IAsyncResult _result = base.BeginInvoke("GetDocuments2", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// The reply is cast to the same documents type as GetDocuments.
            /// </summary>
            public documents EndGetDocuments2(System.IAsyncResult result) {
                object[] _args = new object[0];
                documents _result = ((documents)(base.EndInvoke("GetDocuments2", _args, result)));
                return _result;
            }

            /// <summary>
            /// documentId is the single argument.
            /// </summary>
            public System.IAsyncResult BeginGetDocumentResultsList(int documentId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = documentId;
                System.IAsyncResult _result = base.BeginInvoke("GetDocumentResultsList", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// The reply is cast to fileNames.
            /// </summary>
            public fileNames EndGetDocumentResultsList(System.IAsyncResult result) {
                object[] _args = new object[0];
                fileNames _result = ((fileNames)(base.EndInvoke("GetDocumentResultsList", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the LoadDocumentResultRequest object as one argument.
            /// </summary>
            public System.IAsyncResult BeginLoadDocumentResult(LoadDocumentResultRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("LoadDocumentResult", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// Casts the reply to LoadDocumentResultResponse.
            /// </summary>
            public LoadDocumentResultResponse EndLoadDocumentResult(System.IAsyncResult result) {
                object[] _args = new object[0];
                LoadDocumentResultResponse _result = ((LoadDocumentResultResponse)(base.EndInvoke("LoadDocumentResult", _args, result)));
                return _result;
            }

            /// <summary>
            /// sessionId is the only argument.
            /// </summary>
            public System.IAsyncResult BeginIsSessionExists(int sessionId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = sessionId;
                System.IAsyncResult _result = base.BeginInvoke("IsSessionExists", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// The reply is unboxed to bool.
            /// </summary>
            public bool EndIsSessionExists(System.IAsyncResult result) {
                object[] _args = new object[0];
                bool _result = ((bool)(base.EndInvoke("IsSessionExists", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the GetBatchTypeRequest object as one argument.
            /// </summary>
            public System.IAsyncResult BeginGetBatchType(GetBatchTypeRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetBatchType", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// Casts the reply to GetBatchTypeResponse.
            /// </summary>
            public GetBatchTypeResponse EndGetBatchType(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetBatchTypeResponse _result = ((GetBatchTypeResponse)(base.EndInvoke("GetBatchType", _args, result)));
                return _result;
            }

            /// <summary>
            /// projectId is the only argument.
            /// </summary>
            public System.IAsyncResult BeginGetBatches(int projectId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = projectId;
                System.IAsyncResult _result = base.BeginInvoke("GetBatches", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// The reply is cast to batches.
            /// </summary>
            public batches EndGetBatches(System.IAsyncResult result) {
                object[] _args = new object[0];
                batches _result = ((batches)(base.EndInvoke("GetBatches", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the GetBatchRequest object as one argument.
            /// </summary>
            public System.IAsyncResult BeginGetBatch(GetBatchRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetBatch", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// Casts the reply to GetBatchResponse.
            /// </summary>
            public GetBatchResponse EndGetBatch(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetBatchResponse _result = ((GetBatchResponse)(base.EndInvoke("GetBatch", _args, result)));
                return _result;
            }

            /// <summary>
            /// Three arguments in order projectId, userId, onlyPrivateBatches; the bool is boxed
            /// like the ints.
            /// </summary>
            public System.IAsyncResult BeginGetDetailedBatches(int projectId, int userId, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[3];
                _args[0] = projectId;
                _args[1] = userId;
                _args[2] = onlyPrivateBatches;
                System.IAsyncResult _result = base.BeginInvoke("GetDetailedBatches", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// The reply is cast to detailedBatches.
            /// </summary>
            public detailedBatches EndGetDetailedBatches(System.IAsyncResult result) {
                object[] _args = new object[0];
                detailedBatches _result = ((detailedBatches)(base.EndInvoke("GetDetailedBatches", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the GetDetailedBatchRequest object as one argument.
            /// </summary>
            public System.IAsyncResult BeginGetDetailedBatch(GetDetailedBatchRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetDetailedBatch", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// Casts the reply to GetDetailedBatchResponse.
            /// </summary>
            public GetDetailedBatchResponse EndGetDetailedBatch(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetDetailedBatchResponse _result = ((GetDetailedBatchResponse)(base.EndInvoke("GetDetailedBatch", _args, result)));
                return _result;
            }

            /// <summary>
            /// Same three arguments as GetDetailedBatches but sent to the separate
            /// GetDetailedBatches2 operation.
            /// </summary>
            public System.IAsyncResult BeginGetDetailedBatches2(int projectId, int userId, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[3];
                _args[0] = projectId;
                _args[1] = userId;
                _args[2] = onlyPrivateBatches;
                System.IAsyncResult _result = base.BeginInvoke("GetDetailedBatches2", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// The reply is cast to the same detailedBatches type.
            /// </summary>
            public detailedBatches EndGetDetailedBatches2(System.IAsyncResult result) {
                object[] _args = new object[0];
                detailedBatches _result = ((detailedBatches)(base.EndInvoke("GetDetailedBatches2", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the GetDetailedBatch2Request object as one argument.
            /// </summary>
            public System.IAsyncResult BeginGetDetailedBatch2(GetDetailedBatch2Request request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetDetailedBatch2", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// Casts the reply to GetDetailedBatch2Response.
            /// </summary>
            public GetDetailedBatch2Response EndGetDetailedBatch2(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetDetailedBatch2Response _result = ((GetDetailedBatch2Response)(base.EndInvoke("GetDetailedBatch2", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the UpdateBatchRequest object as one argument.
            /// </summary>
            public System.IAsyncResult BeginUpdateBatch(UpdateBatchRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("UpdateBatch", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// Casts the reply to UpdateBatchResponse.
            /// </summary>
            public UpdateBatchResponse EndUpdateBatch(System.IAsyncResult result) {
                object[] _args = new object[0];
                UpdateBatchResponse _result = ((UpdateBatchResponse)(base.EndInvoke("UpdateBatch", _args, result)));
                return _result;
            }

            /// <summary>
            /// sessionId and batchId are sent in that order.
            /// </summary>
            public System.IAsyncResult BeginOpenBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = sessionId;
                _args[1] = batchId;
                System.IAsyncResult _result = base.BeginInvoke("OpenBatch", _args, callback, asyncState);
                return _result;
            }

            /// <summary>
            /// The reply is unboxed to bool.
            /// </summary>
            public bool EndOpenBatch(System.IAsyncResult result) {
                object[] _args = new object[0];
                bool _result = ((bool)(base.EndInvoke("OpenBatch", _args, result)));
                return _result;
            }

            /// <summary>
            /// sessionId at index 0 and batchId at index 1; the returned IAsyncResult is what the
            /// matching End call must later receive.
            /// </summary>
            public System.IAsyncResult BeginCloseBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = sessionId;
                _args[1] = batchId;
                System.IAsyncResult _result = base.BeginInvoke("CloseBatch", _args, callback, asyncState);
                return _result;
            }
        }
    }
}
