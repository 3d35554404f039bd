/*
 * Client-side task operations for the SOAP service: fetch a task by stage or the current task,
 * list a task's documents, close, cancel, postpone or forward a task, and list postponed tasks.
 * Each operation has up to three layers: explicit interface Begin/End methods that forward to the
 * WCF channel, private Begin/End helpers that build a wrapped Request around a Body and unwrap
 * Body.@return, and public XxxAsync methods in the event-based pattern. XxxAsync packs its
 * arguments into an object array, lazily caches three delegates in per-operation fields, and hands
 * them to ClientBase.InvokeAsync. InvokeAsync calls OnBeginXxx, then OnEndXxx when the call
 * finishes, then posts OnXxxCompleted, which raises the XxxCompleted event.
 */
namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    public partial class WelleLiaWebServiceSoapClient : System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {
        /// <summary>
        /// Unpacks the arguments in the exact positions GetTaskByStageIdAsync stored them: 0
        /// sessionId, 1 projectId, 2 stageIds, 3 onlyPreprocessedTasks. If the two sides disagree,
        /// unboxing an int or bool from the wrong slot throws InvalidCastException before any
        /// request is sent.
        /// </summary>
        private System.IAsyncResult OnBeginGetTaskByStageId(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            // A reference cast, so a null stageIds passed to GetTaskByStageIdAsync comes through
            // here as null and is forwarded unchanged.
            stageIds stageIds = ((stageIds)(inValues[2]));
            bool onlyPreprocessedTasks = ((bool)(inValues[3]));
            // The cast to the interface is required because BeginGetTaskByStageId is implemented
            // explicitly and cannot be called through the class type.
            return ((WelleLiaWebServiceSoap)(this)).BeginGetTaskByStageId(sessionId, projectId, stageIds, onlyPreprocessedTasks, callback, asyncState);
        }
        
        /// <summary>
        /// Receives the IAsyncResult that OnBeginGetTaskByStageId returned. It wraps the single int
        /// result in a one-element array, which InvokeAsync later passes to the completed callback
        /// as Results.
        /// </summary>
        private object[] OnEndGetTaskByStageId(System.IAsyncResult result) {
            int taskId = ((WelleLiaWebServiceSoap)(this)).EndGetTaskByStageId(result);
            return new object[] {
                    taskId};
        }
        
        /// <summary>
        /// Runs after the call completes, posted by InvokeAsync through the operation's
        /// SendOrPostCallback. The state is the InvokeAsyncCompletedEventArgs that InvokeAsync
        /// built. With no subscriber on GetTaskByStageIdCompleted, the result and any error are
        /// dropped.
        /// </summary>
        private void OnGetTaskByStageIdCompleted(object state) {
            if ((this.GetTaskByStageIdCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                // Copies Results, Error, Cancelled and UserState into the operation-specific event
                // args. A failed call reports its exception through Error and does not throw here.
                this.GetTaskByStageIdCompleted(this, new GetTaskByStageIdCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Convenience overload that starts the same call with a null userState.
        /// </summary>
        public void GetTaskByStageIdAsync(int sessionId, int projectId, stageIds stageIds, bool onlyPreprocessedTasks) {
            this.GetTaskByStageIdAsync(sessionId, projectId, stageIds, onlyPreprocessedTasks, null);
        }
        
        /// <summary>
        /// Each delegate is created on the first call and stored in its field, so later calls reuse
        /// the same instances. InvokeAsync starts the call and returns without waiting. The outcome
        /// arrives only through the GetTaskByStageIdCompleted event.
        /// </summary>
        public void GetTaskByStageIdAsync(int sessionId, int projectId, stageIds stageIds, bool onlyPreprocessedTasks, object userState) {
            if ((this.onBeginGetTaskByStageIdDelegate == null)) {
                this.onBeginGetTaskByStageIdDelegate = new BeginOperationDelegate(this.OnBeginGetTaskByStageId);
            }
            if ((this.onEndGetTaskByStageIdDelegate == null)) {
                this.onEndGetTaskByStageIdDelegate = new EndOperationDelegate(this.OnEndGetTaskByStageId);
            }
            if ((this.onGetTaskByStageIdCompletedDelegate == null)) {
                this.onGetTaskByStageIdCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetTaskByStageIdCompleted);
            }
            // The order of this array is the contract OnBeginGetTaskByStageId relies on when it
            // unpacks inValues by index.
            base.InvokeAsync(this.onBeginGetTaskByStageIdDelegate, new object[] {
                        sessionId,
                        projectId,
                        stageIds,
                        onlyPreprocessedTasks}, this.onEndGetTaskByStageIdDelegate, this.onGetTaskByStageIdCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Explicit interface member that hands the call straight to the channel.
        /// EditorBrowsable(Advanced) hides it from default IntelliSense listings, but it does not
        /// restrict access through the interface.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetCurrentTask(int sessionId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetCurrentTask(sessionId, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        int WelleLiaWebServiceSoap.EndGetCurrentTask(System.IAsyncResult result) {
            return base.Channel.EndGetCurrentTask(result);
        }
        
        /// <summary>
        /// The only argument, sessionId, sits at index 0, matching the one-element array built in
        /// GetCurrentTaskAsync.
        /// </summary>
        private System.IAsyncResult OnBeginGetCurrentTask(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetCurrentTask(sessionId, callback, asyncState);
        }
        
        /// <summary>
        /// Wraps the returned task id as Results[0] for OnGetCurrentTaskCompleted.
        /// </summary>
        private object[] OnEndGetCurrentTask(System.IAsyncResult result) {
            int taskId = ((WelleLiaWebServiceSoap)(this)).EndGetCurrentTask(result);
            return new object[] {
                    taskId};
        }
        
        /// <summary>
        /// Raises GetCurrentTaskCompleted with the packaged Results, error, cancellation flag and
        /// userState. When no one has subscribed, it does nothing.
        /// </summary>
        private void OnGetCurrentTaskCompleted(object state) {
            if ((this.GetCurrentTaskCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetCurrentTaskCompleted(this, new GetCurrentTaskCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Starts GetCurrentTask with a null userState.
        /// </summary>
        public void GetCurrentTaskAsync(int sessionId) {
            this.GetCurrentTaskAsync(sessionId, null);
        }
        
        /// <summary>
        /// Lazily creates and caches the begin, end and completion delegates, then queues the call
        /// through InvokeAsync. The task id is delivered through GetCurrentTaskCompleted.
        /// </summary>
        public void GetCurrentTaskAsync(int sessionId, object userState) {
            if ((this.onBeginGetCurrentTaskDelegate == null)) {
                this.onBeginGetCurrentTaskDelegate = new BeginOperationDelegate(this.OnBeginGetCurrentTask);
            }
            if ((this.onEndGetCurrentTaskDelegate == null)) {
                this.onEndGetCurrentTaskDelegate = new EndOperationDelegate(this.OnEndGetCurrentTask);
            }
            if ((this.onGetCurrentTaskCompletedDelegate == null)) {
                this.onGetCurrentTaskCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetCurrentTaskCompleted);
            }
            // A single-element argument array. OnBeginGetCurrentTask reads index 0 as the session
            // id.
            base.InvokeAsync(this.onBeginGetCurrentTaskDelegate, new object[] {
                        sessionId}, this.onEndGetCurrentTaskDelegate, this.onGetCurrentTaskCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Wrapped-message form: takes the full GetTaskDocumentsRequest and passes it unchanged to
        /// the channel.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetTaskDocuments(GetTaskDocumentsRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetTaskDocuments(request, callback, asyncState);
        }
        
        /// <summary>
        /// Builds the wrapped request from a plain task id. Body has to be created before taskId is
        /// assigned, because the new request does not supply one here and a missing Body would
        /// throw NullReferenceException on the next line.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetTaskDocuments(int taskId, System.AsyncCallback callback, object asyncState) {
            GetTaskDocumentsRequest inValue = new GetTaskDocumentsRequest();
            inValue.Body = new GetTaskDocumentsRequestBody();
            inValue.Body.taskId = taskId;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetTaskDocuments(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetTaskDocumentsResponse WelleLiaWebServiceSoap.EndGetTaskDocuments(System.IAsyncResult result) {
            return base.Channel.EndGetTaskDocuments(result);
        }
        
        /// <summary>
        /// Unwraps the response so callers get the TaskDocumentList itself rather than the message
        /// wrapper.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private TaskDocumentList EndGetTaskDocuments(System.IAsyncResult result) {
            GetTaskDocumentsResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetTaskDocuments(result);
            // @return is the escaped C# keyword used as a field name. If the response Body is
            // null, this line throws.
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Calls the private plain-argument overload, not the interface member, so the request
        /// wrapper is built in one place.
        /// </summary>
        private System.IAsyncResult OnBeginGetTaskDocuments(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int taskId = ((int)(inValues[0]));
            return this.BeginGetTaskDocuments(taskId, callback, asyncState);
        }
        
        /// <summary>
        /// Puts the unwrapped document list into Results[0] for the completion callback.
        /// </summary>
        private object[] OnEndGetTaskDocuments(System.IAsyncResult result) {
            TaskDocumentList retVal = this.EndGetTaskDocuments(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Forwards the outcome to GetTaskDocumentsCompleted subscribers as
        /// GetTaskDocumentsCompletedEventArgs built from the packaged results.
        /// </summary>
        private void OnGetTaskDocumentsCompleted(object state) {
            if ((this.GetTaskDocumentsCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetTaskDocumentsCompleted(this, new GetTaskDocumentsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Starts GetTaskDocuments with a null userState.
        /// </summary>
        public void GetTaskDocumentsAsync(int taskId) {
            this.GetTaskDocumentsAsync(taskId, null);
        }
        
        /// <summary>
        /// Same lazy delegate caching as the other operations. The only argument is the task id,
        /// and no session id is sent for this operation.
        /// </summary>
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
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginCloseTask(int sessionId, int taskId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginCloseTask(sessionId, taskId, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void WelleLiaWebServiceSoap.EndCloseTask(System.IAsyncResult result) {
            base.Channel.EndCloseTask(result);
        }
        
        /// <summary>
        /// Reads sessionId from index 0 and taskId from index 1, in the order CloseTaskAsync stored
        /// them.
        /// </summary>
        private System.IAsyncResult OnBeginCloseTask(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int taskId = ((int)(inValues[1]));
            return ((WelleLiaWebServiceSoap)(this)).BeginCloseTask(sessionId, taskId, callback, asyncState);
        }
        
        /// <summary>
        /// Returns null because there is no result to carry. This is why the completion handler
        /// builds AsyncCompletedEventArgs without Results.
        /// </summary>
        private object[] OnEndCloseTask(System.IAsyncResult result) {
            ((WelleLiaWebServiceSoap)(this)).EndCloseTask(result);
            return null;
        }
        
        /// <summary>
        /// Uses the base AsyncCompletedEventArgs, so subscribers see only Error, Cancelled and
        /// UserState.
        /// </summary>
        private void OnCloseTaskCompleted(object state) {
            if ((this.CloseTaskCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.CloseTaskCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Starts CloseTask with a null userState.
        /// </summary>
        public void CloseTaskAsync(int sessionId, int taskId) {
            this.CloseTaskAsync(sessionId, taskId, null);
        }
        
        /// <summary>
        /// Caches the three delegates on first use and queues the call. Completion is reported
        /// through CloseTaskCompleted.
        /// </summary>
        public void CloseTaskAsync(int sessionId, int taskId, object userState) {
            if ((this.onBeginCloseTaskDelegate == null)) {
                this.onBeginCloseTaskDelegate = new BeginOperationDelegate(this.OnBeginCloseTask);
            }
            if ((this.onEndCloseTaskDelegate == null)) {
                this.onEndCloseTaskDelegate = new EndOperationDelegate(this.OnEndCloseTask);
            }
            if ((this.onCloseTaskCompletedDelegate == null)) {
                this.onCloseTaskCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnCloseTaskCompleted);
            }
            base.InvokeAsync(this.onBeginCloseTaskDelegate, new object[] {
                        sessionId,
                        taskId}, this.onEndCloseTaskDelegate, this.onCloseTaskCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginCloseTaskEx(int sessionId, int taskId, int stageType, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginCloseTaskEx(sessionId, taskId, stageType, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void WelleLiaWebServiceSoap.EndCloseTaskEx(System.IAsyncResult result) {
            base.Channel.EndCloseTaskEx(result);
        }
        
        /// <summary>
        /// Unpacks three ints, sessionId, taskId and stageType, at indexes 0 to 2. Swapping two of
        /// them would not throw, since all are int, but would send the wrong values.
        /// </summary>
        private System.IAsyncResult OnBeginCloseTaskEx(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int taskId = ((int)(inValues[1]));
            int stageType = ((int)(inValues[2]));
            return ((WelleLiaWebServiceSoap)(this)).BeginCloseTaskEx(sessionId, taskId, stageType, callback, asyncState);
        }
        
        /// <summary>
        /// No result to return, so OnCloseTaskExCompleted receives null Results.
        /// </summary>
        private object[] OnEndCloseTaskEx(System.IAsyncResult result) {
            ((WelleLiaWebServiceSoap)(this)).EndCloseTaskEx(result);
            return null;
        }
        
        /// <summary>
        /// Raises CloseTaskExCompleted with the base event args, which carry no Results.
        /// </summary>
        private void OnCloseTaskExCompleted(object state) {
            if ((this.CloseTaskExCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.CloseTaskExCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Starts CloseTaskEx with a null userState.
        /// </summary>
        public void CloseTaskExAsync(int sessionId, int taskId, int stageType) {
            this.CloseTaskExAsync(sessionId, taskId, stageType, null);
        }
        
        /// <summary>
        /// Caches the three delegates and queues the call. The array order below must match the
        /// indexes read in OnBeginCloseTaskEx.
        /// </summary>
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
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginCancelTask(int sessionId, int taskId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginCancelTask(sessionId, taskId, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void WelleLiaWebServiceSoap.EndCancelTask(System.IAsyncResult result) {
            base.Channel.EndCancelTask(result);
        }
        
        /// <summary>
        /// Both arguments are ints, so the index order 0 sessionId, 1 taskId is the only thing
        /// keeping them apart.
        /// </summary>
        private System.IAsyncResult OnBeginCancelTask(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int taskId = ((int)(inValues[1]));
            return ((WelleLiaWebServiceSoap)(this)).BeginCancelTask(sessionId, taskId, callback, asyncState);
        }
        
        /// <summary>
        /// Ends the call and returns null, since cancelling produces no value.
        /// </summary>
        private object[] OnEndCancelTask(System.IAsyncResult result) {
            ((WelleLiaWebServiceSoap)(this)).EndCancelTask(result);
            return null;
        }
        
        /// <summary>
        /// Passes Error, Cancelled and UserState to CancelTaskCompleted subscribers, if there are
        /// any.
        /// </summary>
        private void OnCancelTaskCompleted(object state) {
            if ((this.CancelTaskCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.CancelTaskCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Starts CancelTask with a null userState.
        /// </summary>
        public void CancelTaskAsync(int sessionId, int taskId) {
            this.CancelTaskAsync(sessionId, taskId, null);
        }
        
        /// <summary>
        /// Lazily creates the cancel delegates, then starts the call without blocking.
        /// </summary>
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
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginPostponeTask(PostponeTaskRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginPostponeTask(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginPostponeTask(int sessionId, int taskId, string comment, System.AsyncCallback callback, object asyncState) {
            PostponeTaskRequest inValue = new PostponeTaskRequest();
            inValue.Body = new PostponeTaskRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.taskId = taskId;
            inValue.Body.comment = comment;
            return ((WelleLiaWebServiceSoap)(this)).BeginPostponeTask(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        PostponeTaskResponse WelleLiaWebServiceSoap.EndPostponeTask(System.IAsyncResult result) {
            return base.Channel.EndPostponeTask(result);
        }
        
        /// <summary>
        /// Completes the channel call so that any fault is thrown, and discards the response object
        /// because postponing yields no value to the caller.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private void EndPostponeTask(System.IAsyncResult result) {
            ((WelleLiaWebServiceSoap)(this)).EndPostponeTask(result);
        }
        
        /// <summary>
        /// Unpacks sessionId, taskId and comment from indexes 0 to 2. The string cast accepts null.
        /// </summary>
        private System.IAsyncResult OnBeginPostponeTask(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int taskId = ((int)(inValues[1]));
            string comment = ((string)(inValues[2]));
            return this.BeginPostponeTask(sessionId, taskId, comment, callback, asyncState);
        }
        
        /// <summary>
        /// Calls the private End overload and returns null, since there is nothing to report
        /// besides success or failure.
        /// </summary>
        private object[] OnEndPostponeTask(System.IAsyncResult result) {
            this.EndPostponeTask(result);
            return null;
        }
        
        /// <summary>
        /// Raises PostponeTaskCompleted with base event args, which carry no Results.
        /// </summary>
        private void OnPostponeTaskCompleted(object state) {
            if ((this.PostponeTaskCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.PostponeTaskCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Starts PostponeTask with a null userState.
        /// </summary>
        public void PostponeTaskAsync(int sessionId, int taskId, string comment) {
            this.PostponeTaskAsync(sessionId, taskId, comment, null);
        }
        
        /// <summary>
        /// Caches the postpone delegates on first use, then queues the call with its three
        /// arguments in the order OnBeginPostponeTask expects.
        /// </summary>
        public void PostponeTaskAsync(int sessionId, int taskId, string comment, object userState) {
            if ((this.onBeginPostponeTaskDelegate == null)) {
                this.onBeginPostponeTaskDelegate = new BeginOperationDelegate(this.OnBeginPostponeTask);
            }
            if ((this.onEndPostponeTaskDelegate == null)) {
                this.onEndPostponeTaskDelegate = new EndOperationDelegate(this.OnEndPostponeTask);
            }
            if ((this.onPostponeTaskCompletedDelegate == null)) {
                this.onPostponeTaskCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnPostponeTaskCompleted);
            }
            base.InvokeAsync(this.onBeginPostponeTaskDelegate, new object[] {
                        sessionId,
                        taskId,
                        comment}, this.onEndPostponeTaskDelegate, this.onPostponeTaskCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetPostponedTasks(GetPostponedTasksRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetPostponedTasks(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetPostponedTasks(int sessionId, int projectId, int processingStage, System.AsyncCallback callback, object asyncState) {
            GetPostponedTasksRequest inValue = new GetPostponedTasksRequest();
            inValue.Body = new GetPostponedTasksRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.projectId = projectId;
            inValue.Body.processingStage = processingStage;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetPostponedTasks(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetPostponedTasksResponse WelleLiaWebServiceSoap.EndGetPostponedTasks(System.IAsyncResult result) {
            return base.Channel.EndGetPostponedTasks(result);
        }
        
        /// <summary>
        /// Unwraps Body.@return into a TaskList. A null Body in the response would throw
        /// NullReferenceException here.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private TaskList EndGetPostponedTasks(System.IAsyncResult result) {
            GetPostponedTasksResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetPostponedTasks(result);
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Reads three ints by position. An ordering mismatch with GetPostponedTasksAsync would
        /// send the wrong values rather than fail.
        /// </summary>
        private System.IAsyncResult OnBeginGetPostponedTasks(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            int processingStage = ((int)(inValues[2]));
            return this.BeginGetPostponedTasks(sessionId, projectId, processingStage, callback, asyncState);
        }
        
        /// <summary>
        /// Packs the TaskList as Results[0] for the completion handler.
        /// </summary>
        private object[] OnEndGetPostponedTasks(System.IAsyncResult result) {
            TaskList retVal = this.EndGetPostponedTasks(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Builds GetPostponedTasksCompletedEventArgs from the packaged results and raises the
        /// event, if anyone is subscribed.
        /// </summary>
        private void OnGetPostponedTasksCompleted(object state) {
            if ((this.GetPostponedTasksCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetPostponedTasksCompleted(this, new GetPostponedTasksCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Starts GetPostponedTasks with a null userState.
        /// </summary>
        public void GetPostponedTasksAsync(int sessionId, int projectId, int processingStage) {
            this.GetPostponedTasksAsync(sessionId, projectId, processingStage, null);
        }
        
        /// <summary>
        /// Caches the three delegates and queues the call. The list arrives only through
        /// GetPostponedTasksCompleted.
        /// </summary>
        public void GetPostponedTasksAsync(int sessionId, int projectId, int processingStage, object userState) {
            if ((this.onBeginGetPostponedTasksDelegate == null)) {
                this.onBeginGetPostponedTasksDelegate = new BeginOperationDelegate(this.OnBeginGetPostponedTasks);
            }
            if ((this.onEndGetPostponedTasksDelegate == null)) {
                this.onEndGetPostponedTasksDelegate = new EndOperationDelegate(this.OnEndGetPostponedTasks);
            }
            if ((this.onGetPostponedTasksCompletedDelegate == null)) {
                this.onGetPostponedTasksCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetPostponedTasksCompleted);
            }
            base.InvokeAsync(this.onBeginGetPostponedTasksDelegate, new object[] {
                        sessionId,
                        projectId,
                        processingStage}, this.onEndGetPostponedTasksDelegate, this.onGetPostponedTasksCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginSendTaskToException(SendTaskToExceptionRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginSendTaskToException(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginSendTaskToException(int sessionId, int taskId, string comment, bool needPostprocessing, System.AsyncCallback callback, object asyncState) {
            SendTaskToExceptionRequest inValue = new SendTaskToExceptionRequest();
            inValue.Body = new SendTaskToExceptionRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.taskId = taskId;
            inValue.Body.comment = comment;
            inValue.Body.needPostprocessing = needPostprocessing;
            return ((WelleLiaWebServiceSoap)(this)).BeginSendTaskToException(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        SendTaskToExceptionResponse WelleLiaWebServiceSoap.EndSendTaskToException(System.IAsyncResult result) {
            return base.Channel.EndSendTaskToException(result);
        }
        
        /// <summary>
        /// Ends the channel call so errors are thrown, and drops the response because the operation
        /// returns nothing to callers.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private void EndSendTaskToException(System.IAsyncResult result) {
            ((WelleLiaWebServiceSoap)(this)).EndSendTaskToException(result);
        }
        
        /// <summary>
        /// Unpacks sessionId, taskId, comment and needPostprocessing from indexes 0 to 3. Unboxing
        /// index 3 throws InvalidCastException if it does not hold a bool.
        /// </summary>
        private System.IAsyncResult OnBeginSendTaskToException(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int taskId = ((int)(inValues[1]));
            string comment = ((string)(inValues[2]));
            bool needPostprocessing = ((bool)(inValues[3]));
            return this.BeginSendTaskToException(sessionId, taskId, comment, needPostprocessing, callback, asyncState);
        }
        
        /// <summary>
        /// Returns null, since sending a task to exception produces no result.
        /// </summary>
        private object[] OnEndSendTaskToException(System.IAsyncResult result) {
            this.EndSendTaskToException(result);
            return null;
        }
        
        /// <summary>
        /// Raises SendTaskToExceptionCompleted with the base event args, which carry no Results.
        /// </summary>
        private void OnSendTaskToExceptionCompleted(object state) {
            if ((this.SendTaskToExceptionCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.SendTaskToExceptionCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Starts SendTaskToException with a null userState.
        /// </summary>
        public void SendTaskToExceptionAsync(int sessionId, int taskId, string comment, bool needPostprocessing) {
            this.SendTaskToExceptionAsync(sessionId, taskId, comment, needPostprocessing, null);
        }
        
        /// <summary>
        /// Caches the delegates on first use and queues the call with its four arguments in the
        /// order OnBeginSendTaskToException reads them.
        /// </summary>
        public void SendTaskToExceptionAsync(int sessionId, int taskId, string comment, bool needPostprocessing, object userState) {
            if ((this.onBeginSendTaskToExceptionDelegate == null)) {
                this.onBeginSendTaskToExceptionDelegate = new BeginOperationDelegate(this.OnBeginSendTaskToException);
            }
            if ((this.onEndSendTaskToExceptionDelegate == null)) {
                this.onEndSendTaskToExceptionDelegate = new EndOperationDelegate(this.OnEndSendTaskToException);
            }
            if ((this.onSendTaskToExceptionCompletedDelegate == null)) {
                this.onSendTaskToExceptionCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnSendTaskToExceptionCompleted);
            }
            base.InvokeAsync(this.onBeginSendTaskToExceptionDelegate, new object[] {
                        sessionId,
                        taskId,
                        comment,
                        needPostprocessing}, this.onEndSendTaskToExceptionDelegate, this.onSendTaskToExceptionCompletedDelegate, userState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginSendTask(SendTaskRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginSendTask(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginSendTask(int sessionId, int taskId, int stageId, string comment, System.AsyncCallback callback, object asyncState) {
            SendTaskRequest inValue = new SendTaskRequest();
            inValue.Body = new SendTaskRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.taskId = taskId;
            inValue.Body.stageId = stageId;
            inValue.Body.comment = comment;
            return ((WelleLiaWebServiceSoap)(this)).BeginSendTask(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        SendTaskResponse WelleLiaWebServiceSoap.EndSendTask(System.IAsyncResult result) {
            return base.Channel.EndSendTask(result);
        }
    }
}
