/*
 * Client-side SOAP proxy calls for opening and closing projects and for listing, searching,
 * adding, deleting, loading and saving batches, plus two maintenance queries that return id lists.
 * Each remote operation comes in up to three shapes that all go through the base
 * SoapHttpClientProtocol: a blocking call through Invoke, a Begin/End pair built on IAsyncResult,
 * and an event-based XxxAsync method. In every shape the arguments are packed into an object array
 * in the order of the web method's parameters, and the reply comes back as an object array holding
 * the return value first, followed by any ref or out values. The event-based shape keeps one
 * SendOrPostCallback per operation in a field of the class, created on first use. That callback
 * turns the base class's InvokeCompletedEventArgs into the operation's own Completed event. A
 * Begin call must be finished by passing its IAsyncResult to the matching End method, which is
 * where results are unpacked and remote errors are thrown.
 */
namespace WelleLiaWebServices{
    using System.Web.Services;
    using System.ComponentModel;
    using System.Web.Services.Protocols;
    using System;
    using System.Xml.Serialization;
    
    
    /// <remarks/>
    public partial class WelleLiaWebServices : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        /// <remarks/>
        public System.IAsyncResult BeginOpenProject(int sessionId, int projectId, System.AsyncCallback callback, object asyncState) {
            // BeginInvoke starts the request and returns at once. The operation name must match a
            // method of this class that carries a SoapDocumentMethod attribute, because the base
            // class reads the message layout from that method.
            return this.BeginInvoke("OpenProject", new object[] {
                        sessionId,
                        projectId}, callback, asyncState);
        }
        
        /// <remarks/>
        public void EndOpenProject(System.IAsyncResult asyncResult) {
            // EndInvoke waits for the request if it is still running and throws any SOAP or
            // transport error it hit. OpenProject has no return value, so the reply array is not
            // read.
            this.EndInvoke(asyncResult);
        }
        
        /// <remarks/>
        public void OpenProjectAsync(int sessionId, int projectId) {
            // A null userState means this call cannot be told apart from other pending calls when
            // CancelAsync is used or when the Completed event is handled.
            this.OpenProjectAsync(sessionId, projectId, null);
        }
        
        /// <remarks/>
        public void OpenProjectAsync(int sessionId, int projectId, object userState) {
            // The callback delegate is created once and kept in a field, so every later
            // OpenProjectAsync call reuses the same instance.
            if ((this.OpenProjectOperationCompleted == null)) {
                this.OpenProjectOperationCompleted = new System.Threading.SendOrPostCallback(this.OnOpenProjectOperationCompleted);
            }
            // InvokeAsync captures the caller's synchronization context. It later posts the
            // callback there with an InvokeCompletedEventArgs, so a caller on a UI thread receives
            // the completion on that same thread.
            this.InvokeAsync("OpenProject", new object[] {
                        sessionId,
                        projectId}, this.OpenProjectOperationCompleted, userState);
        }
        
