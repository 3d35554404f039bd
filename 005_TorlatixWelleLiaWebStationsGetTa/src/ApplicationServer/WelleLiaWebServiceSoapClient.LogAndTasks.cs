/*
 * Adds event-based asynchronous calls to a WCF SOAP client, layered over the Begin/End pairs of
 * the service contract, for writing log records and for finding, reading, creating and opening
 * tasks. Each public XAsync method lazily builds three delegates, boxes its arguments into an
 * object array in a fixed order and hands everything to ClientBase.InvokeAsync. The OnBeginX
 * delegate unboxes that array by position and starts the call, OnEndX finishes it and packs any
 * result into an array, and OnXCompleted turns the base class's completion state into the typed
 * XCompleted event. Operations whose contract uses request and response message types first wrap
 * plain parameters into a Request with a Body and afterwards unwrap Body.@return, while the other
 * operations pass their parameters straight to the channel. The cached delegate fields belong to
 * the client instance and are reused by every later call of the same operation.
 */
using System;
namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer
{
    using System.ServiceModel;
    
    
    public partial class WelleLiaWebServiceSoapClient : System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap {
        
        /// <summary>
        /// Starts a GetAttachmentNames call without blocking; the outcome arrives later through the
        /// completion delegate, and userState is handed back unchanged in the completion arguments
        /// so the caller can tell overlapping calls apart.
        /// </summary>
        public void GetAttachmentNamesAsync(int type, int objectId, int batchId, int projectId, object userState) {
            // Each delegate is created only on the first call and kept in its field, so later
            // calls reuse the same instance instead of allocating three new delegates every time.
            if ((this.onBeginGetAttachmentNamesDelegate == null)) {
                this.onBeginGetAttachmentNamesDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetAttachmentNames);
            }
            if ((this.onEndGetAttachmentNamesDelegate == null)) {
                this.onEndGetAttachmentNamesDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetAttachmentNames);
            }
            if ((this.onGetAttachmentNamesCompletedDelegate == null)) {
                this.onGetAttachmentNamesCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetAttachmentNamesCompleted);
            }
            // The four values are boxed in the order type, objectId, batchId, projectId, and the
            // begin delegate reads them back by that same index, so adding or reordering a
            // parameter means changing both places together.
            base.InvokeAsync(this.onBeginGetAttachmentNamesDelegate, new object[] {
                        type,
                        objectId,
                        batchId,
                        projectId}, this.onEndGetAttachmentNamesDelegate, this.onGetAttachmentNamesCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Explicit interface implementation that forwards to the channel proxy; hidden from the
        /// editor's default member list because callers are meant to use WriteToLogAsync instead.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginWriteToLog(long clientTime, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.records records, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginWriteToLog(clientTime, records, callback, asyncState);
        }
        
        /// <summary>
        /// Completes the channel call started by BeginWriteToLog; any fault raised by the service
        /// surfaces here as an exception, which InvokeAsync captures and reports through the
        /// completion arguments.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndWriteToLog(System.IAsyncResult result) {
            base.Channel.EndWriteToLog(result);
        }
        
        /// <summary>
        /// Begin delegate for WriteToLogAsync; index 0 holds the client time and index 1 the
        /// records, matching the array built in WriteToLogAsync.
        /// </summary>
        private System.IAsyncResult OnBeginWriteToLog(object[] inValues, System.AsyncCallback callback, object asyncState) {
            // Unboxing requires the stored object to be exactly a long; WriteToLogAsync boxes its
            // typed long parameter, so the cast holds as long as both sides stay in step.
            long clientTime = ((long)(inValues[0]));
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.records records = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.records)(inValues[1]));
            // Casting this to the contract interface is the only way to reach the explicit
            // implementation above, which in turn calls the channel.
            return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).BeginWriteToLog(clientTime, records, callback, asyncState);
        }
        
        /// <summary>
        /// End delegate for WriteToLog; the operation has no return value, so there is nothing to
        /// pack.
        /// </summary>
        private object[] OnEndWriteToLog(System.IAsyncResult result) {
            ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndWriteToLog(result);
            // Returning null rather than an array means the completion state carries no Results,
            // which is why OnWriteToLogCompleted builds plain AsyncCompletedEventArgs without a
            // result slot.
            return null;
        }
        
        /// <summary>
        /// Runs when InvokeAsync posts the completion; state is the base class's
        /// InvokeAsyncCompletedEventArgs holding the error, cancellation flag and user state.
        /// </summary>
        private void OnWriteToLogCompleted(object state) {
            // With no subscriber the completion is simply dropped, including any error the call
            // produced, so a caller that must learn of failures has to subscribe before starting
            // the call.
            if ((this.WriteToLogCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                // Only error, cancellation and user state are passed on, since WriteToLog produces
                // no result value.
                this.WriteToLogCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Convenience overload that starts the call with a null user state.
        /// </summary>
        public void WriteToLogAsync(long clientTime, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.records records) {
            this.WriteToLogAsync(clientTime, records, null);
        }
        
        /// <summary>
        /// Starts WriteToLog asynchronously; the delegates are cached on first use and the two
        /// arguments are boxed as clientTime at index 0 and records at index 1.
        /// </summary>
        public void WriteToLogAsync(long clientTime, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.records records, object userState) {
            if ((this.onBeginWriteToLogDelegate == null)) {
                this.onBeginWriteToLogDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginWriteToLog);
            }
            if ((this.onEndWriteToLogDelegate == null)) {
                this.onEndWriteToLogDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndWriteToLog);
            }
            if ((this.onWriteToLogCompletedDelegate == null)) {
                this.onWriteToLogCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnWriteToLogCompleted);
            }
            // InvokeAsync calls the begin delegate, then on completion the end delegate, and
            // finally posts the completion delegate with the collected results, error and
            // userState.
            base.InvokeAsync(this.onBeginWriteToLogDelegate, new object[] {
                        clientTime,
                        records}, this.onEndWriteToLogDelegate, this.onWriteToLogCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Explicit interface implementation taking the message-contract request; it forwards
        /// unchanged to the channel proxy.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginGetAvailableTasks(Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetAvailableTasksRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetAvailableTasks(request, callback, asyncState);
        }
        
        /// <summary>
        /// Wraps the three plain parameters into a GetAvailableTasksRequest so that
        /// OnBeginGetAvailableTasks can work with simple values while the contract expects a
        /// request message.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetAvailableTasks(int sessionId, int projectId, int processingStage, System.AsyncCallback callback, object asyncState) {
            // The Body must be created before its fields are set; a new request has no Body to
            // fill in.
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetAvailableTasksRequest inValue = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetAvailableTasksRequest();
            inValue.Body = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetAvailableTasksRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.projectId = projectId;
            inValue.Body.processingStage = processingStage;
            // Calls the explicit interface method through a cast, because this private overload
            // has the same name but a different signature and would otherwise not reach the
            // channel.
            return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).BeginGetAvailableTasks(inValue, callback, asyncState);
        }
        
        /// <summary>
        /// Finishes the channel call and returns the whole response message, including its Body
        /// wrapper.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetAvailableTasksResponse Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndGetAvailableTasks(System.IAsyncResult result) {
            return base.Channel.EndGetAvailableTasks(result);
        }
        
        /// <summary>
        /// Unwraps the response message so that callers get the TaskList directly; it reads Body
        /// without a check, so it relies on the response carrying a Body.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.TaskList EndGetAvailableTasks(System.IAsyncResult result) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetAvailableTasksResponse retVal = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndGetAvailableTasks(result);
            // The value in Body.@return is passed on as is, so whatever the service returned,
            // including null, reaches the completion event unchanged.
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Begin delegate for GetAvailableTasksAsync; positions 0, 1 and 2 hold sessionId,
        /// projectId and processingStage, in the order GetAvailableTasksAsync boxed them.
        /// </summary>
        private System.IAsyncResult OnBeginGetAvailableTasks(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            int processingStage = ((int)(inValues[2]));
            // Goes through the private wrapping overload so that the request message is built
            // before the channel call starts.
            return this.BeginGetAvailableTasks(sessionId, projectId, processingStage, callback, asyncState);
        }
        
        /// <summary>
        /// Returns the TaskList as the single element of the result array; the typed event
        /// arguments later read it from that first position.
        /// </summary>
        private object[] OnEndGetAvailableTasks(System.IAsyncResult result) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.TaskList retVal = this.EndGetAvailableTasks(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Converts the base class's completion state into GetAvailableTasksCompletedEventArgs,
        /// passing the one-element Results array alongside error, cancellation and user state.
        /// </summary>
        private void OnGetAvailableTasksCompleted(object state) {
            if ((this.GetAvailableTasksCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                // No handler means nothing is raised and the result is discarded.
                this.GetAvailableTasksCompleted(this, new GetAvailableTasksCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Convenience overload that starts the call with a null user state.
        /// </summary>
        public void GetAvailableTasksAsync(int sessionId, int projectId, int processingStage) {
            this.GetAvailableTasksAsync(sessionId, projectId, processingStage, null);
        }
        
        /// <summary>
        /// Starts GetAvailableTasks asynchronously; the delegates are created once per client
        /// instance and reused by later calls.
        /// </summary>
        public void GetAvailableTasksAsync(int sessionId, int projectId, int processingStage, object userState) {
            if ((this.onBeginGetAvailableTasksDelegate == null)) {
                this.onBeginGetAvailableTasksDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetAvailableTasks);
            }
            if ((this.onEndGetAvailableTasksDelegate == null)) {
                this.onEndGetAvailableTasksDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetAvailableTasks);
            }
            if ((this.onGetAvailableTasksCompletedDelegate == null)) {
                this.onGetAvailableTasksCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetAvailableTasksCompleted);
            }
            // The array order sessionId, projectId, processingStage must match the indexes read in
            // OnBeginGetAvailableTasks, otherwise values land in the wrong request fields.
            base.InvokeAsync(this.onBeginGetAvailableTasksDelegate, new object[] {
                        sessionId,
                        projectId,
                        processingStage}, this.onEndGetAvailableTasksDelegate, this.onGetAvailableTasksCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Explicit interface implementation for the stage-id variant; it forwards the request
        /// message to the channel unchanged.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginGetAvailableTasksByStageId(Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetAvailableTasksByStageIdRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetAvailableTasksByStageId(request, callback, asyncState);
        }
        
        /// <summary>
        /// Builds a GetAvailableTasksByStageIdRequest from plain values; it differs from the
        /// GetAvailableTasks wrapper only in carrying a stageIds object instead of a single
        /// processing stage.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetAvailableTasksByStageId(int sessionId, int projectId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.stageIds stageIds, System.AsyncCallback callback, object asyncState) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetAvailableTasksByStageIdRequest inValue = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetAvailableTasksByStageIdRequest();
            inValue.Body = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetAvailableTasksByStageIdRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.projectId = projectId;
            // The stageIds reference is stored as given, with no check for null or empty content
            // before it is sent.
            inValue.Body.stageIds = stageIds;
            return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).BeginGetAvailableTasksByStageId(inValue, callback, asyncState);
        }
        
        /// <summary>
        /// Finishes the stage-id call and returns the full response message.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetAvailableTasksByStageIdResponse Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndGetAvailableTasksByStageId(System.IAsyncResult result) {
            return base.Channel.EndGetAvailableTasksByStageId(result);
        }
        
        /// <summary>
        /// Unwraps the TaskList from the response Body so the completion event carries the list
        /// itself rather than the message.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.TaskList EndGetAvailableTasksByStageId(System.IAsyncResult result) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetAvailableTasksByStageIdResponse retVal = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndGetAvailableTasksByStageId(result);
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Begin delegate for GetAvailableTasksByStageIdAsync; index 2 holds the stageIds object,
        /// which the cast expects to be of exactly that type or null.
        /// </summary>
        private System.IAsyncResult OnBeginGetAvailableTasksByStageId(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            // A reference-type cast lets a null stageIds through, so a missing value is passed on
            // to the request rather than failing here.
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.stageIds stageIds = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.stageIds)(inValues[2]));
            return this.BeginGetAvailableTasksByStageId(sessionId, projectId, stageIds, callback, asyncState);
        }
        
        /// <summary>
        /// Packs the unwrapped TaskList as the sole element of the result array.
        /// </summary>
        private object[] OnEndGetAvailableTasksByStageId(System.IAsyncResult result) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.TaskList retVal = this.EndGetAvailableTasksByStageId(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises GetAvailableTasksByStageIdCompleted when a handler is attached, carrying Results
        /// together with error, cancellation and user state.
        /// </summary>
        private void OnGetAvailableTasksByStageIdCompleted(object state) {
            if ((this.GetAvailableTasksByStageIdCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.GetAvailableTasksByStageIdCompleted(this, new GetAvailableTasksByStageIdCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Convenience overload that starts the call with a null user state.
        /// </summary>
        public void GetAvailableTasksByStageIdAsync(int sessionId, int projectId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.stageIds stageIds) {
            this.GetAvailableTasksByStageIdAsync(sessionId, projectId, stageIds, null);
        }
        
        /// <summary>
        /// Starts the stage-id query asynchronously using cached delegates created on first use.
        /// </summary>
        public void GetAvailableTasksByStageIdAsync(int sessionId, int projectId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.stageIds stageIds, object userState) {
            if ((this.onBeginGetAvailableTasksByStageIdDelegate == null)) {
                this.onBeginGetAvailableTasksByStageIdDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetAvailableTasksByStageId);
            }
            if ((this.onEndGetAvailableTasksByStageIdDelegate == null)) {
                this.onEndGetAvailableTasksByStageIdDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetAvailableTasksByStageId);
            }
            if ((this.onGetAvailableTasksByStageIdCompletedDelegate == null)) {
                this.onGetAvailableTasksByStageIdCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetAvailableTasksByStageIdCompleted);
            }
            // Index order sessionId, projectId, stageIds must agree with
            // OnBeginGetAvailableTasksByStageId.
            base.InvokeAsync(this.onBeginGetAvailableTasksByStageIdDelegate, new object[] {
                        sessionId,
                        projectId,
                        stageIds}, this.onEndGetAvailableTasksByStageIdDelegate, this.onGetAvailableTasksByStageIdCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Explicit interface implementation forwarding the GetTaskInfo request message to the
        /// channel.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginGetTaskInfo(Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetTaskInfoRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetTaskInfo(request, callback, asyncState);
        }
        
        /// <summary>
        /// Wraps a single task id into the request message that the contract requires.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetTaskInfo(int taskId, System.AsyncCallback callback, object asyncState) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetTaskInfoRequest inValue = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetTaskInfoRequest();
            inValue.Body = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetTaskInfoRequestBody();
            inValue.Body.taskId = taskId;
            // Reaches the explicit interface member through a cast, since the name is shared with
            // this private overload.
            return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).BeginGetTaskInfo(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetTaskInfoResponse Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndGetTaskInfo(System.IAsyncResult result) {
            return base.Channel.EndGetTaskInfo(result);
        }
        
        /// <summary>
        /// Unwraps the Task from the response Body for the completion event.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.Task EndGetTaskInfo(System.IAsyncResult result) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetTaskInfoResponse retVal = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndGetTaskInfo(result);
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Begin delegate for GetTaskInfoAsync; the array has one element, the task id at index 0.
        /// </summary>
        private System.IAsyncResult OnBeginGetTaskInfo(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int taskId = ((int)(inValues[0]));
            return this.BeginGetTaskInfo(taskId, callback, asyncState);
        }
        
        /// <summary>
        /// Returns the Task as the only element of the result array.
        /// </summary>
        private object[] OnEndGetTaskInfo(System.IAsyncResult result) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.Task retVal = this.EndGetTaskInfo(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises GetTaskInfoCompleted when a handler is attached; otherwise the result and any
        /// error are dropped.
        /// </summary>
        private void OnGetTaskInfoCompleted(object state) {
            if ((this.GetTaskInfoCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.GetTaskInfoCompleted(this, new GetTaskInfoCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Convenience overload that starts the call with a null user state.
        /// </summary>
        public void GetTaskInfoAsync(int taskId) {
            this.GetTaskInfoAsync(taskId, null);
        }
        
        /// <summary>
        /// Starts GetTaskInfo asynchronously; the three delegates are created on the first call and
        /// kept for reuse.
        /// </summary>
        public void GetTaskInfoAsync(int taskId, object userState) {
            if ((this.onBeginGetTaskInfoDelegate == null)) {
                this.onBeginGetTaskInfoDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetTaskInfo);
            }
            if ((this.onEndGetTaskInfoDelegate == null)) {
                this.onEndGetTaskInfoDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetTaskInfo);
            }
            if ((this.onGetTaskInfoCompletedDelegate == null)) {
                this.onGetTaskInfoCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetTaskInfoCompleted);
            }
            // The task id alone is boxed at index 0, matching OnBeginGetTaskInfo.
            base.InvokeAsync(this.onBeginGetTaskInfoDelegate, new object[] {
                        taskId}, this.onEndGetTaskInfoDelegate, this.onGetTaskInfoCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Explicit interface implementation forwarding the GetTaskInfoExt request message to the
        /// channel.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginGetTaskInfoExt(Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetTaskInfoExtRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetTaskInfoExt(request, callback, asyncState);
        }
        
        /// <summary>
        /// Same wrapping as BeginGetTaskInfo, but builds the Ext request type, whose response
        /// carries a TaskExt instead of a Task.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetTaskInfoExt(int taskId, System.AsyncCallback callback, object asyncState) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetTaskInfoExtRequest inValue = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetTaskInfoExtRequest();
            inValue.Body = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetTaskInfoExtRequestBody();
            inValue.Body.taskId = taskId;
            return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).BeginGetTaskInfoExt(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetTaskInfoExtResponse Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndGetTaskInfoExt(System.IAsyncResult result) {
            return base.Channel.EndGetTaskInfoExt(result);
        }
        
        /// <summary>
        /// Unwraps the TaskExt from the response Body so the completion event receives it directly.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.TaskExt EndGetTaskInfoExt(System.IAsyncResult result) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetTaskInfoExtResponse retVal = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndGetTaskInfoExt(result);
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Begin delegate for GetTaskInfoExtAsync; reads the task id from index 0.
        /// </summary>
        private System.IAsyncResult OnBeginGetTaskInfoExt(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int taskId = ((int)(inValues[0]));
            return this.BeginGetTaskInfoExt(taskId, callback, asyncState);
        }
        
        /// <summary>
        /// Returns the TaskExt as the single element of the result array.
        /// </summary>
        private object[] OnEndGetTaskInfoExt(System.IAsyncResult result) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.TaskExt retVal = this.EndGetTaskInfoExt(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises GetTaskInfoExtCompleted when a handler is attached, carrying Results with error,
        /// cancellation and user state.
        /// </summary>
        private void OnGetTaskInfoExtCompleted(object state) {
            if ((this.GetTaskInfoExtCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.GetTaskInfoExtCompleted(this, new GetTaskInfoExtCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Convenience overload that starts the call with a null user state.
        /// </summary>
        public void GetTaskInfoExtAsync(int taskId) {
            this.GetTaskInfoExtAsync(taskId, null);
        }
        
        /// <summary>
        /// Starts GetTaskInfoExt asynchronously with delegates cached on first use.
        /// </summary>
        public void GetTaskInfoExtAsync(int taskId, object userState) {
            if ((this.onBeginGetTaskInfoExtDelegate == null)) {
                this.onBeginGetTaskInfoExtDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetTaskInfoExt);
            }
            if ((this.onEndGetTaskInfoExtDelegate == null)) {
                this.onEndGetTaskInfoExtDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetTaskInfoExt);
            }
            if ((this.onGetTaskInfoExtCompletedDelegate == null)) {
                this.onGetTaskInfoExtCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetTaskInfoExtCompleted);
            }
            base.InvokeAsync(this.onBeginGetTaskInfoExtDelegate, new object[] {
                        taskId}, this.onEndGetTaskInfoExtDelegate, this.onGetTaskInfoExtCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Explicit interface implementation forwarding the CreateTask request message to the
        /// channel.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginCreateTask(Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.CreateTaskRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginCreateTask(request, callback, asyncState);
        }
        
        /// <summary>
        /// Copies all seven plain parameters into a new CreateTaskRequest body, one field per
        /// parameter, before starting the channel call.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginCreateTask(int sessionId, int stageExternalId, int priority, string comment, int userId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.docIds docIds, bool setAsCurrentTask, System.AsyncCallback callback, object asyncState) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.CreateTaskRequest inValue = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.CreateTaskRequest();
            inValue.Body = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.CreateTaskRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.stageExternalId = stageExternalId;
            inValue.Body.priority = priority;
            inValue.Body.comment = comment;
            inValue.Body.userId = userId;
            inValue.Body.docIds = docIds;
            // comment and docIds are reference values stored without checks, so null for either
            // one is sent on as null.
            inValue.Body.setAsCurrentTask = setAsCurrentTask;
            return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).BeginCreateTask(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.CreateTaskResponse Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndCreateTask(System.IAsyncResult result) {
            return base.Channel.EndCreateTask(result);
        }
        
        /// <summary>
        /// Unwraps the int that the service returns in the response Body.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private int EndCreateTask(System.IAsyncResult result) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.CreateTaskResponse retVal = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndCreateTask(result);
            // The returned int is passed on unchanged; no particular value is treated as failure
            // here.
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Begin delegate for CreateTaskAsync; it reads seven values by position, and each cast
        /// must match the type boxed at that index in CreateTaskAsync.
        /// </summary>
        private System.IAsyncResult OnBeginCreateTask(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int stageExternalId = ((int)(inValues[1]));
            int priority = ((int)(inValues[2]));
            // For example, index 3 must hold a string or null; a value of another type would throw
            // InvalidCastException here instead of starting the call.
            string comment = ((string)(inValues[3]));
            int userId = ((int)(inValues[4]));
            // docIds at index 5 is cast as a reference type, so null passes through to the
            // request.
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.docIds docIds = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.docIds)(inValues[5]));
            bool setAsCurrentTask = ((bool)(inValues[6]));
            return this.BeginCreateTask(sessionId, stageExternalId, priority, comment, userId, docIds, setAsCurrentTask, callback, asyncState);
        }
        
        /// <summary>
        /// Boxes the returned int into the single-element result array read by
        /// CreateTaskCompletedEventArgs.
        /// </summary>
        private object[] OnEndCreateTask(System.IAsyncResult result) {
            int retVal = this.EndCreateTask(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises CreateTaskCompleted when a handler is attached; without one the result and any
        /// error are lost.
        /// </summary>
        private void OnCreateTaskCompleted(object state) {
            if ((this.CreateTaskCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.CreateTaskCompleted(this, new CreateTaskCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Convenience overload that starts the call with a null user state.
        /// </summary>
        public void CreateTaskAsync(int sessionId, int stageExternalId, int priority, string comment, int userId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.docIds docIds, bool setAsCurrentTask) {
            this.CreateTaskAsync(sessionId, stageExternalId, priority, comment, userId, docIds, setAsCurrentTask, null);
        }
        
        /// <summary>
        /// Starts CreateTask asynchronously; delegates are created once and the seven arguments are
        /// boxed in a fixed order.
        /// </summary>
        public void CreateTaskAsync(int sessionId, int stageExternalId, int priority, string comment, int userId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.docIds docIds, bool setAsCurrentTask, object userState) {
            if ((this.onBeginCreateTaskDelegate == null)) {
                this.onBeginCreateTaskDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginCreateTask);
            }
            if ((this.onEndCreateTaskDelegate == null)) {
                this.onEndCreateTaskDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndCreateTask);
            }
            if ((this.onCreateTaskCompletedDelegate == null)) {
                this.onCreateTaskCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnCreateTaskCompleted);
            }
            // Order is sessionId 0, stageExternalId 1, priority 2, comment 3, userId 4, docIds 5,
            // setAsCurrentTask 6, exactly as OnBeginCreateTask reads them back.
            base.InvokeAsync(this.onBeginCreateTaskDelegate, new object[] {
                        sessionId,
                        stageExternalId,
                        priority,
                        comment,
                        userId,
                        docIds,
                        setAsCurrentTask}, this.onEndCreateTaskDelegate, this.onCreateTaskCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Unlike the wrapped operations, OpenTask's contract takes plain parameters, so this
        /// forwards sessionId and taskId straight to the channel.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginOpenTask(int sessionId, int taskId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginOpenTask(sessionId, taskId, callback, asyncState);
        }
        
        /// <summary>
        /// Returns the bool result directly, since no response message has to be unwrapped.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        bool Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndOpenTask(System.IAsyncResult result) {
            return base.Channel.EndOpenTask(result);
        }
        
        /// <summary>
        /// Begin delegate for OpenTaskAsync; reads sessionId from index 0 and taskId from index 1.
        /// </summary>
        private System.IAsyncResult OnBeginOpenTask(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int taskId = ((int)(inValues[1]));
            // There is no private wrapping overload for this operation, so the cast goes directly
            // to the interface member that calls the channel.
            return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).BeginOpenTask(sessionId, taskId, callback, asyncState);
        }
        
        /// <summary>
        /// Calls the explicit End method and boxes the bool into the single-element result array.
        /// </summary>
        private object[] OnEndOpenTask(System.IAsyncResult result) {
            bool retVal = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndOpenTask(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises OpenTaskCompleted when a handler is attached, carrying the boxed bool in Results.
        /// </summary>
        private void OnOpenTaskCompleted(object state) {
            if ((this.OpenTaskCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.OpenTaskCompleted(this, new OpenTaskCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Convenience overload that starts the call with a null user state.
        /// </summary>
        public void OpenTaskAsync(int sessionId, int taskId) {
            this.OpenTaskAsync(sessionId, taskId, null);
        }
        
        /// <summary>
        /// Starts OpenTask asynchronously with delegates cached on first use.
        /// </summary>
        public void OpenTaskAsync(int sessionId, int taskId, object userState) {
            if ((this.onBeginOpenTaskDelegate == null)) {
                this.onBeginOpenTaskDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginOpenTask);
            }
            if ((this.onEndOpenTaskDelegate == null)) {
                this.onEndOpenTaskDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndOpenTask);
            }
            if ((this.onOpenTaskCompletedDelegate == null)) {
                this.onOpenTaskCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnOpenTaskCompleted);
            }
            // sessionId at index 0 and taskId at index 1, matching OnBeginOpenTask.
            base.InvokeAsync(this.onBeginOpenTaskDelegate, new object[] {
                        sessionId,
                        taskId}, this.onEndOpenTaskDelegate, this.onOpenTaskCompletedDelegate, userState);
        }
        
        /// <summary>
        /// GetTask uses plain parameters in the contract, so the four values go straight to the
        /// channel without a request message.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginGetTask(int sessionId, int projectId, int stageType, bool onlyPreprocessedTasks, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetTask(sessionId, projectId, stageType, onlyPreprocessedTasks, callback, asyncState);
        }
        
        /// <summary>
        /// Returns the int result straight from the channel.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        int Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndGetTask(System.IAsyncResult result) {
            return base.Channel.EndGetTask(result);
        }
        
        /// <summary>
        /// Begin delegate for GetTaskAsync; unboxes three ints and a bool by position.
        /// </summary>
        private System.IAsyncResult OnBeginGetTask(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            int stageType = ((int)(inValues[2]));
            // Index 3 must hold a boxed bool; GetTaskAsync boxes its typed parameter there, which
            // keeps the cast valid.
            bool onlyPreprocessedTasks = ((bool)(inValues[3]));
            return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).BeginGetTask(sessionId, projectId, stageType, onlyPreprocessedTasks, callback, asyncState);
        }
        
        /// <summary>
        /// Boxes the int returned by EndGetTask as the only element of the result array.
        /// </summary>
        private object[] OnEndGetTask(System.IAsyncResult result) {
            int retVal = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndGetTask(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises GetTaskCompleted when a handler is attached, passing Results with error,
        /// cancellation and user state.
        /// </summary>
        private void OnGetTaskCompleted(object state) {
            if ((this.GetTaskCompleted != null)) {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.GetTaskCompleted(this, new GetTaskCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Convenience overload that starts the call with a null user state.
        /// </summary>
        public void GetTaskAsync(int sessionId, int projectId, int stageType, bool onlyPreprocessedTasks) {
            this.GetTaskAsync(sessionId, projectId, stageType, onlyPreprocessedTasks, null);
        }
        
        /// <summary>
        /// Starts GetTask asynchronously; delegates are created on the first call and reused
        /// afterwards.
        /// </summary>
        public void GetTaskAsync(int sessionId, int projectId, int stageType, bool onlyPreprocessedTasks, object userState) {
            if ((this.onBeginGetTaskDelegate == null)) {
                this.onBeginGetTaskDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetTask);
            }
            if ((this.onEndGetTaskDelegate == null)) {
                this.onEndGetTaskDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetTask);
            }
            if ((this.onGetTaskCompletedDelegate == null)) {
                this.onGetTaskCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetTaskCompleted);
            }
            // Order sessionId, projectId, stageType, onlyPreprocessedTasks matches indexes 0 to 3
            // in OnBeginGetTask.
            base.InvokeAsync(this.onBeginGetTaskDelegate, new object[] {
                        sessionId,
                        projectId,
                        stageType,
                        onlyPreprocessedTasks}, this.onEndGetTaskDelegate, this.onGetTaskCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Stage-id variant of GetTask; its contract also takes plain parameters, so they are
        /// forwarded to the channel unchanged.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginGetTaskByStageId(int sessionId, int projectId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.stageIds stageIds, bool onlyPreprocessedTasks, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetTaskByStageId(sessionId, projectId, stageIds, onlyPreprocessedTasks, callback, asyncState);
        }
        
        /// <summary>
        /// Finishes GetTaskByStageId and returns the int result straight from the channel.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        int Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndGetTaskByStageId(System.IAsyncResult result) {
            return base.Channel.EndGetTaskByStageId(result);
        }
    }
}
