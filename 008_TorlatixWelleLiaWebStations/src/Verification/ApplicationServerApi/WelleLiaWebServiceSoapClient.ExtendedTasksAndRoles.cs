/*
 * Exposes batch, task, statistics and role operations of a SOAP service as event-based
 * asynchronous calls on a WCF client. Each public ...Async method packs its arguments into an
 * object array and passes it to ClientBase.InvokeAsync together with three delegates that are
 * created lazily and then cached. The begin delegate unpacks the array by position and starts the
 * channel call, the end delegate finishes the call and wraps the result in a one-element array,
 * and the completion callback turns the library's completion state into the operation's typed
 * ...Completed event. Some operations send their parameters straight to the channel, while others
 * first build a request message with a Body and afterwards unwrap one field from the response
 * Body. The argument order in each packing array must match the indices that the matching OnBegin
 * method reads back.
 */
namespace Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi {
    using System;
    using System.Windows;
    using System.Windows.Browser;
    using System.Windows.Controls;
    using System.Windows.Ink;
    using System.Windows.Media.Animation;
    
    
    public partial class WelleLiaWebServiceSoapClient : System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {
        
        /// <summary>
        /// Builds the request message for AddNewBatchExt: a new request object whose Body carries
        /// all four parameters, then starts the call through the interface's Begin overload that
        /// takes the request object. A fresh request and Body are built on every call, so
        /// overlapping calls never share message objects.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginAddNewBatchExt(int sessionId, int projectId, Batch batch, int ownerId, System.AsyncCallback callback, object asyncState) {
            AddNewBatchExtRequest inValue = new AddNewBatchExtRequest();
            // The Body must exist before any of its fields can be assigned; setting a field on a
            // missing Body would throw NullReferenceException.
            inValue.Body = new AddNewBatchExtRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.projectId = projectId;
            inValue.Body.batch = batch;
            inValue.Body.ownerId = ownerId;
            return ((WelleLiaWebServiceSoap)(this)).BeginAddNewBatchExt(inValue, callback, asyncState);
        }
        
