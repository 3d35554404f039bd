/*
 * Client calls for a remote task-and-routing SOAP service, with operations for tasks, batches and
 * document sets, the session's current task, queues, and a routing schema. Each operation funnels
 * into the base SoapHttpClientProtocol in up to four forms: a blocking Invoke, a
 * BeginInvoke/EndInvoke pair, and an event-based InvokeAsync pair. For the event form, a
 * SendOrPostCallback for each operation is created on first use and kept in a field; it unpacks
 * InvokeCompletedEventArgs and raises that operation's Completed event. Arguments travel as a
 * positional object array, and results come back as one with the return value at index 0.
 */
namespace WelleLiaWebServices {
    using System.Xml.Serialization;
    using System;
    using System.Web.Services.Protocols;
    using System.ComponentModel;
    using System.Web.Services;
    
    
    public partial class WelleLiaWebServices : System.Web.Services.Protocols.SoapHttpClientProtocol {

        /// <remarks/>
        public System.IAsyncResult BeginCloseTask(int sessionId, Task task, System.AsyncCallback callback, object asyncState) {
            // Starts the CloseTask request without blocking and returns the handle that must later
            // be passed to EndCloseTask. The callback, if given, runs when the exchange ends, and
            // asyncState comes back as IAsyncResult.AsyncState. The base class looks up the SOAP
            // metadata of a proxy method by the string passed here, so the string must keep
            // matching that method's name, and the array order must follow its parameters.
            return this.BeginInvoke("CloseTask", new object[] {
                        sessionId,
                        task}, callback, asyncState);
        }
        
        /// <remarks/>
        public void EndCloseTask(System.IAsyncResult asyncResult) {
            // Blocks until the CloseTask call behind asyncResult has finished and rethrows any
            // failure from it, such as a SOAP fault. The operation returns nothing, so the result
            // array is dropped.
            this.EndInvoke(asyncResult);
        }
        
        /// <remarks/>
        public void CloseTaskAsync(int sessionId, Task task) {
            // Forwards with a null userState, so the completion event carries no token to tell
            // this call apart from other pending CloseTask calls.
            this.CloseTaskAsync(sessionId, task, null);
        }
        
        /// <remarks/>
        public void CloseTaskAsync(int sessionId, Task task, object userState) {
            // The completion delegate is built once and kept in a field, so later CloseTaskAsync
            // calls on this proxy reuse the same instance instead of allocating a new one.
            if ((this.CloseTaskOperationCompleted == null)) {
                this.CloseTaskOperationCompleted = new System.Threading.SendOrPostCallback(this.OnCloseTaskOperationCompleted);
            }
            // Returns at once. When the call ends, the base class posts
            // CloseTaskOperationCompleted through the synchronization context that was current at
            // this call, so in a UI application the handler runs on that UI thread. userState is
            // handed back unchanged in the event arguments and is also the key CancelAsync takes
            // to cancel this particular call.
            this.InvokeAsync("CloseTask", new object[] {
                        sessionId,
                        task}, this.CloseTaskOperationCompleted, userState);
        }
        
