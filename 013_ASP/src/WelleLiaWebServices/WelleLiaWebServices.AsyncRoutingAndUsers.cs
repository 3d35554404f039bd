#pragma warning disable 1591

namespace WelleLiaWebServices {
    using System;
    using System.Web.Services;
    using System.Web.Services.Protocols;
    using System.Xml.Serialization;
    
    
    public partial class WelleLiaWebServices : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        /// <summary>
        /// Begin/End pairs follow the IAsyncResult pattern. EndLoadRoutingSchema must be given the
        /// IAsyncResult returned here, and any SOAP fault is raised from the End call rather than
        /// from Begin.
        /// </summary>
        public System.IAsyncResult BeginLoadRoutingSchema(int projectId, int batchTypeId, int currentNode, System.AsyncCallback callback, object asyncState) {
            // BeginInvoke serializes the three ids in this order and returns at once. The callback
            // and asyncState go straight to the base protocol, so completion is reported through
            // the callback and the returned IAsyncResult, not through the
            // LoadRoutingSchemaCompleted event.
            return this.BeginInvoke("LoadRoutingSchema", new object[] {
                        projectId,
                        batchTypeId,
                        currentNode}, callback, asyncState);
        }
        
        /// <summary>
        /// Pass the IAsyncResult from BeginLoadRoutingSchema. EndInvoke waits if the call is still
        /// running, then either throws the fault or yields the response parts that are unpacked
        /// into the out parameters and the bool result.
        /// </summary>
        public bool EndLoadRoutingSchema(System.IAsyncResult asyncResult, out int deleteExportedDelay, out RoutingNode[] routingNodes) {
            // Example: a reply carrying true, a delay of 30 and two routing nodes arrives here as
            // {true, 30, RoutingNode[2]}. The caller gets true, with deleteExportedDelay = 30 and
            // a two-element routingNodes.
            object[] results = this.EndInvoke(asyncResult);
            // The response array keeps the return value at index 0 and the out parameters after it
            // in declaration order, so deleteExportedDelay is at 1 and routingNodes at 2.
            // Reordering these indexes or the out parameters breaks the unpacking without any
            // compile error.
            deleteExportedDelay = ((int)(results[1]));
            // A null node list passes this reference cast as null, but the unboxing casts to int
            // and bool throw if their slots are null. Of the three values, only routingNodes can
            // come back as null.
            routingNodes = ((RoutingNode[])(results[2]));
            // The bool result is read last, but it is still element 0 of the response array.
            return ((bool)(results[0]));
        }
        
        /// <summary>
        /// This overload passes a null userState. A null state is allowed, but two such calls
        /// cannot be told apart in the completion handler.
        /// </summary>
        public void LoadRoutingSchemaAsync(int projectId, int batchTypeId, int currentNode) {
            // Forwards to the four-argument overload, which does all the work; this null is what
            // the completion event reports back as UserState.
            this.LoadRoutingSchemaAsync(projectId, batchTypeId, currentNode, null);
        }
        
        /// <summary>
        /// Returns as soon as the request is started. The outcome arrives only through the
        /// LoadRoutingSchemaCompleted event, so a handler has to be attached before the reply comes
        /// back, or the result is dropped.
        /// </summary>
        public void LoadRoutingSchemaAsync(int projectId, int batchTypeId, int currentNode, object userState) {
            // The SendOrPostCallback is created on the first async call and reused after that.
            // InvokeAsync posts completion through the captured synchronization context, so
            // handlers run on the caller's context, for example the UI thread.
            if ((this.LoadRoutingSchemaOperationCompleted == null)) {
                // The delegate is bound to this instance's completion method, so the event is
                // checked when the reply arrives, not when the call starts. A handler attached
                // after starting but before completion still sees the result.
                this.LoadRoutingSchemaOperationCompleted = new System.Threading.SendOrPostCallback(this.OnLoadRoutingSchemaOperationCompleted);
            }
            // The userState object tells concurrent calls apart. If the same non-null userState is
            // passed while an earlier call with it is still pending, the base protocol rejects the
            // call.
            this.InvokeAsync("LoadRoutingSchema", new object[] {
                        projectId,
                        batchTypeId,
                        currentNode}, this.LoadRoutingSchemaOperationCompleted, userState);
        }
        