        /// <summary>
        /// Forwards the finishing step to the underlying channel and returns the whole response
        /// message. Because this is an explicit interface member, code in this class reaches it
        /// only through an interface cast.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        AddNewBatchExtResponse WelleLiaWebServiceSoap.EndAddNewBatchExt(System.IAsyncResult result) {
            return base.Channel.EndAddNewBatchExt(result);
        }
        
        /// <summary>
        /// Finishes AddNewBatchExt and unwraps the int that the service placed in the response
        /// Body.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private int EndAddNewBatchExt(System.IAsyncResult result) {
            // The interface cast keeps this method from calling itself. This private method and
            // the interface member share the parameter list (IAsyncResult), so an uncast
            // this.EndAddNewBatchExt(result) would bind to this method and recurse until the stack
            // overflows.
            AddNewBatchExtResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndAddNewBatchExt(result);
            // @return is the Body field named return, escaped with @ because return is a C#
            // keyword.
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Begin delegate handed to InvokeAsync. The library calls it with the array built in
        /// AddNewBatchExtAsync, so indices 0 to 3 must be sessionId, projectId, batch and ownerId,
        /// in that order.
        /// </summary>
        private System.IAsyncResult OnBeginAddNewBatchExt(object[] inValues, System.AsyncCallback callback, object asyncState) {
            // These unboxing casts succeed because AddNewBatchExtAsync boxes typed parameters in
            // exactly this order. If the order changed on one side only, a type mismatch would
            // throw InvalidCastException, and a swap of sessionId and projectId would pass
            // silently because both are int.
            int sessionId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            Batch batch = ((Batch)(inValues[2]));
            int ownerId = ((int)(inValues[3]));
            // Calls the private overload that builds the request message, not the channel
            // directly.
            return this.BeginAddNewBatchExt(sessionId, projectId, batch, ownerId, callback, asyncState);
        }
        
        /// <summary>
        /// End delegate. The library calls it once the operation completes, and the array it
        /// returns becomes the Results of the state passed to OnAddNewBatchExtCompleted. An
        /// exception thrown while finishing the call is delivered as that state's Error rather than
        /// propagating to the caller.
        /// </summary>
        private object[] OnEndAddNewBatchExt(System.IAsyncResult result) {
            int retVal = this.EndAddNewBatchExt(result);
            // The single int result sits at index 0 of the one-element array.
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Completion callback, run through the SendOrPostCallback that InvokeAsync posts to the
        /// synchronization context captured when the call started. As a result, a caller that
        /// started the call on a UI thread receives the event on that thread.
        /// </summary>
        private void OnAddNewBatchExtCompleted(object state) {
            // If no handler is attached, the outcome, including any Error, is dropped without
            // notice.
            if ((this.AddNewBatchExtCompleted != null)) {
                // The state passed by InvokeAsync is its InvokeAsyncCompletedEventArgs, which
                // carries Results, Error, Cancelled and UserState.
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                // The library's fields are passed into the operation-specific event args type, and
                // the sender is this client instance.
                this.AddNewBatchExtCompleted(this, new AddNewBatchExtCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Convenience overload with no user state; handlers see e.UserState as null.
        /// </summary>
        public void AddNewBatchExtAsync(int sessionId, int projectId, Batch batch, int ownerId) {
            this.AddNewBatchExtAsync(sessionId, projectId, batch, ownerId, null);
        }
        
        /// <summary>
        /// Starts AddNewBatchExt and returns without waiting; the result arrives later through
        /// AddNewBatchExtCompleted. userState is passed through untouched and returns as
        /// e.UserState, which lets a caller tell apart several overlapping calls on the same
        /// client.
        /// </summary>
        public void AddNewBatchExtAsync(int sessionId, int projectId, Batch batch, int ownerId, object userState) {
            // The three delegates are created on first use and kept in instance fields. Later
            // calls therefore reuse the same delegate objects instead of allocating new ones each
            // time.
            if ((this.onBeginAddNewBatchExtDelegate == null)) {
                this.onBeginAddNewBatchExtDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginAddNewBatchExt);
            }
            if ((this.onEndAddNewBatchExtDelegate == null)) {
                this.onEndAddNewBatchExtDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndAddNewBatchExt);
            }
            if ((this.onAddNewBatchExtCompletedDelegate == null)) {
                this.onAddNewBatchExtCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnAddNewBatchExtCompleted);
            }
            // This array fixes the argument order that OnBeginAddNewBatchExt reads back by index.
            base.InvokeAsync(this.onBeginAddNewBatchExtDelegate, new object[] {
                        sessionId,
                        projectId,
                        batch,
                        ownerId}, this.onEndAddNewBatchExtDelegate, this.onAddNewBatchExtCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Bare-parameter operation: no request message is built, and the arguments go straight to
        /// the channel's Begin method.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetBatchesExt(int projectId, int sessionId, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetBatchesExt(projectId, sessionId, onlyPrivateBatches, callback, asyncState);
        }
        
        /// <summary>
        /// Returns the service's batches result as it is, with no response Body to unwrap.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        batches WelleLiaWebServiceSoap.EndGetBatchesExt(System.IAsyncResult result) {
            return base.Channel.EndGetBatchesExt(result);
        }
        
        /// <summary>
        /// Unpacks values in the order GetBatchesExtAsync packs them: projectId first, then
        /// sessionId, which is the reverse of the other operations here. Both values are int, so a
        /// mismatch would not throw but would send the two ids swapped.
        /// </summary>
        private System.IAsyncResult OnBeginGetBatchesExt(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int projectId = ((int)(inValues[0]));
            int sessionId = ((int)(inValues[1]));
            bool onlyPrivateBatches = ((bool)(inValues[2]));
            // The cast is needed because the channel-facing Begin member is an explicit interface
            // implementation with no class-level overload.
            return ((WelleLiaWebServiceSoap)(this)).BeginGetBatchesExt(projectId, sessionId, onlyPrivateBatches, callback, asyncState);
        }
        
        /// <summary>
        /// Finishes through the interface member, since this operation has no unwrapping step; the
        /// batches object itself becomes Results[0].
        /// </summary>
        private object[] OnEndGetBatchesExt(System.IAsyncResult result) {
            batches retVal = ((WelleLiaWebServiceSoap)(this)).EndGetBatchesExt(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Same completion pattern as the other operations: no event is raised when no handler is
        /// attached.
        /// </summary>
        private void OnGetBatchesExtCompleted(object state) {
            if ((this.GetBatchesExtCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.GetBatchesExtCompleted(this, new GetBatchesExtCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Overload without user state; it forwards null as userState.
        /// </summary>
        public void GetBatchesExtAsync(int projectId, int sessionId, bool onlyPrivateBatches) {
            this.GetBatchesExtAsync(projectId, sessionId, onlyPrivateBatches, null);
        }
        
        /// <summary>
        /// Starts GetBatchesExt asynchronously and passes onlyPrivateBatches to the service
        /// unchanged.
        /// </summary>
        public void GetBatchesExtAsync(int projectId, int sessionId, bool onlyPrivateBatches, object userState) {
            if ((this.onBeginGetBatchesExtDelegate == null)) {
                this.onBeginGetBatchesExtDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetBatchesExt);
            }
            if ((this.onEndGetBatchesExtDelegate == null)) {
                this.onEndGetBatchesExtDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetBatchesExt);
            }
            if ((this.onGetBatchesExtCompletedDelegate == null)) {
                this.onGetBatchesExtCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetBatchesExtCompleted);
            }
            // The order here must stay projectId, sessionId, onlyPrivateBatches to match the
            // indices read in OnBeginGetBatchesExt.
            base.InvokeAsync(this.onBeginGetBatchesExtDelegate, new object[] {
                        projectId,
                        sessionId,
                        onlyPrivateBatches}, this.onEndGetBatchesExtDelegate, this.onGetBatchesExtCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Forwards GetTaskExt with its five parameters straight to the channel. The service
        /// answers with a plain int, with no response message around it.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetTaskExt(int sessionId, int projectId, int stageType, bool onlyPreprocessedTasks, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetTaskExt(sessionId, projectId, stageType, onlyPreprocessedTasks, onlyPrivateBatches, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        int WelleLiaWebServiceSoap.EndGetTaskExt(System.IAsyncResult result) {
            return base.Channel.EndGetTaskExt(result);
        }
        
        /// <summary>
        /// Indices 0 to 4 mirror the array built in GetTaskExtAsync: sessionId, projectId,
        /// stageType, onlyPreprocessedTasks, onlyPrivateBatches. Any two of the three ints, or the
        /// two bools, could be swapped without a cast failing, so the order must be kept by hand.
        /// </summary>
        private System.IAsyncResult OnBeginGetTaskExt(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            int stageType = ((int)(inValues[2]));
            bool onlyPreprocessedTasks = ((bool)(inValues[3]));
            bool onlyPrivateBatches = ((bool)(inValues[4]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetTaskExt(sessionId, projectId, stageType, onlyPreprocessedTasks, onlyPrivateBatches, callback, asyncState);
        }
        
        /// <summary>
        /// The int result is boxed into a one-element array for the library.
        /// </summary>
        private object[] OnEndGetTaskExt(System.IAsyncResult result) {
            int retVal = ((WelleLiaWebServiceSoap)(this)).EndGetTaskExt(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises GetTaskExtCompleted when the posted completion runs, building the event args from
        /// the library's state.
        /// </summary>
        private void OnGetTaskExtCompleted(object state) {
            if ((this.GetTaskExtCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.GetTaskExtCompleted(this, new GetTaskExtCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Overload without user state; it forwards null.
        /// </summary>
        public void GetTaskExtAsync(int sessionId, int projectId, int stageType, bool onlyPreprocessedTasks, bool onlyPrivateBatches) {
            this.GetTaskExtAsync(sessionId, projectId, stageType, onlyPreprocessedTasks, onlyPrivateBatches, null);
        }
        
        /// <summary>
        /// Starts GetTaskExt. The three delegates are created on the first call and cached for
        /// reuse.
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
            // The array order must match the indices read in OnBeginGetTaskExt.
            base.InvokeAsync(this.onBeginGetTaskExtDelegate, new object[] {
                        sessionId,
                        projectId,
                        stageType,
                        onlyPreprocessedTasks,
                        onlyPrivateBatches}, this.onEndGetTaskExtDelegate, this.onGetTaskExtCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Works like GetTaskExt but takes a stageIds object instead of a single stageType int. The
        /// object is passed to the channel without being inspected.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetTaskByStageIdExt(int sessionId, int projectId, stageIds stageIds, bool onlyPreprocessedTasks, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetTaskByStageIdExt(sessionId, projectId, stageIds, onlyPreprocessedTasks, onlyPrivateBatches, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        int WelleLiaWebServiceSoap.EndGetTaskByStageIdExt(System.IAsyncResult result) {
            return base.Channel.EndGetTaskByStageIdExt(result);
        }
        
        /// <summary>
        /// Index 2 holds the stageIds object.
        /// </summary>
        private System.IAsyncResult OnBeginGetTaskByStageIdExt(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            // This cast is a reference conversion, so a null element passes through unchanged;
            // only an element of another type would throw.
            stageIds stageIds = ((stageIds)(inValues[2]));
            bool onlyPreprocessedTasks = ((bool)(inValues[3]));
            bool onlyPrivateBatches = ((bool)(inValues[4]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetTaskByStageIdExt(sessionId, projectId, stageIds, onlyPreprocessedTasks, onlyPrivateBatches, callback, asyncState);
        }
        
        /// <summary>
        /// Boxes the int result at index 0.
        /// </summary>
        private object[] OnEndGetTaskByStageIdExt(System.IAsyncResult result) {
            int retVal = ((WelleLiaWebServiceSoap)(this)).EndGetTaskByStageIdExt(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises GetTaskByStageIdExtCompleted only when a handler is attached.
        /// </summary>
        private void OnGetTaskByStageIdExtCompleted(object state) {
            if ((this.GetTaskByStageIdExtCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.GetTaskByStageIdExtCompleted(this, new GetTaskByStageIdExtCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Overload without user state; it forwards null.
        /// </summary>
        public void GetTaskByStageIdExtAsync(int sessionId, int projectId, stageIds stageIds, bool onlyPreprocessedTasks, bool onlyPrivateBatches) {
            this.GetTaskByStageIdExtAsync(sessionId, projectId, stageIds, onlyPreprocessedTasks, onlyPrivateBatches, null);
        }
        
        /// <summary>
        /// Starts GetTaskByStageIdExt, creating and caching its three delegates on first use.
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
            // The order sessionId, projectId, stageIds, onlyPreprocessedTasks, onlyPrivateBatches
            // must match OnBeginGetTaskByStageIdExt.
            base.InvokeAsync(this.onBeginGetTaskByStageIdExtDelegate, new object[] {
                        sessionId,
                        projectId,
                        stageIds,
                        onlyPreprocessedTasks,
                        onlyPrivateBatches}, this.onEndGetTaskByStageIdExtDelegate, this.onGetTaskByStageIdExtCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Channel-facing member for GetAvailableTasksExt. Unlike the bare-parameter operations
        /// above, it takes the whole request message.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetAvailableTasksExt(GetAvailableTasksExtRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetAvailableTasksExt(request, callback, asyncState);
        }
        
        /// <summary>
        /// Builds the request message: creates the request and its Body, copies the four parameters
        /// into Body fields, then starts the call. The interface overload is reachable only through
        /// the cast, because this private method shares its name with the interface member but not
        /// its parameters.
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
        
        /// <summary>
        /// Returns the full response message; the private EndGetAvailableTasksExt below unwraps it.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetAvailableTasksExtResponse WelleLiaWebServiceSoap.EndGetAvailableTasksExt(System.IAsyncResult result) {
            return base.Channel.EndGetAvailableTasksExt(result);
        }
        
        /// <summary>
        /// Returns the TaskListExt held in the response Body's return field.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private TaskListExt EndGetAvailableTasksExt(System.IAsyncResult result) {
            // The same recursion guard as for AddNewBatchExt applies here: this method and the
            // interface member both take only an IAsyncResult, so the cast is what selects the
            // channel-facing member.
            GetAvailableTasksExtResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetAvailableTasksExt(result);
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Reads indices 0 to 3 in the order GetAvailableTasksExtAsync packs them, then calls the
        /// overload that builds the request message.
        /// </summary>
        private System.IAsyncResult OnBeginGetAvailableTasksExt(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            int processingStage = ((int)(inValues[2]));
            bool onlyPrivateBatches = ((bool)(inValues[3]));
            return this.BeginGetAvailableTasksExt(sessionId, projectId, processingStage, onlyPrivateBatches, callback, asyncState);
        }
        
        /// <summary>
        /// Uses the unwrapping End method, so Results[0] holds the TaskListExt, not the response
        /// message.
        /// </summary>
        private object[] OnEndGetAvailableTasksExt(System.IAsyncResult result) {
            TaskListExt retVal = this.EndGetAvailableTasksExt(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises GetAvailableTasksExtCompleted only when a handler is attached.
        /// </summary>
        private void OnGetAvailableTasksExtCompleted(object state) {
            if ((this.GetAvailableTasksExtCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.GetAvailableTasksExtCompleted(this, new GetAvailableTasksExtCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Overload without user state; it forwards null.
        /// </summary>
        public void GetAvailableTasksExtAsync(int sessionId, int projectId, int processingStage, bool onlyPrivateBatches) {
            this.GetAvailableTasksExtAsync(sessionId, projectId, processingStage, onlyPrivateBatches, null);
        }
        
        /// <summary>
        /// Starts GetAvailableTasksExt without waiting; the task list arrives through
        /// GetAvailableTasksExtCompleted.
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
            // The order sessionId, projectId, processingStage, onlyPrivateBatches must match
            // OnBeginGetAvailableTasksExt.
            base.InvokeAsync(this.onBeginGetAvailableTasksExtDelegate, new object[] {
                        sessionId,
                        projectId,
                        processingStage,
                        onlyPrivateBatches}, this.onEndGetAvailableTasksExtDelegate, this.onGetAvailableTasksExtCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Channel-facing member that takes the whole GetAvailableTasksByStageIdExt request
        /// message.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetAvailableTasksByStageIdExt(GetAvailableTasksByStageIdExtRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetAvailableTasksByStageIdExt(request, callback, asyncState);
        }
        
        /// <summary>
        /// Same as BeginGetAvailableTasksExt, except that a stageIds object replaces the single
        /// processingStage int in the Body.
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
        /// Returns the response message for the private End method below to unwrap.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetAvailableTasksByStageIdExtResponse WelleLiaWebServiceSoap.EndGetAvailableTasksByStageIdExt(System.IAsyncResult result) {
            return base.Channel.EndGetAvailableTasksByStageIdExt(result);
        }
        
        /// <summary>
        /// Unwraps the TaskListExt from the Body; the interface cast again keeps this method from
        /// calling itself.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private TaskListExt EndGetAvailableTasksByStageIdExt(System.IAsyncResult result) {
            GetAvailableTasksByStageIdExtResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetAvailableTasksByStageIdExt(result);
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Index 2 is the stageIds reference; a null value passes the cast unchanged.
        /// </summary>
        private System.IAsyncResult OnBeginGetAvailableTasksByStageIdExt(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            stageIds stageIds = ((stageIds)(inValues[2]));
            bool onlyPrivateBatches = ((bool)(inValues[3]));
            return this.BeginGetAvailableTasksByStageIdExt(sessionId, projectId, stageIds, onlyPrivateBatches, callback, asyncState);
        }
        
        /// <summary>
        /// Results[0] is the unwrapped TaskListExt.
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
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.GetAvailableTasksByStageIdExtCompleted(this, new GetAvailableTasksByStageIdExtCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Overload without user state; it forwards null.
        /// </summary>
        public void GetAvailableTasksByStageIdExtAsync(int sessionId, int projectId, stageIds stageIds, bool onlyPrivateBatches) {
            this.GetAvailableTasksByStageIdExtAsync(sessionId, projectId, stageIds, onlyPrivateBatches, null);
        }
        
        /// <summary>
        /// Starts GetAvailableTasksByStageIdExt, creating and caching its three delegates on first
        /// use.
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
            // The array order must match the indices read in OnBeginGetAvailableTasksByStageIdExt.
            base.InvokeAsync(this.onBeginGetAvailableTasksByStageIdExtDelegate, new object[] {
                        sessionId,
                        projectId,
                        stageIds,
                        onlyPrivateBatches}, this.onEndGetAvailableTasksByStageIdExtDelegate, this.onGetAvailableTasksByStageIdExtCompletedDelegate, userState);
        }
        
        /// <summary>
        /// GetUserStatistics uses a request message like the task-list operations, but its answer
        /// sits in the Body field userStat rather than return.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetUserStatistics(GetUserStatisticsRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetUserStatistics(request, callback, asyncState);
        }
        
        /// <summary>
        /// Copies userId, fromDate and toDate into the Body unchanged. This code does not check
        /// that fromDate comes before toDate.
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
        
        /// <summary>
        /// Returns the whole response message.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetUserStatisticsResponse WelleLiaWebServiceSoap.EndGetUserStatistics(System.IAsyncResult result) {
            return base.Channel.EndGetUserStatistics(result);
        }
        
        /// <summary>
        /// Unwraps the UserStatistics object from the response Body.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private UserStatistics EndGetUserStatistics(System.IAsyncResult result) {
            GetUserStatisticsResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetUserStatistics(result);
            // The field read here is userStat, not the return field used by the other wrapped
            // responses.
            return retVal.Body.userStat;
        }
        
        /// <summary>
        /// Unpacks userId, fromDate and toDate from indices 0 to 2.
        /// </summary>
        private System.IAsyncResult OnBeginGetUserStatistics(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int userId = ((int)(inValues[0]));
            // Indices 1 and 2 must hold boxed longs. GetUserStatisticsAsync takes long parameters,
            // so an int argument is widened before boxing; an int boxed into this array some other
            // way would fail to unbox as long and throw InvalidCastException.
            long fromDate = ((long)(inValues[1]));
            long toDate = ((long)(inValues[2]));
            return this.BeginGetUserStatistics(userId, fromDate, toDate, callback, asyncState);
        }
        
        /// <summary>
        /// Results[0] is the unwrapped UserStatistics object.
        /// </summary>
        private object[] OnEndGetUserStatistics(System.IAsyncResult result) {
            UserStatistics retVal = this.EndGetUserStatistics(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises GetUserStatisticsCompleted only when a handler is attached.
        /// </summary>
        private void OnGetUserStatisticsCompleted(object state) {
            if ((this.GetUserStatisticsCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.GetUserStatisticsCompleted(this, new GetUserStatisticsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Overload without user state; it forwards null.
        /// </summary>
        public void GetUserStatisticsAsync(int userId, long fromDate, long toDate) {
            this.GetUserStatisticsAsync(userId, fromDate, toDate, null);
        }
        
        /// <summary>
        /// Starts GetUserStatistics, creating and caching its three delegates on first use.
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
            // Keeps userId, fromDate, toDate in the order OnBeginGetUserStatistics expects.
            base.InvokeAsync(this.onBeginGetUserStatisticsDelegate, new object[] {
                        userId,
                        fromDate,
                        toDate}, this.onEndGetUserStatisticsDelegate, this.onGetUserStatisticsCompletedDelegate, userState);
        }
        
        /// <summary>
        /// GetRoles takes only projectId, with no session id, and goes straight to the channel.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetRoles(int projectId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetRoles(projectId, callback, asyncState);
        }
        
        /// <summary>
        /// Returns the roles object without unwrapping it.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        roles WelleLiaWebServiceSoap.EndGetRoles(System.IAsyncResult result) {
            return base.Channel.EndGetRoles(result);
        }
        
        /// <summary>
        /// The single argument at index 0 matches the one-element array built in GetRolesAsync.
        /// </summary>
        private System.IAsyncResult OnBeginGetRoles(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int projectId = ((int)(inValues[0]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetRoles(projectId, callback, asyncState);
        }
        
        /// <summary>
        /// Results[0] is the roles object.
        /// </summary>
        private object[] OnEndGetRoles(System.IAsyncResult result) {
            roles retVal = ((WelleLiaWebServiceSoap)(this)).EndGetRoles(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises GetRolesCompleted only when a handler is attached.
        /// </summary>
        private void OnGetRolesCompleted(object state) {
            if ((this.GetRolesCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.GetRolesCompleted(this, new GetRolesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Overload without user state; it forwards null.
        /// </summary>
        public void GetRolesAsync(int projectId) {
            this.GetRolesAsync(projectId, null);
        }
        
        /// <summary>
        /// Starts GetRoles, creating and caching its three delegates on first use.
        /// </summary>
        public void GetRolesAsync(int projectId, object userState) {
            if ((this.onBeginGetRolesDelegate == null)) {
                this.onBeginGetRolesDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetRoles);
            }
            if ((this.onEndGetRolesDelegate == null)) {
                this.onEndGetRolesDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetRoles);
            }
            if ((this.onGetRolesCompletedDelegate == null)) {
                this.onGetRolesCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetRolesCompleted);
            }
            // A one-element array; OnBeginGetRoles reads it at index 0.
            base.InvokeAsync(this.onBeginGetRolesDelegate, new object[] {
                        projectId}, this.onEndGetRolesDelegate, this.onGetRolesCompletedDelegate, userState);
        }
        
        /// <summary>
        /// GetUserRoles has the same shape as GetRoles, projectId in and roles out, but calls a
        /// separate channel operation.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetUserRoles(int projectId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetUserRoles(projectId, callback, asyncState);
        }
        
        /// <summary>
        /// Returns the roles object from the channel unchanged.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        roles WelleLiaWebServiceSoap.EndGetUserRoles(System.IAsyncResult result) {
            return base.Channel.EndGetUserRoles(result);
        }
        
        /// <summary>
        /// Unpacks projectId from index 0 and starts GetUserRoles through the interface member.
        /// </summary>
        private System.IAsyncResult OnBeginGetUserRoles(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int projectId = ((int)(inValues[0]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetUserRoles(projectId, callback, asyncState);
        }
    }
}
