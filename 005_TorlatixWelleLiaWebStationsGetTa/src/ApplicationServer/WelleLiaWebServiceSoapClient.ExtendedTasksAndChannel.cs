/*
 * Provides the event-based asynchronous form of several remote task, batch and statistics
 * operations on a WCF ClientBase client, plus asynchronous Open and Close of the client itself.
 * Each public XxxAsync method builds three delegates the first time it runs and caches them. It
 * then passes them, with a boxed argument array, to ClientBase.InvokeAsync. InvokeAsync calls the
 * OnBegin adapter to unpack the array and start the call, then the OnEnd adapter to finish it and
 * pack the result into an object array, and finally the OnCompleted handler to raise the typed
 * completed event. Begin and End calls reach the wire through the nested channel class that
 * CreateChannel supplies, which invokes each operation by its name through ChannelBase.
 */
namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    using System.ServiceModel;
    using System;
    
    
    public partial class WelleLiaWebServiceSoapClient : System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {
        /// <summary>
        /// Starts GetBatchesExt without blocking, and the outcome arrives through the cached
        /// completion delegate. The array here puts projectId before sessionId, unlike the GetTask
        /// methods below, which put sessionId first. The Begin delegate reads the array by
        /// position, so this order is what it must unpack.
        /// </summary>
        public void GetBatchesExtAsync(int projectId, int sessionId, bool onlyPrivateBatches, object userState) {
            // Each delegate is created once per client instance and kept in a field, so later
            // calls reuse the same delegate objects instead of allocating new ones.
            if ((this.onBeginGetBatchesExtDelegate == null)) {
                this.onBeginGetBatchesExtDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetBatchesExt);
            }
            if ((this.onEndGetBatchesExtDelegate == null)) {
                this.onEndGetBatchesExtDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetBatchesExt);
            }
            // The completion callback is a SendOrPostCallback because InvokeAsync posts it through
            // the synchronization context captured when the call started. This lets the completed
            // event be raised on the caller's context, such as a UI thread.
            if ((this.onGetBatchesExtCompletedDelegate == null)) {
                this.onGetBatchesExtCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetBatchesExtCompleted);
            }
            // userState is carried through unchanged and comes back as UserState in the event
            // args, so a caller can match completions to requests when several calls are
            // outstanding.
            base.InvokeAsync(this.onBeginGetBatchesExtDelegate, new object[] {
                        projectId,
                        sessionId,
                        onlyPrivateBatches}, this.onEndGetBatchesExtDelegate, this.onGetBatchesExtCompletedDelegate, userState);
        }

        /// <summary>
        /// This is the explicit interface implementation of the Begin half of GetTaskExt. It
        /// forwards straight to the channel, which serializes the five arguments and sends the
        /// request. The EditorBrowsable Advanced attribute only hides the member from default
        /// editor listings.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetTaskExt(int sessionId, int projectId, int stageType, bool onlyPreprocessedTasks, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetTaskExt(sessionId, projectId, stageType, onlyPreprocessedTasks, onlyPrivateBatches, callback, asyncState);
        }
        
        /// <summary>
        /// Completes GetTaskExt and returns the integer the service sent back. It must receive the
        /// IAsyncResult produced by the matching Begin call.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        int WelleLiaWebServiceSoap.EndGetTaskExt(System.IAsyncResult result) {
            return base.Channel.EndGetTaskExt(result);
        }
        
        /// <summary>
        /// Adapter with the shape of ClientBase.BeginOperationDelegate. InvokeAsync passes in the
        /// array built in GetTaskExtAsync, so the indices below follow that array's order. For
        /// GetTaskExtAsync(7, 3, 2, true, false) the array is {7, 3, 2, true, false}, giving
        /// sessionId 7, projectId 3, stageType 2, onlyPreprocessedTasks true and onlyPrivateBatches
        /// false.
        /// </summary>
        private System.IAsyncResult OnBeginGetTaskExt(object[] inValues, System.AsyncCallback callback, object asyncState) {
            // Each cast unboxes a value stored as object. A value of another type at that index
            // would throw InvalidCastException here, before any request is sent.
            int sessionId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            int stageType = ((int)(inValues[2]));
            bool onlyPreprocessedTasks = ((bool)(inValues[3]));
            bool onlyPrivateBatches = ((bool)(inValues[4]));
            // Casting this to the interface is how the class reaches its own explicit
            // implementation, which cannot be called by name on the class itself.
            return ((WelleLiaWebServiceSoap)(this)).BeginGetTaskExt(sessionId, projectId, stageType, onlyPreprocessedTasks, onlyPrivateBatches, callback, asyncState);
        }
        
        /// <summary>
        /// Adapter with the shape of EndOperationDelegate. InvokeAsync keeps the returned array as
        /// the Results it hands to the completion handler, so the single int sits at index 0.
        /// </summary>
        private object[] OnEndGetTaskExt(System.IAsyncResult result) {
            int retVal = ((WelleLiaWebServiceSoap)(this)).EndGetTaskExt(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Runs after the call finishes, with state holding the InvokeAsyncCompletedEventArgs built
        /// by InvokeAsync. If nothing is subscribed to GetTaskExtCompleted, the result and any
        /// Error are dropped without notice.
        /// </summary>
        private void OnGetTaskExtCompleted(object state) {
            if ((this.GetTaskExtCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                // The raw Results array, Error, Cancelled flag and UserState are wrapped in typed
                // args, so subscribers receive the operation's own args type.
                this.GetTaskExtCompleted(this, new GetTaskExtCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Convenience overload that passes a null userState, so the completed event reports
        /// UserState as null.
        /// </summary>
        public void GetTaskExtAsync(int sessionId, int projectId, int stageType, bool onlyPreprocessedTasks, bool onlyPrivateBatches) {
            this.GetTaskExtAsync(sessionId, projectId, stageType, onlyPreprocessedTasks, onlyPrivateBatches, null);
        }
        
        /// <summary>
        /// Uses the same lazy delegate setup as the other XxxAsync methods. The five arguments are
        /// boxed into the array in the order OnBeginGetTaskExt reads them back.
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
        /// Begin half of GetTaskByStageIdExt. It differs from GetTaskExt by taking a stageIds
        /// object in place of a single integer stage type, and it forwards directly to the channel.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetTaskByStageIdExt(int sessionId, int projectId, stageIds stageIds, bool onlyPreprocessedTasks, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetTaskByStageIdExt(sessionId, projectId, stageIds, onlyPreprocessedTasks, onlyPrivateBatches, callback, asyncState);
        }
        
        /// <summary>
        /// Returns the integer result of the call started by the matching Begin method.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        int WelleLiaWebServiceSoap.EndGetTaskByStageIdExt(System.IAsyncResult result) {
            return base.Channel.EndGetTaskByStageIdExt(result);
        }
        
        /// <summary>
        /// Unpacks the array built in GetTaskByStageIdExtAsync by position. Index 2 is cast back to
        /// stageIds, and the other values are unboxed to int and bool.
        /// </summary>
        private System.IAsyncResult OnBeginGetTaskByStageIdExt(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            stageIds stageIds = ((stageIds)(inValues[2]));
            bool onlyPreprocessedTasks = ((bool)(inValues[3]));
            bool onlyPrivateBatches = ((bool)(inValues[4]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetTaskByStageIdExt(sessionId, projectId, stageIds, onlyPreprocessedTasks, onlyPrivateBatches, callback, asyncState);
        }
        
        /// <summary>
        /// Packs the int result as the only element of the results array.
        /// </summary>
        private object[] OnEndGetTaskByStageIdExt(System.IAsyncResult result) {
            int retVal = ((WelleLiaWebServiceSoap)(this)).EndGetTaskByStageIdExt(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises GetTaskByStageIdExtCompleted only when a handler is attached; otherwise the
        /// outcome, including any error, goes unreported.
        /// </summary>
        private void OnGetTaskByStageIdExtCompleted(object state) {
            if ((this.GetTaskByStageIdExtCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetTaskByStageIdExtCompleted(this, new GetTaskByStageIdExtCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Overload with a null userState.
        /// </summary>
        public void GetTaskByStageIdExtAsync(int sessionId, int projectId, stageIds stageIds, bool onlyPreprocessedTasks, bool onlyPrivateBatches) {
            this.GetTaskByStageIdExtAsync(sessionId, projectId, stageIds, onlyPreprocessedTasks, onlyPrivateBatches, null);
        }
        
        /// <summary>
        /// OnBeginGetTaskByStageIdExt depends on the argument order in the array below. Reordering
        /// one without the other would pass values into the wrong parameters or fail the unboxing
        /// casts.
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
        /// Unlike the calls above, GetAvailableTasksExt uses wrapped request and response message
        /// types. This explicit implementation accepts the whole request message and forwards it to
        /// the channel.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetAvailableTasksExt(GetAvailableTasksExtRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetAvailableTasksExt(request, callback, asyncState);
        }
        
        /// <summary>
        /// Private helper with a flat parameter list. It builds the request message and a new Body,
        /// copies each argument into the body, and starts the call through the interface.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetAvailableTasksExt(int sessionId, int projectId, int processingStage, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState) {
            GetAvailableTasksExtRequest inValue = new GetAvailableTasksExtRequest();
            inValue.Body = new GetAvailableTasksExtRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.projectId = projectId;
            inValue.Body.processingStage = processingStage;
            inValue.Body.onlyPrivateBatches = onlyPrivateBatches;
            // The cast selects the interface method that takes the request message, rather than
            // this overload with separate arguments.
            return ((WelleLiaWebServiceSoap)(this)).BeginGetAvailableTasksExt(inValue, callback, asyncState);
        }
        
        /// <summary>
        /// Returns the whole response message; the private EndGetAvailableTasksExt below unwraps
        /// the task list from it.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetAvailableTasksExtResponse WelleLiaWebServiceSoap.EndGetAvailableTasksExt(System.IAsyncResult result) {
            return base.Channel.EndGetAvailableTasksExt(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private TaskListExt EndGetAvailableTasksExt(System.IAsyncResult result) {
            GetAvailableTasksExtResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetAvailableTasksExt(result);
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Reads four values in the order GetAvailableTasksExtAsync writes them and passes them to
        /// the flat-parameter helper, which builds the request message.
        /// </summary>
        private System.IAsyncResult OnBeginGetAvailableTasksExt(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            int processingStage = ((int)(inValues[2]));
            bool onlyPrivateBatches = ((bool)(inValues[3]));
            return this.BeginGetAvailableTasksExt(sessionId, projectId, processingStage, onlyPrivateBatches, callback, asyncState);
        }
        
        /// <summary>
        /// Stores the unwrapped TaskListExt, not the response message, as the single result.
        /// </summary>
        private object[] OnEndGetAvailableTasksExt(System.IAsyncResult result) {
            TaskListExt retVal = this.EndGetAvailableTasksExt(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises GetAvailableTasksExtCompleted with typed args when a handler is attached; with
        /// none attached, nothing happens.
        /// </summary>
        private void OnGetAvailableTasksExtCompleted(object state) {
            if ((this.GetAvailableTasksExtCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetAvailableTasksExtCompleted(this, new GetAvailableTasksExtCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Overload with a null userState.
        /// </summary>
        public void GetAvailableTasksExtAsync(int sessionId, int projectId, int processingStage, bool onlyPrivateBatches) {
            this.GetAvailableTasksExtAsync(sessionId, projectId, processingStage, onlyPrivateBatches, null);
        }
        
        /// <summary>
        /// processingStage is an int here, whereas the ByStageId variant takes a stageIds object.
        /// Both values reach the service inside a request body.
        /// </summary>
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
        /// Explicit Begin for the ByStageId variant, forwarding the full request message to the
        /// channel.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetAvailableTasksByStageIdExt(GetAvailableTasksByStageIdExtRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetAvailableTasksByStageIdExt(request, callback, asyncState);
        }
        
        /// <summary>
        /// Builds the request the same way as the GetAvailableTasksExt helper but stores stageIds
        /// in place of processingStage.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetAvailableTasksByStageIdExt(int sessionId, int projectId, stageIds stageIds, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState) {
            GetAvailableTasksByStageIdExtRequest inValue = new GetAvailableTasksByStageIdExtRequest();
            inValue.Body = new GetAvailableTasksByStageIdExtRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.projectId = projectId;
            inValue.Body.stageIds = stageIds;
            inValue.Body.onlyPrivateBatches = onlyPrivateBatches;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetAvailableTasksByStageIdExt(inValue, callback, asyncState);
        }
        
        /// <summary>
        /// Returns the raw response message for the ByStageId variant.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetAvailableTasksByStageIdExtResponse WelleLiaWebServiceSoap.EndGetAvailableTasksByStageIdExt(System.IAsyncResult result) {
            return base.Channel.EndGetAvailableTasksByStageIdExt(result);
        }
        
        /// <summary>
        /// Unwraps the TaskListExt from the response Body, so the completed event carries the list
        /// itself.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private TaskListExt EndGetAvailableTasksByStageIdExt(System.IAsyncResult result) {
            GetAvailableTasksByStageIdExtResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetAvailableTasksByStageIdExt(result);
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Index 2 is cast to stageIds, matching what GetAvailableTasksByStageIdExtAsync places
        /// there.
        /// </summary>
        private System.IAsyncResult OnBeginGetAvailableTasksByStageIdExt(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            stageIds stageIds = ((stageIds)(inValues[2]));
            bool onlyPrivateBatches = ((bool)(inValues[3]));
            return this.BeginGetAvailableTasksByStageIdExt(sessionId, projectId, stageIds, onlyPrivateBatches, callback, asyncState);
        }
        
        /// <summary>
        /// Single-element results array holding the TaskListExt.
        /// </summary>
        private object[] OnEndGetAvailableTasksByStageIdExt(System.IAsyncResult result) {
            TaskListExt retVal = this.EndGetAvailableTasksByStageIdExt(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises GetAvailableTasksByStageIdExtCompleted only when a handler is attached.
        /// </summary>
        private void OnGetAvailableTasksByStageIdExtCompleted(object state) {
            if ((this.GetAvailableTasksByStageIdExtCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetAvailableTasksByStageIdExtCompleted(this, new GetAvailableTasksByStageIdExtCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Overload with a null userState.
        /// </summary>
        public void GetAvailableTasksByStageIdExtAsync(int sessionId, int projectId, stageIds stageIds, bool onlyPrivateBatches) {
            this.GetAvailableTasksByStageIdExtAsync(sessionId, projectId, stageIds, onlyPrivateBatches, null);
        }
        
        /// <summary>
        /// Creates the delegates lazily, then calls InvokeAsync with the four arguments in the
        /// order the OnBegin adapter reads them.
        /// </summary>
        public void GetAvailableTasksByStageIdExtAsync(int sessionId, int projectId, stageIds stageIds, bool onlyPrivateBatches, object userState) {
            if ((this.onBeginGetAvailableTasksByStageIdExtDelegate == null)) {
                this.onBeginGetAvailableTasksByStageIdExtDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetAvailableTasksByStageIdExt);
            }
            if ((this.onEndGetAvailableTasksByStageIdExtDelegate == null)) {
                this.onEndGetAvailableTasksByStageIdExtDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetAvailableTasksByStageIdExt);
            }
            if ((this.onGetAvailableTasksByStageIdExtCompletedDelegate == null)) {
                this.onGetAvailableTasksByStageIdExtCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetAvailableTasksByStageIdExtCompleted);
            }
            base.InvokeAsync(this.onBeginGetAvailableTasksByStageIdExtDelegate, new object[] {
                        sessionId,
                        projectId,
                        stageIds,
                        onlyPrivateBatches}, this.onEndGetAvailableTasksByStageIdExtDelegate, this.onGetAvailableTasksByStageIdExtCompletedDelegate, userState);
        }
        
        /// <summary>
        /// GetUserStatistics also uses wrapped messages, and this explicit implementation forwards
        /// the request message to the channel.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetUserStatistics(GetUserStatisticsRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetUserStatistics(request, callback, asyncState);
        }
        
        /// <summary>
        /// fromDate and toDate are long values copied into the body as given; no conversion or
        /// range check happens on this side.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetUserStatistics(int userId, long fromDate, long toDate, System.AsyncCallback callback, object asyncState) {
            GetUserStatisticsRequest inValue = new GetUserStatisticsRequest();
            inValue.Body = new GetUserStatisticsRequestBody();
            inValue.Body.userId = userId;
            inValue.Body.fromDate = fromDate;
            inValue.Body.toDate = toDate;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetUserStatistics(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetUserStatisticsResponse WelleLiaWebServiceSoap.EndGetUserStatistics(System.IAsyncResult result) {
            return base.Channel.EndGetUserStatistics(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private UserStatistics EndGetUserStatistics(System.IAsyncResult result) {
            GetUserStatisticsResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetUserStatistics(result);
            return retVal.Body.userStat;
        }
        
        /// <summary>
        /// Unboxing to long requires the boxed values to be long. GetUserStatisticsAsync declares
        /// long parameters, so even a literal 0 from a caller is boxed as long here and the casts
        /// succeed.
        /// </summary>
        private System.IAsyncResult OnBeginGetUserStatistics(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int userId = ((int)(inValues[0]));
            long fromDate = ((long)(inValues[1]));
            long toDate = ((long)(inValues[2]));
            return this.BeginGetUserStatistics(userId, fromDate, toDate, callback, asyncState);
        }
        
        /// <summary>
        /// The UserStatistics object becomes the single result element.
        /// </summary>
        private object[] OnEndGetUserStatistics(System.IAsyncResult result) {
            UserStatistics retVal = this.EndGetUserStatistics(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises GetUserStatisticsCompleted when subscribed, with the raw results wrapped in typed
        /// args.
        /// </summary>
        private void OnGetUserStatisticsCompleted(object state) {
            if ((this.GetUserStatisticsCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetUserStatisticsCompleted(this, new GetUserStatisticsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <summary>
        /// Overload with a null userState.
        /// </summary>
        public void GetUserStatisticsAsync(int userId, long fromDate, long toDate) {
            this.GetUserStatisticsAsync(userId, fromDate, toDate, null);
        }
        
        /// <summary>
        /// The three arguments go into the array as userId, fromDate, toDate, the order
        /// OnBeginGetUserStatistics unpacks.
        /// </summary>
        public void GetUserStatisticsAsync(int userId, long fromDate, long toDate, object userState) {
            if ((this.onBeginGetUserStatisticsDelegate == null)) {
                this.onBeginGetUserStatisticsDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetUserStatistics);
            }
            if ((this.onEndGetUserStatisticsDelegate == null)) {
                this.onEndGetUserStatisticsDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetUserStatistics);
            }
            if ((this.onGetUserStatisticsCompletedDelegate == null)) {
                this.onGetUserStatisticsCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetUserStatisticsCompleted);
            }
            base.InvokeAsync(this.onBeginGetUserStatisticsDelegate, new object[] {
                        userId,
                        fromDate,
                        toDate}, this.onEndGetUserStatisticsDelegate, this.onGetUserStatisticsCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Begin adapter for opening the client. It ignores inValues, which OpenAsync passes as
        /// null, and calls the client's own ICommunicationObject.BeginOpen.
        /// </summary>
        private System.IAsyncResult OnBeginOpen(object[] inValues, System.AsyncCallback callback, object asyncState) {
            return ((System.ServiceModel.ICommunicationObject)(this)).BeginOpen(callback, asyncState);
        }
        
        /// <summary>
        /// Opening produces no value, so the results array is null.
        /// </summary>
        private object[] OnEndOpen(System.IAsyncResult result) {
            ((System.ServiceModel.ICommunicationObject)(this)).EndOpen(result);
            return null;
        }
        
        /// <summary>
        /// Uses the plain AsyncCompletedEventArgs because there is no result to carry, only Error,
        /// Cancelled and UserState.
        /// </summary>
        private void OnOpenCompleted(object state) {
            if ((this.OpenCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.OpenCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Overload with a null userState.
        /// </summary>
        public void OpenAsync() {
            this.OpenAsync(null);
        }
        
        /// <summary>
        /// Lets a caller open the client without blocking before issuing operations. InvokeAsync
        /// receives null in place of an argument array because opening takes no inputs.
        /// </summary>
        public void OpenAsync(object userState) {
            if ((this.onBeginOpenDelegate == null)) {
                this.onBeginOpenDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginOpen);
            }
            if ((this.onEndOpenDelegate == null)) {
                this.onEndOpenDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndOpen);
            }
            if ((this.onOpenCompletedDelegate == null)) {
                this.onOpenCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnOpenCompleted);
            }
            base.InvokeAsync(this.onBeginOpenDelegate, null, this.onEndOpenDelegate, this.onOpenCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Begin adapter for closing. Like the open adapter, it ignores inValues and calls
        /// ICommunicationObject.BeginClose on the client.
        /// </summary>
        private System.IAsyncResult OnBeginClose(object[] inValues, System.AsyncCallback callback, object asyncState) {
            return ((System.ServiceModel.ICommunicationObject)(this)).BeginClose(callback, asyncState);
        }
        
        /// <summary>
        /// Close yields no value, so no results are returned.
        /// </summary>
        private object[] OnEndClose(System.IAsyncResult result) {
            ((System.ServiceModel.ICommunicationObject)(this)).EndClose(result);
            return null;
        }
        
        /// <summary>
        /// Raises CloseCompleted carrying only Error, Cancelled and UserState.
        /// </summary>
        private void OnCloseCompleted(object state) {
            if ((this.CloseCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.CloseCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void CloseAsync() {
            this.CloseAsync(null);
        }
        
        /// <summary>
        /// Same lazy delegate pattern as OpenAsync, with a null argument array.
        /// </summary>
        public void CloseAsync(object userState) {
            if ((this.onBeginCloseDelegate == null)) {
                this.onBeginCloseDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginClose);
            }
            if ((this.onEndCloseDelegate == null)) {
                this.onEndCloseDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndClose);
            }
            if ((this.onCloseCompletedDelegate == null)) {
                this.onCloseCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnCloseCompleted);
            }
            base.InvokeAsync(this.onBeginCloseDelegate, null, this.onEndCloseDelegate, this.onCloseCompletedDelegate, userState);
        }
        
        /// <summary>
        /// ClientBase calls this when it needs its Channel. Returning the nested class means each
        /// base.Channel call in this file goes through ChannelBase.BeginInvoke and EndInvoke by
        /// operation name.
        /// </summary>
        protected override WelleLiaWebServiceSoap CreateChannel() {
            return new WelleLiaWebServiceSoapClientChannel(this);
        }
        
        private partial class WelleLiaWebServiceSoapClientChannel : ChannelBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {
            
            /// <summary>
            /// The base constructor receives the owning client, which ChannelBase uses to send the
            /// invocations.
            /// </summary>
            public WelleLiaWebServiceSoapClientChannel(System.ServiceModel.ClientBase<WelleLiaWebServiceSoap> client) : 
                    base(client) {
            }
            
            /// <summary>
            /// Each Begin method packs its inputs into an array sized to the operation's parameter
            /// count and starts the call by the operation's name string. That string must match the
            /// operation's name in the contract.
            /// </summary>
            public System.IAsyncResult BeginOpenSession(System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[0];
                System.IAsyncResult _result = base.BeginInvoke("OpenSession", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// End methods pass an empty array because these operations have no out or ref values
            /// to fill. EndInvoke returns the reply as object, which is unboxed to int here.
            /// </summary>
            public int EndOpenSession(System.IAsyncResult result) {
                object[] _args = new object[0];
                int _result = ((int)(base.EndInvoke("OpenSession", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// The two inputs, roleType then stationType, go at indices 0 and 1 in the order the
            /// operation declares them.
            /// </summary>
            public System.IAsyncResult BeginOpenSessionEx(int roleType, int stationType, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = roleType;
                _args[1] = stationType;
                System.IAsyncResult _result = base.BeginInvoke("OpenSessionEx", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// Unboxes the int reply of OpenSessionEx.
            /// </summary>
            public int EndOpenSessionEx(System.IAsyncResult result) {
                object[] _args = new object[0];
                int _result = ((int)(base.EndInvoke("OpenSessionEx", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// GetProjects has no inputs, so a zero-length array is sent.
            /// </summary>
            public System.IAsyncResult BeginGetProjects(System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[0];
                System.IAsyncResult _result = base.BeginInvoke("GetProjects", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// Casts the reply object to the projects type.
            /// </summary>
            public projects EndGetProjects(System.IAsyncResult result) {
                object[] _args = new object[0];
                projects _result = ((projects)(base.EndInvoke("GetProjects", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// userId and roleType fill a two-element array in declaration order.
            /// </summary>
            public System.IAsyncResult BeginGetProjectsForUser(int userId, int roleType, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = userId;
                _args[1] = roleType;
                System.IAsyncResult _result = base.BeginInvoke("GetProjectsForUser", _args, callback, asyncState);
                return _result;
            }
            
            public projects EndGetProjectsForUser(System.IAsyncResult result) {
                object[] _args = new object[0];
                projects _result = ((projects)(base.EndInvoke("GetProjectsForUser", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// Wrapped operations pass the whole request message as the single argument and get the
            /// whole response message back from EndInvoke.
            /// </summary>
            public System.IAsyncResult BeginGetProcessingStages(GetProcessingStagesRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetProcessingStages", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// Casts the reply to the wrapped response type, which callers unwrap themselves.
            /// </summary>
            public GetProcessingStagesResponse EndGetProcessingStages(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetProcessingStagesResponse _result = ((GetProcessingStagesResponse)(base.EndInvoke("GetProcessingStages", _args, result)));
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
            
            /// <summary>
            /// A single projectId input is sent to GetTemplates.
            /// </summary>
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
            /// projectId and batchTypeId fill a two-element array in declaration order.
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
            /// CloseSession sends the session number as its only input.
            /// </summary>
            public System.IAsyncResult BeginCloseSession(int sessionId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = sessionId;
                System.IAsyncResult _result = base.BeginInvoke("CloseSession", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// No value is returned, but EndInvoke must still be called to complete the exchange
            /// and surface any fault as an exception.
            /// </summary>
            public void EndCloseSession(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("CloseSession", _args, result);
            }
            
            /// <summary>
            /// OpenProject uses a wrapped request message, sent as the only argument.
            /// </summary>
            public System.IAsyncResult BeginOpenProject(OpenProjectRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("OpenProject", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// Returns the wrapped OpenProjectResponse cast from the reply object.
            /// </summary>
            public OpenProjectResponse EndOpenProject(System.IAsyncResult result) {
                object[] _args = new object[0];
                OpenProjectResponse _result = ((OpenProjectResponse)(base.EndInvoke("OpenProject", _args, result)));
                return _result;
            }
        }
    }
}