        /// <summary>
        /// arg is what InvokeAsync hands to the callback. Its Results array has the same layout
        /// that EndLoadRoutingSchema unpacks: the bool at 0, the delay at 1 and the nodes at 2.
        /// </summary>
        private void OnLoadRoutingSchemaOperationCompleted(object arg) {
            // The completion handler raises the event only when a handler is attached to da. The
            // result is read from InvokeCompletedEventArgs and wrapped in the operation-specific
            // event args, so reading Result on those args with Error set throws instead of
            // returning stale data.
            if ((this.LoadRoutingSchemaCompleted != null)) {
                // The cast assumes arg is an InvokeCompletedEventArgs; any other type would throw
                // InvalidCastException on the callback's context.
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // The proxy itself is the sender. UserState is passed through unchanged, so a
                // handler running several loads at once can match each reply to its request.
                this.LoadRoutingSchemaCompleted(this, new LoadRoutingSchemaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// The request goes out as document/literal wrapped in the urn:WelleLiaWebServices
        /// namespace. The action, namespace and parameter names have to match the server contract,
        /// or the server will not bind the call.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SaveRoutingSchema", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void SaveRoutingSchema(int projectId, int batchTypeId, bool deleteExported, int deleteExportedDelay, [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)] [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)] RoutingNode[] routingNodes) {
            // The argument order in this array must match the parameter order of the method,
            // because the serializer maps the values by position.
            this.Invoke("SaveRoutingSchema", new object[] {
                        projectId,
                        batchTypeId,
                        deleteExported,
                        deleteExportedDelay,
                        routingNodes});
        }
        
        /// <summary>
        /// The five values are boxed into the array in parameter order. A null routingNodes still
        /// takes the fifth slot.
        /// </summary>
        public System.IAsyncResult BeginSaveRoutingSchema(int projectId, int batchTypeId, bool deleteExported, int deleteExportedDelay, RoutingNode[] routingNodes, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("SaveRoutingSchema", new object[] {
                        projectId,
                        batchTypeId,
                        deleteExported,
                        deleteExportedDelay,
                        routingNodes}, callback, asyncState);
        }
        
        /// <summary>
        /// Nothing is unpacked because the operation has no return. Calling EndInvoke is still how
        /// a server fault or transport error from the Begin call reaches the caller.
        /// </summary>
        public void EndSaveRoutingSchema(System.IAsyncResult asyncResult) {
            this.EndInvoke(asyncResult);
        }
        
        public void SaveRoutingSchemaAsync(int projectId, int batchTypeId, bool deleteExported, int deleteExportedDelay, RoutingNode[] routingNodes) {
            this.SaveRoutingSchemaAsync(projectId, batchTypeId, deleteExported, deleteExportedDelay, routingNodes, null);
        }
        
        /// <summary>
        /// Same lazy-callback and InvokeAsync pattern as LoadRoutingSchemaAsync. The five values
        /// must keep the order of the synchronous SaveRoutingSchema parameters.
        /// </summary>
        public void SaveRoutingSchemaAsync(int projectId, int batchTypeId, bool deleteExported, int deleteExportedDelay, RoutingNode[] routingNodes, object userState) {
            if ((this.SaveRoutingSchemaOperationCompleted == null)) {
                this.SaveRoutingSchemaOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSaveRoutingSchemaOperationCompleted);
            }
            // Example: saving project 7, batch type 2, with deleteExported true and a delay of 30
            // sends {7, 2, true, 30, nodes}. Swapping the two leading ints would still compile and
            // save under the wrong ids.
            this.InvokeAsync("SaveRoutingSchema", new object[] {
                        projectId,
                        batchTypeId,
                        deleteExported,
                        deleteExportedDelay,
                        routingNodes}, this.SaveRoutingSchemaOperationCompleted, userState);
        }
        
        private void OnSaveRoutingSchemaOperationCompleted(object arg) {
            // This operation returns nothing, so the plain AsyncCompletedEventArgs is used and
            // there is no Results to carry through.
            if ((this.SaveRoutingSchemaCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Cancelled is true when the call was stopped through the base class's CancelAsync
                // with this call's userState. Handlers should test it and Error before treating
                // the save as done.
                this.SaveRoutingSchemaCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// The return array is named "items" and may be nil. A nil response comes back as null
        /// rather than an empty array, so callers must check for both.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetTaskItems", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("items", IsNullable=true)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public TaskItemInfo[] GetTaskItems(int taskId) {
            // The single result at index 0 is the items array, which may be null as the attributes
            // above allow.
            object[] results = this.Invoke("GetTaskItems", new object[] {
                        taskId});
            // A nil items element reaches this cast as null, and the reference cast lets it
            // through without error.
            return ((TaskItemInfo[])(results[0]));
        }
        
        /// <summary>
        /// Only taskId is sent. The array result is read back in EndGetTaskItems from slot 0 of the
        /// response.
        /// </summary>
        public System.IAsyncResult BeginGetTaskItems(int taskId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetTaskItems", new object[] {
                        taskId}, callback, asyncState);
        }
        
        public TaskItemInfo[] EndGetTaskItems(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((TaskItemInfo[])(results[0]));
        }
        
        public void GetTaskItemsAsync(int taskId) {
            this.GetTaskItemsAsync(taskId, null);
        }
        
        /// <summary>
        /// This operation's callback field is separate from the other operations' fields, so each
        /// operation builds its own delegate the first time its Async form runs.
        /// </summary>
        public void GetTaskItemsAsync(int taskId, object userState) {
            if ((this.GetTaskItemsOperationCompleted == null)) {
                this.GetTaskItemsOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetTaskItemsOperationCompleted);
            }
            this.InvokeAsync("GetTaskItems", new object[] {
                        taskId}, this.GetTaskItemsOperationCompleted, userState);
        }
        