        /// <summary>
        /// Runs in the context captured by InvokeAsync. It forwards the outcome to
        /// OpenProjectCompleted.
        /// </summary>
        private void OnOpenProjectOperationCompleted(object arg) {
            // When no handler is subscribed, the outcome is dropped, and that includes any Error
            // the call produced.
            if ((this.OpenProjectCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // OpenProject returns nothing, so the plain AsyncCompletedEventArgs is enough.
                // Only Error, Cancelled and UserState are carried over from the base arguments.
                this.OpenProjectCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#CloseProject", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void CloseProject(int sessionId, int projectId) {
            // This is a blocking call. The SoapDocumentMethod attribute above makes the arguments
            // go out as a wrapped literal body in the urn:WelleLiaWebServices namespace, and a
            // server fault is thrown here as an exception.
            this.Invoke("CloseProject", new object[] {
                        sessionId,
                        projectId});
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginCloseProject(int sessionId, int projectId, System.AsyncCallback callback, object asyncState) {
            // The same pair of sessionId and projectId goes out as in the blocking call. Until
            // EndCloseProject is called, the request may still be in flight.
            return this.BeginInvoke("CloseProject", new object[] {
                        sessionId,
                        projectId}, callback, asyncState);
        }
        
        /// <remarks/>
        public void EndCloseProject(System.IAsyncResult asyncResult) {
            // This is called only to wait for the call and to surface errors, because CloseProject
            // carries no result.
            this.EndInvoke(asyncResult);
        }
        
        /// <remarks/>
        public void CloseProjectAsync(int sessionId, int projectId) {
            // This overload passes a null userState to the overload below.
            this.CloseProjectAsync(sessionId, projectId, null);
        }
        
        /// <remarks/>
        public void CloseProjectAsync(int sessionId, int projectId, object userState) {
            // The callback is created lazily, in the same way as for OpenProject, and it stays in
            // its own field for this operation.
            if ((this.CloseProjectOperationCompleted == null)) {
                this.CloseProjectOperationCompleted = new System.Threading.SendOrPostCallback(this.OnCloseProjectOperationCompleted);
            }
            this.InvokeAsync("CloseProject", new object[] {
                        sessionId,
                        projectId}, this.CloseProjectOperationCompleted, userState);
        }
        
        /// <summary>
        /// This raises CloseProjectCompleted, and only when someone has subscribed. Without a
        /// subscriber, any failure goes unreported.
        /// </summary>
        private void OnCloseProjectOperationCompleted(object arg) {
            if ((this.CloseProjectCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.CloseProjectCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetBatches", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("batches", IsNullable=true)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public BatchInfo[] GetBatches(int projectId, bool trainingBatches) {
            // The reply array holds the return value at index 0. GetBatches has no ref or out
            // parameters, so that is its only entry.
            object[] results = this.Invoke("GetBatches", new object[] {
                        projectId,
                        trainingBatches});
            // The return array is declared nullable under the element name "batches", so a nil or
            // missing element comes back as null rather than as an empty array.
            return ((BatchInfo[])(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetBatches(int projectId, bool trainingBatches, System.AsyncCallback callback, object asyncState) {
            // The parameters projectId and trainingBatches go out in the same order as in the
            // blocking GetBatches call. The order matters because the base class maps the array to
            // parameters by position.
            return this.BeginInvoke("GetBatches", new object[] {
                        projectId,
                        trainingBatches}, callback, asyncState);
        }
        
        /// <remarks/>
        public BatchInfo[] EndGetBatches(System.IAsyncResult asyncResult) {
            // EndInvoke blocks until the reply arrives and throws if the call failed, so the cast
            // below runs only on a successful reply.
            object[] results = this.EndInvoke(asyncResult);
            // As in the blocking call, the result can be null when the server sends a nil
            // "batches" element.
            return ((BatchInfo[])(results[0]));
        }
        
        /// <remarks/>
        public void GetBatchesAsync(int projectId, bool trainingBatches) {
            // This overload forwards with a null userState.
            this.GetBatchesAsync(projectId, trainingBatches, null);
        }
        
        /// <remarks/>
        public void GetBatchesAsync(int projectId, bool trainingBatches, object userState) {
            // The callback is created on first use and reused by every later GetBatchesAsync call.
            if ((this.GetBatchesOperationCompleted == null)) {
                this.GetBatchesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetBatchesOperationCompleted);
            }
            this.InvokeAsync("GetBatches", new object[] {
                        projectId,
                        trainingBatches}, this.GetBatchesOperationCompleted, userState);
        }
        
        /// <summary>
        /// This handler is invoked through the callback kept in GetBatchesOperationCompleted.
        /// </summary>
        private void OnGetBatchesOperationCompleted(object arg) {
            if ((this.GetBatchesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // The raw Results array is handed to GetBatchesCompletedEventArgs, which unpacks
                // the batches for the subscriber. Error and Cancelled are passed through
                // unchanged.
                this.GetBatchesCompleted(this, new GetBatchesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetUpdatedBatches", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        [return: System.Xml.Serialization.XmlArrayAttribute("batches", IsNullable=true)]
        public BatchInfo[] GetUpdatedBatches(int projectId, ref long timeStamp, bool trainingBatches) {
            // timeStamp travels in both directions. It is sent as the second argument and comes
            // back as a ref value after the return value.
            object[] results = this.Invoke("GetUpdatedBatches", new object[] {
                        projectId,
                        timeStamp,
                        trainingBatches});
            // The caller's timeStamp is overwritten with index 1 of the reply. For example, a
            // value of 0 passed in is replaced by whatever the server returned, and the caller can
            // then send that value on the next call.
            timeStamp = ((long)(results[1]));
            // Index 0 is the returned batch array, which may be null for the same reason as in
            // GetBatches.
            return ((BatchInfo[])(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetUpdatedBatches(int projectId, long timeStamp, bool trainingBatches, System.AsyncCallback callback, object asyncState) {
            // In the Begin form timeStamp is passed by value. The updated value is only available
            // from EndGetUpdatedBatches.
            return this.BeginInvoke("GetUpdatedBatches", new object[] {
                        projectId,
                        timeStamp,
                        trainingBatches}, callback, asyncState);
        }
        
        /// <remarks/>
        public BatchInfo[] EndGetUpdatedBatches(System.IAsyncResult asyncResult, out long timeStamp) {
            // After EndInvoke the reply has the same layout as in the blocking call: batches at
            // index 0 and the new timestamp at index 1.
            object[] results = this.EndInvoke(asyncResult);
            // This out parameter is how the Begin/End form hands back the timestamp that the
            // blocking form writes through ref.
            timeStamp = ((long)(results[1]));
            return ((BatchInfo[])(results[0]));
        }
        
        /// <remarks/>
        public void GetUpdatedBatchesAsync(int projectId, long timeStamp, bool trainingBatches) {
            // This overload forwards with a null userState.
            this.GetUpdatedBatchesAsync(projectId, timeStamp, trainingBatches, null);
        }
        
        /// <remarks/>
        public void GetUpdatedBatchesAsync(int projectId, long timeStamp, bool trainingBatches, object userState) {
            // The delegate is created once for this operation and cached in its field.
            if ((this.GetUpdatedBatchesOperationCompleted == null)) {
                this.GetUpdatedBatchesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetUpdatedBatchesOperationCompleted);
            }
            // In the event-based form the updated timestamp is not written back into any variable.
            // It reaches the subscriber only inside the Results array.
            this.InvokeAsync("GetUpdatedBatches", new object[] {
                        projectId,
                        timeStamp,
                        trainingBatches}, this.GetUpdatedBatchesOperationCompleted, userState);
        }
        
        /// <summary>
        /// This raises GetUpdatedBatchesCompleted when at least one handler is subscribed.
        /// </summary>
        private void OnGetUpdatedBatchesOperationCompleted(object arg) {
            if ((this.GetUpdatedBatchesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // GetUpdatedBatchesCompletedEventArgs receives the whole Results array, which
                // holds both the batches and the returned timestamp.
                this.GetUpdatedBatchesCompleted(this, new GetUpdatedBatchesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#FindBatches", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("batches", IsNullable=true)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public BatchInfo[] FindBatches(int projectId, string name) {
            // The name is sent exactly as given. A null name is passed on to the serializer in the
            // request array just like any other value.
            object[] results = this.Invoke("FindBatches", new object[] {
                        projectId,
                        name});
            // The batch array at index 0 may be null when the server returns a nil "batches"
            // element.
            return ((BatchInfo[])(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginFindBatches(int projectId, string name, System.AsyncCallback callback, object asyncState) {
            // This begins the same FindBatches request without blocking.
            return this.BeginInvoke("FindBatches", new object[] {
                        projectId,
                        name}, callback, asyncState);
        }
        
        /// <remarks/>
        public BatchInfo[] EndFindBatches(System.IAsyncResult asyncResult) {
            // EndInvoke throws on failure, and on success the batches are at index 0.
            object[] results = this.EndInvoke(asyncResult);
            return ((BatchInfo[])(results[0]));
        }
        
        /// <remarks/>
        public void FindBatchesAsync(int projectId, string name) {
            // This overload forwards with a null userState.
            this.FindBatchesAsync(projectId, name, null);
        }
        
        /// <remarks/>
        public void FindBatchesAsync(int projectId, string name, object userState) {
            // The callback is created on the first call and reused for the rest of the proxy's
            // life.
            if ((this.FindBatchesOperationCompleted == null)) {
                this.FindBatchesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnFindBatchesOperationCompleted);
            }
            // This runs the request through the base class. Completion later arrives through
            // OnFindBatchesOperationCompleted.
            this.InvokeAsync("FindBatches", new object[] {
                        projectId,
                        name}, this.FindBatchesOperationCompleted, userState);
        }
        
        /// <summary>
        /// This forwards the outcome to FindBatchesCompleted. Nothing happens when no one has
        /// subscribed.
        /// </summary>
        private void OnFindBatchesOperationCompleted(object arg) {
            if ((this.FindBatchesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // The subscriber reads the batches from the wrapped Results array through
                // FindBatchesCompletedEventArgs.
                this.FindBatchesCompleted(this, new FindBatchesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetFilteredBatches", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("totalBatchesCount")]
        public int GetFilteredBatches(int sessionId, int projectId, int batchTypeId, [System.Xml.Serialization.XmlArrayItemAttribute("stageType", IsNullable=false)] [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)] int[] stageTypes, [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)] [System.Xml.Serialization.XmlArrayItemAttribute("stageExtId", IsNullable=false)] int[] stageExtIds, string name, bool trainingBatches, long startDate, long stopDate, int firstRecord, int recordsCount, [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)] [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)] RegistrationPropertyInfo[] filterRegParams, [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)] [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)] out BatchInfo[] batches) {
            // There are twelve request values in the same order as the parameters. The out
            // parameter batches is not part of the request, because out values only come back in
            // the reply. firstRecord and recordsCount are sent unchanged.
            object[] results = this.Invoke("GetFilteredBatches", new object[] {
                        sessionId,
                        projectId,
                        batchTypeId,
                        stageTypes,
                        stageExtIds,
                        name,
                        trainingBatches,
                        startDate,
                        stopDate,
                        firstRecord,
                        recordsCount,
                        filterRegParams});
            // Out values follow the return value in the reply, so batches is at index 1. Its
            // element may be nil, which gives null here.
            batches = ((BatchInfo[])(results[1]));
            // Index 0 is the int returned under the element name "totalBatchesCount". It is a
            // separate value from batches and is read independently of it.
            return ((int)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetFilteredBatches(int sessionId, int projectId, int batchTypeId, int[] stageTypes, int[] stageExtIds, string name, bool trainingBatches, long startDate, long stopDate, int firstRecord, int recordsCount, RegistrationPropertyInfo[] filterRegParams, System.AsyncCallback callback, object asyncState) {
            // The Begin form takes the same twelve request values. The batches array and the count
            // are obtained later from EndGetFilteredBatches.
            return this.BeginInvoke("GetFilteredBatches", new object[] {
                        sessionId,
                        projectId,
                        batchTypeId,
                        stageTypes,
                        stageExtIds,
                        name,
                        trainingBatches,
                        startDate,
                        stopDate,
                        firstRecord,
                        recordsCount,
                        filterRegParams}, callback, asyncState);
        }
        
        /// <remarks/>
        public int EndGetFilteredBatches(System.IAsyncResult asyncResult, out BatchInfo[] batches) {
            // This reply has the same layout as the blocking call: the count at index 0 and the
            // batches at index 1.
            object[] results = this.EndInvoke(asyncResult);
            batches = ((BatchInfo[])(results[1]));
            return ((int)(results[0]));
        }
        
        /// <remarks/>
        public void GetFilteredBatchesAsync(int sessionId, int projectId, int batchTypeId, int[] stageTypes, int[] stageExtIds, string name, bool trainingBatches, long startDate, long stopDate, int firstRecord, int recordsCount, RegistrationPropertyInfo[] filterRegParams) {
            // This overload forwards all twelve values unchanged and adds a null userState.
            this.GetFilteredBatchesAsync(sessionId, projectId, batchTypeId, stageTypes, stageExtIds, name, trainingBatches, startDate, stopDate, firstRecord, recordsCount, filterRegParams, null);
        }
        
        /// <remarks/>
        public void GetFilteredBatchesAsync(int sessionId, int projectId, int batchTypeId, int[] stageTypes, int[] stageExtIds, string name, bool trainingBatches, long startDate, long stopDate, int firstRecord, int recordsCount, RegistrationPropertyInfo[] filterRegParams, object userState) {
            // The callback is created once and cached in this operation's field.
            if ((this.GetFilteredBatchesOperationCompleted == null)) {
                this.GetFilteredBatchesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetFilteredBatchesOperationCompleted);
            }
            // The request array here must stay identical in order and count to the blocking and
            // Begin forms, because all three describe the same web method.
            this.InvokeAsync("GetFilteredBatches", new object[] {
                        sessionId,
                        projectId,
                        batchTypeId,
                        stageTypes,
                        stageExtIds,
                        name,
                        trainingBatches,
                        startDate,
                        stopDate,
                        firstRecord,
                        recordsCount,
                        filterRegParams}, this.GetFilteredBatchesOperationCompleted, userState);
        }
        
        /// <summary>
        /// This raises GetFilteredBatchesCompleted, but only when a handler is subscribed.
        /// </summary>
        private void OnGetFilteredBatchesOperationCompleted(object arg) {
            if ((this.GetFilteredBatchesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // GetFilteredBatchesCompletedEventArgs receives the raw Results array, so the
                // count and the batches are unpacked from indexes 0 and 1 there.
                this.GetFilteredBatchesCompleted(this, new GetFilteredBatchesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetBatchesForDelayedRemove", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("batchIds", IsNullable=true)]
        public int[] GetBatchesForDelayedRemove() {
            // An empty argument array is passed because the web method takes no parameters. The
            // number of entries must match the method's parameter count.
            object[] results = this.Invoke("GetBatchesForDelayedRemove", new object[0]);
            // The id list comes back under "batchIds" and is declared nullable, so it may be null
            // instead of an empty array.
            return ((int[])(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetBatchesForDelayedRemove(System.AsyncCallback callback, object asyncState) {
            // This starts the parameterless request and returns at once.
            return this.BeginInvoke("GetBatchesForDelayedRemove", new object[0], callback, asyncState);
        }
        
        /// <remarks/>
        public int[] EndGetBatchesForDelayedRemove(System.IAsyncResult asyncResult) {
            // This waits for the reply, rethrows any failure and returns the id array from index
            // 0.
            object[] results = this.EndInvoke(asyncResult);
            return ((int[])(results[0]));
        }
        
        /// <remarks/>
        public void GetBatchesForDelayedRemoveAsync() {
            // This overload forwards with a null userState.
            this.GetBatchesForDelayedRemoveAsync(null);
        }
        
        /// <remarks/>
        public void GetBatchesForDelayedRemoveAsync(object userState) {
            // The callback is created on first use and cached.
            if ((this.GetBatchesForDelayedRemoveOperationCompleted == null)) {
                this.GetBatchesForDelayedRemoveOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetBatchesForDelayedRemoveOperationCompleted);
            }
            // As in the blocking call, the argument array is empty.
            this.InvokeAsync("GetBatchesForDelayedRemove", new object[0], this.GetBatchesForDelayedRemoveOperationCompleted, userState);
        }
        
        /// <summary>
        /// This forwards the outcome to GetBatchesForDelayedRemoveCompleted when it has
        /// subscribers.
        /// </summary>
        private void OnGetBatchesForDelayedRemoveOperationCompleted(object arg) {
            if ((this.GetBatchesForDelayedRemoveCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetBatchesForDelayedRemoveCompleted(this, new GetBatchesForDelayedRemoveCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetExpiredSessions", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("sessionIds", IsNullable=true)]
        public int[] GetExpiredSessions() {
            // This takes no parameters, so an empty array is sent. The reply's only entry is the
            // id list returned under "sessionIds".
            object[] results = this.Invoke("GetExpiredSessions", new object[0]);
            // The array may be null, because its element is declared nullable.
            return ((int[])(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetExpiredSessions(System.AsyncCallback callback, object asyncState) {
            // This starts the parameterless GetExpiredSessions request without blocking.
            return this.BeginInvoke("GetExpiredSessions", new object[0], callback, asyncState);
        }
        
        /// <remarks/>
        public int[] EndGetExpiredSessions(System.IAsyncResult asyncResult) {
            // This finishes the request, throws if it failed, and reads the id array from index 0.
            object[] results = this.EndInvoke(asyncResult);
            return ((int[])(results[0]));
        }
        
        /// <remarks/>
        public void GetExpiredSessionsAsync() {
            // This overload forwards with a null userState.
            this.GetExpiredSessionsAsync(null);
        }
        
        /// <remarks/>
        public void GetExpiredSessionsAsync(object userState) {
            // The callback is created once and kept for reuse.
            if ((this.GetExpiredSessionsOperationCompleted == null)) {
                this.GetExpiredSessionsOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetExpiredSessionsOperationCompleted);
            }
            // Completion is later posted to OnGetExpiredSessionsOperationCompleted in the caller's
            // captured context.
            this.InvokeAsync("GetExpiredSessions", new object[0], this.GetExpiredSessionsOperationCompleted, userState);
        }
        
        /// <summary>
        /// This raises GetExpiredSessionsCompleted, but only when a handler is subscribed.
        /// </summary>
        private void OnGetExpiredSessionsOperationCompleted(object arg) {
            if ((this.GetExpiredSessionsCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetExpiredSessionsCompleted(this, new GetExpiredSessionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#AddNewBatch", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public int AddNewBatch(int sessionId, int projectId, BatchInfo batchInfo) {
            // batchInfo is serialized as part of the request, and the int at index 0 of the reply
            // is the value returned under the element "return".
            object[] results = this.Invoke("AddNewBatch", new object[] {
                        sessionId,
                        projectId,
                        batchInfo});
            // The unboxing cast expects an int at index 0. A successful reply to this method
            // always puts its declared return value there.
            return ((int)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginAddNewBatch(int sessionId, int projectId, BatchInfo batchInfo, System.AsyncCallback callback, object asyncState) {
            // This starts AddNewBatch with the same three arguments as the blocking call.
            return this.BeginInvoke("AddNewBatch", new object[] {
                        sessionId,
                        projectId,
                        batchInfo}, callback, asyncState);
        }
        
        /// <remarks/>
        public int EndAddNewBatch(System.IAsyncResult asyncResult) {
            // This waits for the reply, throws if the call failed, and returns the int from index
            // 0.
            object[] results = this.EndInvoke(asyncResult);
            return ((int)(results[0]));
        }
        
        /// <remarks/>
        public void AddNewBatchAsync(int sessionId, int projectId, BatchInfo batchInfo) {
            // This overload forwards with a null userState.
            this.AddNewBatchAsync(sessionId, projectId, batchInfo, null);
        }
        
        /// <remarks/>
        public void AddNewBatchAsync(int sessionId, int projectId, BatchInfo batchInfo, object userState) {
            // The callback is created on first use and cached in its field.
            if ((this.AddNewBatchOperationCompleted == null)) {
                this.AddNewBatchOperationCompleted = new System.Threading.SendOrPostCallback(this.OnAddNewBatchOperationCompleted);
            }
            this.InvokeAsync("AddNewBatch", new object[] {
                        sessionId,
                        projectId,
                        batchInfo}, this.AddNewBatchOperationCompleted, userState);
        }
        
        /// <summary>
        /// This wraps Results in AddNewBatchCompletedEventArgs for subscribers of
        /// AddNewBatchCompleted.
        /// </summary>
        private void OnAddNewBatchOperationCompleted(object arg) {
            if ((this.AddNewBatchCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.AddNewBatchCompleted(this, new AddNewBatchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#DeleteBatch", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public bool DeleteBatch(int sessionId, int batchId) {
            // Two ids are sent. The reply holds one bool, returned under the element "return".
            object[] results = this.Invoke("DeleteBatch", new object[] {
                        sessionId,
                        batchId});
            // The bool is unboxed from index 0. A failed call throws before this line is reached,
            // so a false here is a value the server actually returned.
            return ((bool)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginDeleteBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState) {
            // This starts DeleteBatch without blocking.
            return this.BeginInvoke("DeleteBatch", new object[] {
                        sessionId,
                        batchId}, callback, asyncState);
        }
        
        /// <remarks/>
        public bool EndDeleteBatch(System.IAsyncResult asyncResult) {
            // This blocks until the reply arrives, then returns the bool from index 0 or throws
            // the call's error.
            object[] results = this.EndInvoke(asyncResult);
            return ((bool)(results[0]));
        }
        
        /// <remarks/>
        public void DeleteBatchAsync(int sessionId, int batchId) {
            // This overload forwards with a null userState.
            this.DeleteBatchAsync(sessionId, batchId, null);
        }
        
        /// <remarks/>
        public void DeleteBatchAsync(int sessionId, int batchId, object userState) {
            // The callback is created once and reused for every later DeleteBatchAsync call.
            if ((this.DeleteBatchOperationCompleted == null)) {
                this.DeleteBatchOperationCompleted = new System.Threading.SendOrPostCallback(this.OnDeleteBatchOperationCompleted);
            }
            this.InvokeAsync("DeleteBatch", new object[] {
                        sessionId,
                        batchId}, this.DeleteBatchOperationCompleted, userState);
        }
        
        /// <summary>
        /// This raises DeleteBatchCompleted with the wrapped Results, and only when a handler is
        /// subscribed.
        /// </summary>
        private void OnDeleteBatchOperationCompleted(object arg) {
            if ((this.DeleteBatchCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.DeleteBatchCompleted(this, new DeleteBatchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#LoadBatch", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public BatchInfo LoadBatch(int batchId) {
            // Only batchId is sent. The reply's single entry is the BatchInfo returned under
            // "return".
            object[] results = this.Invoke("LoadBatch", new object[] {
                        batchId});
            return ((BatchInfo)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginLoadBatch(int batchId, System.AsyncCallback callback, object asyncState) {
            // This starts LoadBatch without blocking.
            return this.BeginInvoke("LoadBatch", new object[] {
                        batchId}, callback, asyncState);
        }
        
        /// <remarks/>
        public BatchInfo EndLoadBatch(System.IAsyncResult asyncResult) {
            // This waits for the reply and throws if the call failed. Otherwise the BatchInfo is
            // at index 0.
            object[] results = this.EndInvoke(asyncResult);
            return ((BatchInfo)(results[0]));
        }
        
        /// <remarks/>
        public void LoadBatchAsync(int batchId) {
            // This overload forwards with a null userState.
            this.LoadBatchAsync(batchId, null);
        }
        
        /// <remarks/>
        public void LoadBatchAsync(int batchId, object userState) {
            // The callback is created once for LoadBatch and cached.
            if ((this.LoadBatchOperationCompleted == null)) {
                this.LoadBatchOperationCompleted = new System.Threading.SendOrPostCallback(this.OnLoadBatchOperationCompleted);
            }
            this.InvokeAsync("LoadBatch", new object[] {
                        batchId}, this.LoadBatchOperationCompleted, userState);
        }
        
        /// <summary>
        /// This forwards the outcome, with Results wrapped in LoadBatchCompletedEventArgs, when
        /// LoadBatchCompleted has subscribers.
        /// </summary>
        private void OnLoadBatchOperationCompleted(object arg) {
            if ((this.LoadBatchCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.LoadBatchCompleted(this, new LoadBatchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SaveBatch", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void SaveBatch(LockInfo lockInfo, BatchInfo batchInfo) {
            // lockInfo and batchInfo are sent together in one request. SaveBatch declares no
            // return value, so the method gives the caller nothing back, and a failure is reported
            // only as a thrown exception.
            object[] results = this.Invoke("SaveBatch", new object[] {
                        lockInfo,
                        batchInfo});
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginSaveBatch(LockInfo lockInfo, BatchInfo batchInfo, System.AsyncCallback callback, object asyncState) {
            // This starts SaveBatch with the same lockInfo and batchInfo pair as the blocking
            // call.
            return this.BeginInvoke("SaveBatch", new object[] {
                        lockInfo,
                        batchInfo}, callback, asyncState);
        }
        
        /// <remarks/>
        public void EndSaveBatch(System.IAsyncResult asyncResult) {
            // This is called to wait for completion and to surface any error, because SaveBatch
            // carries no result.
            this.EndInvoke(asyncResult);
        }
        
        /// <remarks/>
        public void SaveBatchAsync(LockInfo lockInfo, BatchInfo batchInfo) {
            // This overload forwards with a null userState.
            this.SaveBatchAsync(lockInfo, batchInfo, null);
        }
        
        /// <remarks/>
        public void SaveBatchAsync(LockInfo lockInfo, BatchInfo batchInfo, object userState) {
            // The callback field is filled on first use. Its target is the handler named
            // OnSaveBatchOperationCompleted.
            if ((this.SaveBatchOperationCompleted == null)) {
                this.SaveBatchOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSaveBatchOperationCompleted);
            }
            // This sends the lockInfo and batchInfo pair through the base class's event-based
            // path, which later invokes SaveBatchOperationCompleted with the outcome.
            this.InvokeAsync("SaveBatch", new object[] {
                        lockInfo,
                        batchInfo}, this.SaveBatchOperationCompleted, userState);
        }
    }
}