        private void OnCloseTaskOperationCompleted(object arg) {
            // With nothing subscribed to CloseTaskCompleted the outcome is dropped, errors
            // included, because the event is the only way the Async form reports back.
            if ((this.CloseTaskCompleted != null)) {
                // InvokeAsync posts an InvokeCompletedEventArgs to this callback, which is why the
                // cast of arg holds for calls started through CloseTaskAsync.
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // CloseTask has no result, so only Error, Cancelled and UserState are copied into
                // a plain AsyncCompletedEventArgs. Handlers must check Error before treating the
                // task as closed.
                this.CloseTaskCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#RouteTaskDocuments", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void RouteTaskDocuments(int sessionId, Task task) {
            // Blocking call: sessionId and task are serialized into a wrapped, literal document
            // element in the urn:WelleLiaWebServices namespace and sent with the SOAPAction from
            // the attribute, and the thread waits for the reply. A fault from the server surfaces
            // here as an exception. The empty result array is ignored because the operation
            // returns nothing.
            this.Invoke("RouteTaskDocuments", new object[] {
                        sessionId,
                        task});
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginRouteTaskDocuments(int sessionId, Task task, System.AsyncCallback callback, object asyncState) {
            // Same request as RouteTaskDocuments but started asynchronously. Each call should be
            // paired with exactly one EndRouteTaskDocuments on the returned IAsyncResult to
            // observe completion and errors.
            return this.BeginInvoke("RouteTaskDocuments", new object[] {
                        sessionId,
                        task}, callback, asyncState);
        }
        
        /// <remarks/>
        public void EndRouteTaskDocuments(System.IAsyncResult asyncResult) {
            // Errors raised during the routing exchange reach the caller here, not at Begin time,
            // which is why skipping the End call hides failures.
            this.EndInvoke(asyncResult);
        }
        
        /// <remarks/>
        public void RouteTaskDocumentsAsync(int sessionId, Task task) {
            // A null userState leaves no way to single out this call for CancelAsync.
            this.RouteTaskDocumentsAsync(sessionId, task, null);
        }
        
        /// <remarks/>
        public void RouteTaskDocumentsAsync(int sessionId, Task task, object userState) {
            // Same lazy, once-per-proxy delegate creation as the other Async methods. The field is
            // only ever set to a callback for this operation.
            if ((this.RouteTaskDocumentsOperationCompleted == null)) {
                this.RouteTaskDocumentsOperationCompleted = new System.Threading.SendOrPostCallback(this.OnRouteTaskDocumentsOperationCompleted);
            }
            // The two arguments go in the same order as the blocking form. The completion reaches
            // RouteTaskDocumentsCompleted through the posted callback.
            this.InvokeAsync("RouteTaskDocuments", new object[] {
                        sessionId,
                        task}, this.RouteTaskDocumentsOperationCompleted, userState);
        }
        
        private void OnRouteTaskDocumentsOperationCompleted(object arg) {
            // The event is raised only when a handler exists; Cancelled is true when the call was
            // stopped through CancelAsync with this call's userState.
            if ((this.RouteTaskDocumentsCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // A void operation, so the event arguments hold no results, only the error, the
                // cancel flag and the caller's token.
                this.RouteTaskDocumentsCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#CancelTask", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void CancelTask(int sessionId, Task task) {
            // Sends sessionId and task in that order. Each array element becomes a child of the
            // wrapper element named after the operation, so the count and order here must stay
            // aligned with the method's parameters for the serializer to map them.
            this.Invoke("CancelTask", new object[] {
                        sessionId,
                        task});
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginCancelTask(int sessionId, Task task, System.AsyncCallback callback, object asyncState) {
            // Asynchronous start of CancelTask. asyncState is not sent to the server; it only
            // rides along on the returned IAsyncResult.
            return this.BeginInvoke("CancelTask", new object[] {
                        sessionId,
                        task}, callback, asyncState);
        }
        
        /// <remarks/>
        public void EndCancelTask(System.IAsyncResult asyncResult) {
            // Rethrows any failure of the cancel request; it returns normally only when the server
            // answered without a fault.
            this.EndInvoke(asyncResult);
        }
        
        /// <remarks/>
        public void CancelTaskAsync(int sessionId, Task task) {
            // Forwards with a null userState.
            this.CancelTaskAsync(sessionId, task, null);
        }
        
        /// <remarks/>
        public void CancelTaskAsync(int sessionId, Task task, object userState) {
            // The delegate is stored so that it can be handed to InvokeAsync on every call without
            // rebuilding it.
            if ((this.CancelTaskOperationCompleted == null)) {
                this.CancelTaskOperationCompleted = new System.Threading.SendOrPostCallback(this.OnCancelTaskOperationCompleted);
            }
            // The cancel request is started like the other Async calls. This is a server operation
            // on a task and is unrelated to CancelAsync, which stops a pending client call.
            this.InvokeAsync("CancelTask", new object[] {
                        sessionId,
                        task}, this.CancelTaskOperationCompleted, userState);
        }
        
        private void OnCancelTaskOperationCompleted(object arg) {
            // Dropped silently when no handler is attached to CancelTaskCompleted.
            if ((this.CancelTaskCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Only error, cancellation and token are passed on, as CancelTask has no return
                // value.
                this.CancelTaskCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#DestroyTask", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void DestroyTask(int sessionId, Task task) {
            // Blocking DestroyTask request with the same two arguments as the other task
            // operations. A fault from the server is raised as an exception and nothing is
            // returned.
            this.Invoke("DestroyTask", new object[] {
                        sessionId,
                        task});
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginDestroyTask(int sessionId, Task task, System.AsyncCallback callback, object asyncState) {
            // Asynchronous start of DestroyTask. The returned handle is what EndDestroyTask needs.
            return this.BeginInvoke("DestroyTask", new object[] {
                        sessionId,
                        task}, callback, asyncState);
        }
        
        /// <remarks/>
        public void EndDestroyTask(System.IAsyncResult asyncResult) {
            // Waits for and rethrows the outcome of the DestroyTask call begun with asyncResult.
            this.EndInvoke(asyncResult);
        }
        
        /// <remarks/>
        public void DestroyTaskAsync(int sessionId, Task task) {
            // Forwards with a null userState.
            this.DestroyTaskAsync(sessionId, task, null);
        }
        
        /// <remarks/>
        public void DestroyTaskAsync(int sessionId, Task task, object userState) {
            // Created on first use, then reused for later DestroyTaskAsync calls on this proxy.
            if ((this.DestroyTaskOperationCompleted == null)) {
                this.DestroyTaskOperationCompleted = new System.Threading.SendOrPostCallback(this.OnDestroyTaskOperationCompleted);
            }
            // Completion is posted back through DestroyTaskOperationCompleted on the captured
            // context.
            this.InvokeAsync("DestroyTask", new object[] {
                        sessionId,
                        task}, this.DestroyTaskOperationCompleted, userState);
        }
        
        private void OnDestroyTaskOperationCompleted(object arg) {
            // No subscribers means the result of the destroy request, including any error, is not
            // observed.
            if ((this.DestroyTaskCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Only the error, the cancel flag and the caller's token are copied, since the
                // operation returns nothing.
                this.DestroyTaskCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SendTask", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void SendTask(int sessionId, Task task, int userId, int processingStage, int priority, bool postponed) {
            // Six values in declaration order: the session, the task, userId, processingStage,
            // priority and postponed. Each becomes one named child of the wrapped request, so
            // reordering this array without reordering the parameters would put values under the
            // wrong element names.
            this.Invoke("SendTask", new object[] {
                        sessionId,
                        task,
                        userId,
                        processingStage,
                        priority,
                        postponed});
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginSendTask(int sessionId, Task task, int userId, int processingStage, int priority, bool postponed, System.AsyncCallback callback, object asyncState) {
            // The same six arguments as SendTask, followed by callback and asyncState, which stay
            // on the client side.
            return this.BeginInvoke("SendTask", new object[] {
                        sessionId,
                        task,
                        userId,
                        processingStage,
                        priority,
                        postponed}, callback, asyncState);
        }
        
        /// <remarks/>
        public void EndSendTask(System.IAsyncResult asyncResult) {
            // Rethrows any failure of the send request. There is no result to return.
            this.EndInvoke(asyncResult);
        }
        
        /// <remarks/>
        public void SendTaskAsync(int sessionId, Task task, int userId, int processingStage, int priority, bool postponed) {
            // Forwards all six values with a null userState.
            this.SendTaskAsync(sessionId, task, userId, processingStage, priority, postponed, null);
        }
        
        /// <remarks/>
        public void SendTaskAsync(int sessionId, Task task, int userId, int processingStage, int priority, bool postponed, object userState) {
            // Lazily creates the SendTask completion callback and keeps it in its own field,
            // separate from those of the other operations.
            if ((this.SendTaskOperationCompleted == null)) {
                this.SendTaskOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSendTaskOperationCompleted);
            }
            // The argument array must match the blocking SendTask exactly, because both go through
            // the same method metadata.
            this.InvokeAsync("SendTask", new object[] {
                        sessionId,
                        task,
                        userId,
                        processingStage,
                        priority,
                        postponed}, this.SendTaskOperationCompleted, userState);
        }
        
        private void OnSendTaskOperationCompleted(object arg) {
            // Skipped when SendTaskCompleted has no handlers.
            if ((this.SendTaskCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // A void operation again, so a plain AsyncCompletedEventArgs is raised.
                this.SendTaskCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SendBatchToStage", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public bool SendBatchToStage(int sessionId, int batchId, int processingStage) {
            // Sends three integers and waits for a bool that the server returns in an element
            // named return, as set by the attribute on the return value.
            object[] results = this.Invoke("SendBatchToStage", new object[] {
                        sessionId,
                        batchId,
                        processingStage});
            // Index 0 of the response holds the return value. The cast unboxes it to bool, so a
            // reply is expected to carry a boolean there.
            return ((bool)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginSendBatchToStage(int sessionId, int batchId, int processingStage, System.AsyncCallback callback, object asyncState) {
            // Starts the batch request. EndSendBatchToStage later yields the bool.
            return this.BeginInvoke("SendBatchToStage", new object[] {
                        sessionId,
                        batchId,
                        processingStage}, callback, asyncState);
        }
        
        /// <remarks/>
        public bool EndSendBatchToStage(System.IAsyncResult asyncResult) {
            // EndInvoke blocks if needed and rethrows failures before any result is read.
            object[] results = this.EndInvoke(asyncResult);
            // The same index-0 layout as the blocking form.
            return ((bool)(results[0]));
        }
        
        /// <remarks/>
        public void SendBatchToStageAsync(int sessionId, int batchId, int processingStage) {
            // Forwards with a null userState.
            this.SendBatchToStageAsync(sessionId, batchId, processingStage, null);
        }
        
        /// <remarks/>
        public void SendBatchToStageAsync(int sessionId, int batchId, int processingStage, object userState) {
            // Per-operation completion delegate, built once.
            if ((this.SendBatchToStageOperationCompleted == null)) {
                this.SendBatchToStageOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSendBatchToStageOperationCompleted);
            }
            // The arguments are in the same order as SendBatchToStage: session, batchId,
            // processingStage.
            this.InvokeAsync("SendBatchToStage", new object[] {
                        sessionId,
                        batchId,
                        processingStage}, this.SendBatchToStageOperationCompleted, userState);
        }
        
        private void OnSendBatchToStageOperationCompleted(object arg) {
            // Without a handler the bool result is lost, since the Async form returns nothing
            // directly.
            if ((this.SendBatchToStageCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Unlike the void operations, the raw Results array is passed to
                // SendBatchToStageCompletedEventArgs, which carries the reply to handlers.
                this.SendBatchToStageCompleted(this, new SendBatchToStageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SendDocumentsToStage", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public bool SendDocumentsToStage(int sessionId, [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)] int[] documentIds, int processingStage) {
            // documentIds is marked nullable, so a null array is sent as a nil element instead of
            // being left out. An empty array is sent as an empty element.
            object[] results = this.Invoke("SendDocumentsToStage", new object[] {
                        sessionId,
                        documentIds,
                        processingStage});
            // The bool reply is taken from index 0 of the result array.
            return ((bool)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginSendDocumentsToStage(int sessionId, int[] documentIds, int processingStage, System.AsyncCallback callback, object asyncState) {
            // Asynchronous start with the same three arguments, documentIds included as given.
            return this.BeginInvoke("SendDocumentsToStage", new object[] {
                        sessionId,
                        documentIds,
                        processingStage}, callback, asyncState);
        }
        
        /// <remarks/>
        public bool EndSendDocumentsToStage(System.IAsyncResult asyncResult) {
            // Rethrows failures, then reads the bool at index 0.
            object[] results = this.EndInvoke(asyncResult);
            return ((bool)(results[0]));
        }
        
        /// <remarks/>
        public void SendDocumentsToStageAsync(int sessionId, int[] documentIds, int processingStage) {
            // Forwards with a null userState.
            this.SendDocumentsToStageAsync(sessionId, documentIds, processingStage, null);
        }
        
        /// <remarks/>
        public void SendDocumentsToStageAsync(int sessionId, int[] documentIds, int processingStage, object userState) {
            // Created on first use and kept for later SendDocumentsToStageAsync calls.
            if ((this.SendDocumentsToStageOperationCompleted == null)) {
                this.SendDocumentsToStageOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSendDocumentsToStageOperationCompleted);
            }
            // The document id array is passed by reference into the argument list, not copied
            // here.
            this.InvokeAsync("SendDocumentsToStage", new object[] {
                        sessionId,
                        documentIds,
                        processingStage}, this.SendDocumentsToStageOperationCompleted, userState);
        }
        
        private void OnSendDocumentsToStageOperationCompleted(object arg) {
            // Skipped when no handler listens.
            if ((this.SendDocumentsToStageCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // The Results array is handed to SendDocumentsToStageCompletedEventArgs so
                // handlers can read the reply.
                this.SendDocumentsToStageCompleted(this, new SendDocumentsToStageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetCurrentTask", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public int GetCurrentTask(int sessionId) {
            // The single argument is the session. The reply is an int from the element named
            // return.
            object[] results = this.Invoke("GetCurrentTask", new object[] {
                        sessionId});
            // Unboxed from index 0 of the response.
            return ((int)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetCurrentTask(int sessionId, System.AsyncCallback callback, object asyncState) {
            // Asynchronous start. The int is obtained from EndGetCurrentTask.
            return this.BeginInvoke("GetCurrentTask", new object[] {
                        sessionId}, callback, asyncState);
        }
        
        /// <remarks/>
        public int EndGetCurrentTask(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            // Index 0 again, after EndInvoke has rethrown any failure.
            return ((int)(results[0]));
        }
        
        /// <remarks/>
        public void GetCurrentTaskAsync(int sessionId) {
            // Forwards with a null userState.
            this.GetCurrentTaskAsync(sessionId, null);
        }
        
        /// <remarks/>
        public void GetCurrentTaskAsync(int sessionId, object userState) {
            // Lazily builds and stores the completion delegate.
            if ((this.GetCurrentTaskOperationCompleted == null)) {
                this.GetCurrentTaskOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetCurrentTaskOperationCompleted);
            }
            // The only argument is sessionId, inside a one-element array.
            this.InvokeAsync("GetCurrentTask", new object[] {
                        sessionId}, this.GetCurrentTaskOperationCompleted, userState);
        }
        
        private void OnGetCurrentTaskOperationCompleted(object arg) {
            // Nothing is raised without subscribers.
            if ((this.GetCurrentTaskCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Results are wrapped in GetCurrentTaskCompletedEventArgs, which carries the int
                // to the handler.
                this.GetCurrentTaskCompleted(this, new GetCurrentTaskCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SetCurrentTask", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void SetCurrentTask(int sessionId, int taskId) {
            // The counterpart of GetCurrentTask: sends the session and a task id (an int, not a
            // Task object) and expects no result.
            this.Invoke("SetCurrentTask", new object[] {
                        sessionId,
                        taskId});
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginSetCurrentTask(int sessionId, int taskId, System.AsyncCallback callback, object asyncState) {
            // Asynchronous start of SetCurrentTask.
            return this.BeginInvoke("SetCurrentTask", new object[] {
                        sessionId,
                        taskId}, callback, asyncState);
        }
        
        /// <remarks/>
        public void EndSetCurrentTask(System.IAsyncResult asyncResult) {
            // Rethrows any failure of the set request.
            this.EndInvoke(asyncResult);
        }
        
        /// <remarks/>
        public void SetCurrentTaskAsync(int sessionId, int taskId) {
            // Forwards with a null userState.
            this.SetCurrentTaskAsync(sessionId, taskId, null);
        }
        
        /// <remarks/>
        public void SetCurrentTaskAsync(int sessionId, int taskId, object userState) {
            // Completion delegate created once per proxy.
            if ((this.SetCurrentTaskOperationCompleted == null)) {
                this.SetCurrentTaskOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSetCurrentTaskOperationCompleted);
            }
            // Two integers in the same order as the blocking form.
            this.InvokeAsync("SetCurrentTask", new object[] {
                        sessionId,
                        taskId}, this.SetCurrentTaskOperationCompleted, userState);
        }
        
        private void OnSetCurrentTaskOperationCompleted(object arg) {
            // Skipped without handlers.
            if ((this.SetCurrentTaskCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // A void operation, so only the error, the cancel flag and the token reach the
                // handler.
                this.SetCurrentTaskCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetAvailableQueues", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        [return: System.Xml.Serialization.XmlArrayAttribute("queueInfo", IsNullable=true)]
        public QueueInfo[] GetAvailableQueues(int sessionId, int projectId) {
            // The response array element queueInfo is nullable, so a nil reply deserializes to
            // null rather than an empty array, and callers should check for null before iterating.
            object[] results = this.Invoke("GetAvailableQueues", new object[] {
                        sessionId,
                        projectId});
            // Index 0 is cast to QueueInfo[]. A null there passes through the cast unchanged.
            return ((QueueInfo[])(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetAvailableQueues(int sessionId, int projectId, System.AsyncCallback callback, object asyncState) {
            // Asynchronous start with session and project.
            return this.BeginInvoke("GetAvailableQueues", new object[] {
                        sessionId,
                        projectId}, callback, asyncState);
        }
        
        /// <remarks/>
        public QueueInfo[] EndGetAvailableQueues(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            // Same cast as the blocking form, so the result may also be null.
            return ((QueueInfo[])(results[0]));
        }
        
        /// <remarks/>
        public void GetAvailableQueuesAsync(int sessionId, int projectId) {
            // Forwards with a null userState.
            this.GetAvailableQueuesAsync(sessionId, projectId, null);
        }
        
        /// <remarks/>
        public void GetAvailableQueuesAsync(int sessionId, int projectId, object userState) {
            // Built on first use and reused.
            if ((this.GetAvailableQueuesOperationCompleted == null)) {
                this.GetAvailableQueuesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetAvailableQueuesOperationCompleted);
            }
            // Both ids are passed in order.
            this.InvokeAsync("GetAvailableQueues", new object[] {
                        sessionId,
                        projectId}, this.GetAvailableQueuesOperationCompleted, userState);
        }
        
        private void OnGetAvailableQueuesOperationCompleted(object arg) {
            // No handlers means the queue list is discarded.
            if ((this.GetAvailableQueuesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // GetAvailableQueuesCompletedEventArgs receives the raw Results array.
                this.GetAvailableQueuesCompleted(this, new GetAvailableQueuesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetQueueTasks", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        [return: System.Xml.Serialization.XmlArrayAttribute("tasks", IsNullable=true)]
        public Task[] GetQueueTasks(int sessionId, int projectId, [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)] [System.Xml.Serialization.XmlArrayItemAttribute("stageId", IsNullable=false)] int[] stageIds, bool currentUserTasksOnly) {
            // stageIds is sent as an array whose items are named stageId, and a null array goes as
            // a nil element. The reply is a tasks element that may be nil, in which case null is
            // returned.
            object[] results = this.Invoke("GetQueueTasks", new object[] {
                        sessionId,
                        projectId,
                        stageIds,
                        currentUserTasksOnly});
            // Index 0 is cast to Task[]. It may be null, per the nullable tasks element.
            return ((Task[])(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetQueueTasks(int sessionId, int projectId, int[] stageIds, bool currentUserTasksOnly, System.AsyncCallback callback, object asyncState) {
            // Four arguments in the blocking order, then callback and state.
            return this.BeginInvoke("GetQueueTasks", new object[] {
                        sessionId,
                        projectId,
                        stageIds,
                        currentUserTasksOnly}, callback, asyncState);
        }
        
        /// <remarks/>
        public Task[] EndGetQueueTasks(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            // Rethrows failures, then casts index 0 to Task[].
            return ((Task[])(results[0]));
        }
        
        /// <remarks/>
        public void GetQueueTasksAsync(int sessionId, int projectId, int[] stageIds, bool currentUserTasksOnly) {
            // Forwards with a null userState.
            this.GetQueueTasksAsync(sessionId, projectId, stageIds, currentUserTasksOnly, null);
        }
        
        /// <remarks/>
        public void GetQueueTasksAsync(int sessionId, int projectId, int[] stageIds, bool currentUserTasksOnly, object userState) {
            // Lazily creates and stores the completion delegate.
            if ((this.GetQueueTasksOperationCompleted == null)) {
                this.GetQueueTasksOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetQueueTasksOperationCompleted);
            }
            // The stage array and flag go in the same order as GetQueueTasks.
            this.InvokeAsync("GetQueueTasks", new object[] {
                        sessionId,
                        projectId,
                        stageIds,
                        currentUserTasksOnly}, this.GetQueueTasksOperationCompleted, userState);
        }
        
        private void OnGetQueueTasksOperationCompleted(object arg) {
            // Skipped without subscribers.
            if ((this.GetQueueTasksCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Results are wrapped in GetQueueTasksCompletedEventArgs.
                this.GetQueueTasksCompleted(this, new GetQueueTasksCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetPostponedTasks", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        [return: System.Xml.Serialization.XmlArrayAttribute("tasks", IsNullable=true)]
        public Task[] GetPostponedTasks(int sessionId, int projectId) {
            // Session and project in, a nullable tasks array out. As with GetQueueTasks, null
            // rather than an empty array can come back.
            object[] results = this.Invoke("GetPostponedTasks", new object[] {
                        sessionId,
                        projectId});
            // The cast leaves a null result as null.
            return ((Task[])(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetPostponedTasks(int sessionId, int projectId, System.AsyncCallback callback, object asyncState) {
            // Asynchronous start of GetPostponedTasks.
            return this.BeginInvoke("GetPostponedTasks", new object[] {
                        sessionId,
                        projectId}, callback, asyncState);
        }
        
        /// <remarks/>
        public Task[] EndGetPostponedTasks(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            // The same index-0 cast after EndInvoke.
            return ((Task[])(results[0]));
        }
        
        /// <remarks/>
        public void GetPostponedTasksAsync(int sessionId, int projectId) {
            // Forwards with a null userState.
            this.GetPostponedTasksAsync(sessionId, projectId, null);
        }
        
        /// <remarks/>
        public void GetPostponedTasksAsync(int sessionId, int projectId, object userState) {
            // Created on first use and kept in its own field.
            if ((this.GetPostponedTasksOperationCompleted == null)) {
                this.GetPostponedTasksOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetPostponedTasksOperationCompleted);
            }
            // Two ids, in blocking-call order.
            this.InvokeAsync("GetPostponedTasks", new object[] {
                        sessionId,
                        projectId}, this.GetPostponedTasksOperationCompleted, userState);
        }
        
        private void OnGetPostponedTasksOperationCompleted(object arg) {
            // Nothing is raised without handlers.
            if ((this.GetPostponedTasksCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // The raw Results array goes into GetPostponedTasksCompletedEventArgs.
                this.GetPostponedTasksCompleted(this, new GetPostponedTasksCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#LoadRoutingSchema", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("deleteExported")]
        public bool LoadRoutingSchema(int projectId, int batchTypeId, int currentNode, out int deleteExportedDelay, [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)] [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)] out RoutingNode[] routingNodes) {
            // Unlike the other operations here it takes no sessionId. Only the three inputs are
            // sent. The out parameters are no part of the request and are filled from the
            // response.
            object[] results = this.Invoke("LoadRoutingSchema", new object[] {
                        projectId,
                        batchTypeId,
                        currentNode});
            // The response array follows the return value and then the out parameters in
            // declaration order: index 0 is the bool (element deleteExported), index 1 is
            // deleteExportedDelay and index 2 is routingNodes. A reply carrying true, 30 and two
            // nodes sets the delay to 30 and the nodes to a two-element array, then returns true.
            deleteExportedDelay = ((int)(results[1]));
            // routingNodes is declared nullable in the response, so it can be set to null.
            routingNodes = ((RoutingNode[])(results[2]));
            // The return value is read last, after both out parameters are assigned, as C#
            // requires before the method can return.
            return ((bool)(results[0]));
        }
    }
}