        /// <summary>
        /// Hands the whole Results array to GetTaskItemsCompletedEventArgs, which is where the
        /// items array is read. Nothing is raised when no handler is attached.
        /// </summary>
        private void OnGetTaskItemsOperationCompleted(object arg) {
            if ((this.GetTaskItemsCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetTaskItemsCompleted(this, new GetTaskItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// This call has the same response shape as GetTaskItems, also "items" of TaskItemInfo, but
        /// it is keyed by a batch id instead of a task id.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetBatchItems", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("items", IsNullable=true)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public TaskItemInfo[] GetBatchItems(int batchId) {
            // Identical request shape to GetTaskItems except for the key. The int is sent under
            // the batchId name, so a task id passed here is read by the service as a batch id.
            object[] results = this.Invoke("GetBatchItems", new object[] {
                        batchId});
            return ((TaskItemInfo[])(results[0]));
        }
        
        /// <summary>
        /// Begin form for the batch lookup. Completion is reported to the supplied callback, and
        /// the items are taken from EndGetBatchItems.
        /// </summary>
        public System.IAsyncResult BeginGetBatchItems(int batchId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetBatchItems", new object[] {
                        batchId}, callback, asyncState);
        }
        
        public TaskItemInfo[] EndGetBatchItems(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((TaskItemInfo[])(results[0]));
        }
        
        public void GetBatchItemsAsync(int batchId) {
            this.GetBatchItemsAsync(batchId, null);
        }
        
        /// <summary>
        /// Batch and task item requests use separate callback fields and events, so a
        /// GetTaskItemsCompleted handler never receives batch results.
        /// </summary>
        public void GetBatchItemsAsync(int batchId, object userState) {
            if ((this.GetBatchItemsOperationCompleted == null)) {
                this.GetBatchItemsOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetBatchItemsOperationCompleted);
            }
            this.InvokeAsync("GetBatchItems", new object[] {
                        batchId}, this.GetBatchItemsOperationCompleted, userState);
        }
        
        private void OnGetBatchItemsOperationCompleted(object arg) {
            if ((this.GetBatchItemsCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetBatchItemsCompleted(this, new GetBatchItemsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// Returns a bool and fills a Task through the out parameter. The request carries taskId
        /// and expandToPages; the response carries the return element first and taskInfo second.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetTaskInfo", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public bool GetTaskInfo(int taskId, bool expandToPages, out Task taskInfo) {
            // The out parameter is not part of the request array. Only the two input values go
            // out, and taskInfo is filled purely from the response.
            object[] results = this.Invoke("GetTaskInfo", new object[] {
                        taskId,
                        expandToPages});
            // Index 1 holds the out parameter taskInfo and index 0 holds the bool return value.
            // The two casts must stay in step with the order of the service's response elements.
            taskInfo = ((Task)(results[1]));
            return ((bool)(results[0]));
        }
        
        /// <summary>
        /// The Begin form has no out parameter, so taskInfo can only be obtained from
        /// EndGetTaskInfo once the call completes.
        /// </summary>
        public System.IAsyncResult BeginGetTaskInfo(int taskId, bool expandToPages, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetTaskInfo", new object[] {
                        taskId,
                        expandToPages}, callback, asyncState);
        }
        
        /// <summary>
        /// Example: a reply of true plus a task record arrives as {true, task}, so taskInfo gets
        /// the record and true is returned. These are the same two slots the blocking GetTaskInfo
        /// reads.
        /// </summary>
        public bool EndGetTaskInfo(System.IAsyncResult asyncResult, out Task taskInfo) {
            object[] results = this.EndInvoke(asyncResult);
            taskInfo = ((Task)(results[1]));
            return ((bool)(results[0]));
        }
        
        public void GetTaskInfoAsync(int taskId, bool expandToPages) {
            this.GetTaskInfoAsync(taskId, expandToPages, null);
        }
        
        /// <summary>
        /// expandToPages travels with taskId in every form, so the async reply has the same
        /// two-part shape as the blocking call's response.
        /// </summary>
        public void GetTaskInfoAsync(int taskId, bool expandToPages, object userState) {
            if ((this.GetTaskInfoOperationCompleted == null)) {
                this.GetTaskInfoOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetTaskInfoOperationCompleted);
            }
            this.InvokeAsync("GetTaskInfo", new object[] {
                        taskId,
                        expandToPages}, this.GetTaskInfoOperationCompleted, userState);
        }
        
        /// <summary>
        /// Both the bool and the Task come back inside Results. A handler reads them from
        /// GetTaskInfoCompletedEventArgs, not from an out parameter.
        /// </summary>
        private void OnGetTaskInfoOperationCompleted(object arg) {
            if ((this.GetTaskInfoCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetTaskInfoCompleted(this, new GetTaskInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// attributes is sent as an unsigned 32-bit value, so any bit pattern from 0 to 4294967295
        /// fits. The call has no return value and reports failure only by throwing.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SetTaskAttributes", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void SetTaskAttributes(int sessionId, int taskId, uint attributes) {
            // sessionId comes first, then taskId. Both are int, so swapping them compiles but
            // sends each value under the other's name.
            this.Invoke("SetTaskAttributes", new object[] {
                        sessionId,
                        taskId,
                        attributes});
        }
        
        public System.IAsyncResult BeginSetTaskAttributes(int sessionId, int taskId, uint attributes, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("SetTaskAttributes", new object[] {
                        sessionId,
                        taskId,
                        attributes}, callback, asyncState);
        }
        
        /// <summary>
        /// Completes the attribute change. With no result, this call is the only way a Begin caller
        /// learns whether the server accepted it.
        /// </summary>
        public void EndSetTaskAttributes(System.IAsyncResult asyncResult) {
            this.EndInvoke(asyncResult);
        }
        
        public void SetTaskAttributesAsync(int sessionId, int taskId, uint attributes) {
            this.SetTaskAttributesAsync(sessionId, taskId, attributes, null);
        }
        
        public void SetTaskAttributesAsync(int sessionId, int taskId, uint attributes, object userState) {
            if ((this.SetTaskAttributesOperationCompleted == null)) {
                this.SetTaskAttributesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSetTaskAttributesOperationCompleted);
            }
            // Example: setting the bits worth 2 and 16 on task 12 in session 5 sends {5, 12, 18u},
            // because 2 + 16 = 18.
            this.InvokeAsync("SetTaskAttributes", new object[] {
                        sessionId,
                        taskId,
                        attributes}, this.SetTaskAttributesOperationCompleted, userState);
        }
        
        private void OnSetTaskAttributesOperationCompleted(object arg) {
            if ((this.SetTaskAttributesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SetTaskAttributesCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// The users array may be nil, so a null return is possible.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetUsers", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("users", IsNullable=true)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public UserInfo[] GetUsers(int projectId) {
            // Only projectId is sent. The users array for that project comes back in slot 0 and is
            // null when the reply marks it nil.
            object[] results = this.Invoke("GetUsers", new object[] {
                        projectId});
            return ((UserInfo[])(results[0]));
        }
        
        public System.IAsyncResult BeginGetUsers(int projectId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetUsers", new object[] {
                        projectId}, callback, asyncState);
        }
        
        public UserInfo[] EndGetUsers(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((UserInfo[])(results[0]));
        }
        
        public void GetUsersAsync(int projectId) {
            this.GetUsersAsync(projectId, null);
        }
        
        public void GetUsersAsync(int projectId, object userState) {
            if ((this.GetUsersOperationCompleted == null)) {
                this.GetUsersOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetUsersOperationCompleted);
            }
            this.InvokeAsync("GetUsers", new object[] {
                        projectId}, this.GetUsersOperationCompleted, userState);
        }
        
        private void OnGetUsersOperationCompleted(object arg) {
            if ((this.GetUsersCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetUsersCompleted(this, new GetUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// Returns the same users array as GetUsers, narrowed by three keys sent in this order:
        /// projectId, batchTypeId, processingStage.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetUsersEx", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        [return: System.Xml.Serialization.XmlArrayAttribute("users", IsNullable=true)]
        public UserInfo[] GetUsersEx(int projectId, int batchTypeId, int processingStage) {
            // All three keys are ints, so the positional order here is the only thing that keeps
            // processingStage from being sent as batchTypeId.
            object[] results = this.Invoke("GetUsersEx", new object[] {
                        projectId,
                        batchTypeId,
                        processingStage});
            return ((UserInfo[])(results[0]));
        }
        
        public System.IAsyncResult BeginGetUsersEx(int projectId, int batchTypeId, int processingStage, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetUsersEx", new object[] {
                        projectId,
                        batchTypeId,
                        processingStage}, callback, asyncState);
        }
        
        public UserInfo[] EndGetUsersEx(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((UserInfo[])(results[0]));
        }
        
        public void GetUsersExAsync(int projectId, int batchTypeId, int processingStage) {
            this.GetUsersExAsync(projectId, batchTypeId, processingStage, null);
        }
        
        public void GetUsersExAsync(int projectId, int batchTypeId, int processingStage, object userState) {
            if ((this.GetUsersExOperationCompleted == null)) {
                this.GetUsersExOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetUsersExOperationCompleted);
            }
            // Example: project 3, batch type 1, stage 2 goes out as {3, 1, 2}. The completion
            // event later carries the same UserState given here.
            this.InvokeAsync("GetUsersEx", new object[] {
                        projectId,
                        batchTypeId,
                        processingStage}, this.GetUsersExOperationCompleted, userState);
        }
        
        /// <summary>
        /// Raises GetUsersExCompleted, not GetUsersCompleted, so handlers for the two user lookups
        /// stay separate.
        /// </summary>
        private void OnGetUsersExOperationCompleted(object arg) {
            if ((this.GetUsersExCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetUsersExCompleted(this, new GetUsersExCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// A single UserInfo is returned under the "return" element. It may be null if the element
        /// is absent.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetUserInfo", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public UserInfo GetUserInfo(int userId) {
            // The single userId is the whole request. The UserInfo is read from slot 0 with a
            // reference cast, so an absent record gives null, not an exception.
            object[] results = this.Invoke("GetUserInfo", new object[] {
                        userId});
            return ((UserInfo)(results[0]));
        }
        
        public System.IAsyncResult BeginGetUserInfo(int userId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetUserInfo", new object[] {
                        userId}, callback, asyncState);
        }
        
        public UserInfo EndGetUserInfo(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((UserInfo)(results[0]));
        }
        
        public void GetUserInfoAsync(int userId) {
            this.GetUserInfoAsync(userId, null);
        }
        
        public void GetUserInfoAsync(int userId, object userState) {
            if ((this.GetUserInfoOperationCompleted == null)) {
                this.GetUserInfoOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetUserInfoOperationCompleted);
            }
            this.InvokeAsync("GetUserInfo", new object[] {
                        userId}, this.GetUserInfoOperationCompleted, userState);
        }
        
        private void OnGetUserInfoOperationCompleted(object arg) {
            if ((this.GetUserInfoCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetUserInfoCompleted(this, new GetUserInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// The roles come back as a raw int array under "roles", which may be nil. No item
        /// attribute is given, so the default item element naming applies.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetCurrentUserRoles", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("roles", IsNullable=true)]
        public int[] GetCurrentUserRoles(int projectId) {
            // Roles are scoped to the projectId sent here. The int[] at slot 0 is null when the
            // element is nil and empty when the array has no items.
            object[] results = this.Invoke("GetCurrentUserRoles", new object[] {
                        projectId});
            return ((int[])(results[0]));
        }
        
        public System.IAsyncResult BeginGetCurrentUserRoles(int projectId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetCurrentUserRoles", new object[] {
                        projectId}, callback, asyncState);
        }
        
        public int[] EndGetCurrentUserRoles(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((int[])(results[0]));
        }
        
        public void GetCurrentUserRolesAsync(int projectId) {
            this.GetCurrentUserRolesAsync(projectId, null);
        }
        
        public void GetCurrentUserRolesAsync(int projectId, object userState) {
            if ((this.GetCurrentUserRolesOperationCompleted == null)) {
                this.GetCurrentUserRolesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetCurrentUserRolesOperationCompleted);
            }
            this.InvokeAsync("GetCurrentUserRoles", new object[] {
                        projectId}, this.GetCurrentUserRolesOperationCompleted, userState);
        }
        
        private void OnGetCurrentUserRolesOperationCompleted(object arg) {
            if ((this.GetCurrentUserRolesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetCurrentUserRolesCompleted(this, new GetCurrentUserRolesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// clientTime is sent as a 64-bit value next to the records. The records array may be nil,
        /// but it must not contain null entries.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#WriteToLog", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void WriteToLog(long clientTime, [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)] [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)] LogRecord[] records) {
            // clientTime goes first as a long, then the record array. Both travel in one request,
            // so every record in a batch shares the one clientTime value.
            this.Invoke("WriteToLog", new object[] {
                        clientTime,
                        records});
        }
        
        public System.IAsyncResult BeginWriteToLog(long clientTime, LogRecord[] records, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("WriteToLog", new object[] {
                        clientTime,
                        records}, callback, asyncState);
        }
        
        /// <summary>
        /// Has no result, but the Begin caller still needs this call to find out whether the log
        /// write failed.
        /// </summary>
        public void EndWriteToLog(System.IAsyncResult asyncResult) {
            this.EndInvoke(asyncResult);
        }
        
        public void WriteToLogAsync(long clientTime, LogRecord[] records) {
            this.WriteToLogAsync(clientTime, records, null);
        }
        
        public void WriteToLogAsync(long clientTime, LogRecord[] records, object userState) {
            if ((this.WriteToLogOperationCompleted == null)) {
                this.WriteToLogOperationCompleted = new System.Threading.SendOrPostCallback(this.OnWriteToLogOperationCompleted);
            }
            // Example: writing two records at client time 1000 sends {1000L, LogRecord[2]} as one
            // request.
            this.InvokeAsync("WriteToLog", new object[] {
                        clientTime,
                        records}, this.WriteToLogOperationCompleted, userState);
        }
        
        private void OnWriteToLogOperationCompleted(object arg) {
            if ((this.WriteToLogCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.WriteToLogCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// The account name is sent as a string. A null accountName is omitted from the request
        /// instead of being sent as an empty value.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#RegisterProcessingNode", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void RegisterProcessingNode(string accountName) {
            // The accountName string is the whole request. There is no return value, so success
            // shows only as the absence of an exception.
            this.Invoke("RegisterProcessingNode", new object[] {
                        accountName});
        }
        
        public System.IAsyncResult BeginRegisterProcessingNode(string accountName, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("RegisterProcessingNode", new object[] {
                        accountName}, callback, asyncState);
        }
        
        /// <summary>
        /// Ends a registration started by BeginRegisterProcessingNode; a failure from the server
        /// surfaces here, not at Begin.
        /// </summary>
        public void EndRegisterProcessingNode(System.IAsyncResult asyncResult) {
            this.EndInvoke(asyncResult);
        }
        
        public void RegisterProcessingNodeAsync(string accountName) {
            this.RegisterProcessingNodeAsync(accountName, null);
        }
        
        public void RegisterProcessingNodeAsync(string accountName, object userState) {
            if ((this.RegisterProcessingNodeOperationCompleted == null)) {
                this.RegisterProcessingNodeOperationCompleted = new System.Threading.SendOrPostCallback(this.OnRegisterProcessingNodeOperationCompleted);
            }
            // Registration completes through RegisterProcessingNodeCompleted with plain
            // AsyncCompletedEventArgs, so the handler has only Error, Cancelled and the UserState
            // given here.
            this.InvokeAsync("RegisterProcessingNode", new object[] {
                        accountName}, this.RegisterProcessingNodeOperationCompleted, userState);
        }
        
        private void OnRegisterProcessingNodeOperationCompleted(object arg) {
            if ((this.RegisterProcessingNodeCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.RegisterProcessingNodeCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// Unregister mirrors RegisterProcessingNode and takes the same account name.
        /// </summary>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#UnregisterProcessingNode", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void UnregisterProcessingNode(string accountName) {
            // Blocks until the server replies. With no return value, a completed call means the
            // server answered without a fault; any fault is thrown from Invoke.
            this.Invoke("UnregisterProcessingNode", new object[] {
                        accountName});
        }
        
        /// <summary>
        /// Begin form for unregistering. The outcome, including any fault, is collected only by
        /// passing this IAsyncResult to EndUnregisterProcessingNode.
        /// </summary>
        public System.IAsyncResult BeginUnregisterProcessingNode(string accountName, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("UnregisterProcessingNode", new object[] {
                        accountName}, callback, asyncState);
        }
        
        /// <summary>
        /// No Async/event variant appears for this operation, so only the synchronous and Begin/End
        /// forms are available here.
        /// </summary>
        public void EndUnregisterProcessingNode(System.IAsyncResult asyncResult) {
            // Discards the empty response; this call only waits for the outcome and rethrows it.
            this.EndInvoke(asyncResult);
        }
    }
}

#pragma warning restore 1591
