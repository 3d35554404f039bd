/*
 * Client-side SOAP calls for batch and document operations on a remote web service, each offered
 * in three calling styles over the base SoapHttpClientProtocol. The blocking form calls Invoke,
 * which serializes the argument array into a document/literal wrapped request and returns an
 * object array holding the return value first, then any out or ref values in declaration order.
 * The Begin/End pair splits the same call for the IAsyncResult pattern. The ...Async form calls
 * InvokeAsync with a SendOrPostCallback cached in a field, whose handler turns
 * InvokeCompletedEventArgs into the matching public Completed event. Every variant of one
 * operation passes the same operation name and argument order, since the base class finds the
 * call's SOAP metadata on this class by that name.
 */
namespace WelleLiaWebServices {
    using System.Web.Services;
    using System.ComponentModel;
    using System.Web.Services.Protocols;
    using System;
    using System.Xml.Serialization;
    
    
    public partial class WelleLiaWebServices : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        /// <summary>
        /// Completion handler for the event-based SaveBatch call, run by the base class through the
        /// operation's synchronization context. It raises SaveBatchCompleted only when a handler is
        /// attached; with no subscriber the outcome, including any error, is dropped without
        /// notice.
        /// </summary>
        private void OnSaveBatchOperationCompleted(object arg) {
            if ((this.SaveBatchCompleted != null)) {
                // The argument arrives typed as object because SendOrPostCallback is untyped. Only
                // Error, Cancelled and UserState are forwarded; Results is not read because this
                // operation hands back no values.
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SaveBatchCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// Document/literal, wrapped: the method name becomes the wrapper element in the
        /// "urn:WelleLiaWebServices" namespace, and each parameter name becomes a child
        /// element. Renaming a parameter therefore changes the wire format and the server will no
        /// longer bind it.
        /// </summary>
        [SoapDocumentMethodAttribute("#OpenBatch", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public bool OpenBatch(int sessionId, int batchId) {
            // Invoke blocks until the response arrives, and a SOAP fault comes out of this call as
            // an exception rather than as a false return. The name string must equal this method's
            // name, because the base class looks up the attribute metadata above by it.
            object[] results = this.Invoke("OpenBatch", new object[] {
                        sessionId,
                        batchId});
            // Slot 0 holds the unwrapped "return" element. With no out or ref parameters, that is
            // the only value read.
            return ((bool)(results[0]));
        }
        
        /// <summary>
        /// Sends the same request without blocking and returns the IAsyncResult that EndOpenBatch
        /// needs. callback and asyncState go straight to the base class.
        /// </summary>
        public System.IAsyncResult BeginOpenBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("OpenBatch", new object[] {
                        sessionId,
                        batchId}, callback, asyncState);
        }
        
        /// <summary>
        /// Takes the IAsyncResult from BeginOpenBatch. EndInvoke waits if the call is still running
        /// and throws any transport or SOAP error here, so results[0] is the same bool the blocking
        /// form returns.
        /// </summary>
        public bool EndOpenBatch(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((bool)(results[0]));
        }
        
        /// <summary>
        /// Passes null as userState, so the completed event carries no token for telling
        /// overlapping calls apart.
        /// </summary>
        public void OpenBatchAsync(int sessionId, int batchId) {
            this.OpenBatchAsync(sessionId, batchId, null);
        }
        
        public void OpenBatchAsync(int sessionId, int batchId, object userState) {
            // The delegate is built on the first async call and kept in a field, so later calls
            // reuse that one instance.
            if ((this.OpenBatchOperationCompleted == null)) {
                this.OpenBatchOperationCompleted = new System.Threading.SendOrPostCallback(this.OnOpenBatchOperationCompleted);
            }
            // Returns at once. When the response or an error arrives, the base class calls
            // OpenBatchOperationCompleted with an InvokeCompletedEventArgs that carries the
            // results and this userState.
            this.InvokeAsync("OpenBatch", new object[] {
                        sessionId,
                        batchId}, this.OpenBatchOperationCompleted, userState);
        }
        
        /// <summary>
        /// Forwards the base class's completion to the public OpenBatchCompleted event. If nobody
        /// has subscribed, the result and any error are discarded.
        /// </summary>
        private void OnOpenBatchOperationCompleted(object arg) {
            if ((this.OpenBatchCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // The whole Results array goes to OpenBatchCompletedEventArgs, so its slot 0 holds
                // the same bool the blocking OpenBatch returns.
                this.OpenBatchCompleted(this, new OpenBatchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// The SOAPAction "#CloseBatch" and the wrapper element name must match the server. As with
        /// OpenBatch, sessionId and then batchId are sent.
        /// </summary>
        [SoapDocumentMethodAttribute("#CloseBatch", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void CloseBatch(int sessionId, int batchId) {
            // The returned array is ignored because the response carries no values. The call still
            // blocks until the server answers, so a fault surfaces here as an exception.
            this.Invoke("CloseBatch", new object[] {
                        sessionId,
                        batchId});
        }
        
        /// <summary>
        /// Same request as CloseBatch without blocking; pair the returned IAsyncResult with
        /// EndCloseBatch.
        /// </summary>
        public System.IAsyncResult BeginCloseBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("CloseBatch", new object[] {
                        sessionId,
                        batchId}, callback, asyncState);
        }
        
        /// <summary>
        /// Nothing is unpacked. This call only waits for completion and throws any error that the
        /// request produced.
        /// </summary>
        public void EndCloseBatch(System.IAsyncResult asyncResult) {
            this.EndInvoke(asyncResult);
        }
        
        /// <summary>
        /// Overload that passes a null userState to the full form below.
        /// </summary>
        public void CloseBatchAsync(int sessionId, int batchId) {
            this.CloseBatchAsync(sessionId, batchId, null);
        }
        
        public void CloseBatchAsync(int sessionId, int batchId, object userState) {
            // Lazily creates and caches the completion delegate, the same way every ...Async
            // method here does.
            if ((this.CloseBatchOperationCompleted == null)) {
                this.CloseBatchOperationCompleted = new System.Threading.SendOrPostCallback(this.OnCloseBatchOperationCompleted);
            }
            // Only sessionId and batchId go to the server. userState stays on the client and comes
            // back unchanged in the event args.
            this.InvokeAsync("CloseBatch", new object[] {
                        sessionId,
                        batchId}, this.CloseBatchOperationCompleted, userState);
        }
        
        /// <summary>
        /// Raises CloseBatchCompleted for both success and failure. A handler must check Error,
        /// because a failed call still reaches this point.
        /// </summary>
        private void OnCloseBatchOperationCompleted(object arg) {
            if ((this.CloseBatchCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // A void operation needs no result slots, so the base AsyncCompletedEventArgs is
                // used instead of a dedicated args type.
                this.CloseBatchCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// Unlike the batch open and close calls, this request carries only batchId and no
        /// sessionId.
        /// </summary>
        [SoapDocumentMethodAttribute("#UpdateBatchStatistics", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void UpdateBatchStatistics(int batchId) {
            // No values come back, but the blocking call still waits for the server's response
            // before returning.
            this.Invoke("UpdateBatchStatistics", new object[] {
                        batchId});
        }
        
        /// <summary>
        /// Non-blocking form of UpdateBatchStatistics; its IAsyncResult must be passed to
        /// EndUpdateBatchStatistics.
        /// </summary>
        public System.IAsyncResult BeginUpdateBatchStatistics(int batchId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("UpdateBatchStatistics", new object[] {
                        batchId}, callback, asyncState);
        }
        
        /// <summary>
        /// Waits for completion and throws any stored error; there is no result to return.
        /// </summary>
        public void EndUpdateBatchStatistics(System.IAsyncResult asyncResult) {
            this.EndInvoke(asyncResult);
        }
        
        public void UpdateBatchStatisticsAsync(int batchId) {
            this.UpdateBatchStatisticsAsync(batchId, null);
        }
        
        /// <summary>
        /// userState is kept on the client and handed back in the completed event, and it is not
        /// sent to the server.
        /// </summary>
        public void UpdateBatchStatisticsAsync(int batchId, object userState) {
            if ((this.UpdateBatchStatisticsOperationCompleted == null)) {
                this.UpdateBatchStatisticsOperationCompleted = new System.Threading.SendOrPostCallback(this.OnUpdateBatchStatisticsOperationCompleted);
            }
            this.InvokeAsync("UpdateBatchStatistics", new object[] {
                        batchId}, this.UpdateBatchStatisticsOperationCompleted, userState);
        }
        
        /// <summary>
        /// Raised with the base AsyncCompletedEventArgs because this operation returns nothing.
        /// With no subscriber, errors from the async call go unseen.
        /// </summary>
        private void OnUpdateBatchStatisticsOperationCompleted(object arg) {
            if ((this.UpdateBatchStatisticsCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.UpdateBatchStatisticsCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// Because the "documents" array element may be nil, a nil response gives a null array
        /// rather than an empty one, while the items inside it may not be nil. Callers must handle
        /// both null and empty results.
        /// </summary>
        [SoapDocumentMethodAttribute("#GetDocuments", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("documents", IsNullable=true)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public DocumentInfo[] GetDocuments(int batchId) {
            object[] results = this.Invoke("GetDocuments", new object[] {
                        batchId});
            // A nil documents element gives null here, since casting a null reference to an array
            // type succeeds.
            return ((DocumentInfo[])(results[0]));
        }
        
        /// <summary>
        /// Starts GetDocuments without blocking; the array is read later through EndGetDocuments.
        /// </summary>
        public System.IAsyncResult BeginGetDocuments(int batchId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetDocuments", new object[] {
                        batchId}, callback, asyncState);
        }
        
        /// <summary>
        /// results[0] has the same nullability as in the blocking form: null when the server sends
        /// a nil list.
        /// </summary>
        public DocumentInfo[] EndGetDocuments(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((DocumentInfo[])(results[0]));
        }
        
        public void GetDocumentsAsync(int batchId) {
            this.GetDocumentsAsync(batchId, null);
        }
        
        /// <summary>
        /// Only batchId travels. The array arrives later inside the Results passed to the completed
        /// event args.
        /// </summary>
        public void GetDocumentsAsync(int batchId, object userState) {
            if ((this.GetDocumentsOperationCompleted == null)) {
                this.GetDocumentsOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetDocumentsOperationCompleted);
            }
            this.InvokeAsync("GetDocuments", new object[] {
                        batchId}, this.GetDocumentsOperationCompleted, userState);
        }
        
        private void OnGetDocumentsOperationCompleted(object arg) {
            if ((this.GetDocumentsCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // The full Results array goes to GetDocumentsCompletedEventArgs, so slot 0 there
                // is the possibly null DocumentInfo array.
                this.GetDocumentsCompleted(this, new GetDocumentsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// Returns documents like GetDocuments, but timeStamp is a ref parameter: its current value
        /// is sent in the request and then replaced with the value the server sends back.
        /// </summary>
        [SoapDocumentMethodAttribute("#GetUpdatedDocuments", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("documents", IsNullable=true)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public DocumentInfo[] GetUpdatedDocuments(int batchId, ref long timeStamp) {
            // The current timeStamp is boxed into the argument array. A ref parameter does not
            // travel as a reference, so the new value has to be copied back by hand below.
            object[] results = this.Invoke("GetUpdatedDocuments", new object[] {
                        batchId,
                        timeStamp});
            // results[1] is the timeStamp the server sends back, after the return value in slot 0.
            // It overwrites the caller's variable before the documents are returned. For example,
            // passing 100 with a response of 250 leaves the caller's timeStamp at 250.
            timeStamp = ((long)(results[1]));
            return ((DocumentInfo[])(results[0]));
        }
        
        /// <summary>
        /// Here timeStamp is a plain value, because a caller's variable cannot be held by reference
        /// across an asynchronous call. The updated value comes back through EndGetUpdatedDocuments
        /// instead.
        /// </summary>
        public System.IAsyncResult BeginGetUpdatedDocuments(int batchId, long timeStamp, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetUpdatedDocuments", new object[] {
                        batchId,
                        timeStamp}, callback, asyncState);
        }
        
        /// <summary>
        /// Returns the server's stamp through an out parameter, since the value passed to
        /// BeginGetUpdatedDocuments is never updated.
        /// </summary>
        public DocumentInfo[] EndGetUpdatedDocuments(System.IAsyncResult asyncResult, out long timeStamp) {
            object[] results = this.EndInvoke(asyncResult);
            // Same layout as the blocking form: slot 1 is the new stamp and slot 0 the documents.
            timeStamp = ((long)(results[1]));
            return ((DocumentInfo[])(results[0]));
        }
        
        public void GetUpdatedDocumentsAsync(int batchId, long timeStamp) {
            this.GetUpdatedDocumentsAsync(batchId, timeStamp, null);
        }
        
        /// <summary>
        /// The event-based form also takes timeStamp by value. The updated stamp exists only in the
        /// Results array handed to the completed event args.
        /// </summary>
        public void GetUpdatedDocumentsAsync(int batchId, long timeStamp, object userState) {
            if ((this.GetUpdatedDocumentsOperationCompleted == null)) {
                this.GetUpdatedDocumentsOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetUpdatedDocumentsOperationCompleted);
            }
            this.InvokeAsync("GetUpdatedDocuments", new object[] {
                        batchId,
                        timeStamp}, this.GetUpdatedDocumentsOperationCompleted, userState);
        }
        
        private void OnGetUpdatedDocumentsOperationCompleted(object arg) {
            if ((this.GetUpdatedDocumentsCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // invokeArgs.Results holds both the documents in slot 0 and the new timeStamp in
                // slot 1, and GetUpdatedDocumentsCompletedEventArgs receives that array whole.
                this.GetUpdatedDocumentsCompleted(this, new GetUpdatedDocumentsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// Same nullability rules as GetDocuments, under a "locks" element: the array may be nil
        /// and so come back as null, but its items may not be nil.
        /// </summary>
        [SoapDocumentMethodAttribute("#GetDocumentLocks", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("locks", IsNullable=true)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public LockInfo[] GetDocumentLocks(int batchId) {
            object[] results = this.Invoke("GetDocumentLocks", new object[] {
                        batchId});
            // A nil locks element gives null here, not an empty array.
            return ((LockInfo[])(results[0]));
        }
        
        public System.IAsyncResult BeginGetDocumentLocks(int batchId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("GetDocumentLocks", new object[] {
                        batchId}, callback, asyncState);
        }
        
        /// <summary>
        /// Waits for the call begun by BeginGetDocumentLocks, throws any error it produced, and
        /// casts slot 0 as the blocking form does.
        /// </summary>
        public LockInfo[] EndGetDocumentLocks(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((LockInfo[])(results[0]));
        }
        
        public void GetDocumentLocksAsync(int batchId) {
            this.GetDocumentLocksAsync(batchId, null);
        }
        
        public void GetDocumentLocksAsync(int batchId, object userState) {
            if ((this.GetDocumentLocksOperationCompleted == null)) {
                this.GetDocumentLocksOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetDocumentLocksOperationCompleted);
            }
            // The lock array arrives later as slot 0 of the Results passed to
            // GetDocumentLocksCompletedEventArgs.
            this.InvokeAsync("GetDocumentLocks", new object[] {
                        batchId}, this.GetDocumentLocksOperationCompleted, userState);
        }
        
        private void OnGetDocumentLocksOperationCompleted(object arg) {
            if ((this.GetDocumentLocksCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.GetDocumentLocksCompleted(this, new GetDocumentLocksCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// The return value is serialized as "documentId", and processingStage comes back as a
        /// second response value. Neither is sent, so the request carries only the three inputs.
        /// </summary>
        [SoapDocumentMethodAttribute("#AddNewDocument", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("documentId")]
        public int AddNewDocument(int sessionId, int batchId, DocumentInfo documentInfo, out int processingStage) {
            // documentInfo is serialized by value, so changes the server makes to the document are
            // not copied back into the caller's object.
            object[] results = this.Invoke("AddNewDocument", new object[] {
                        sessionId,
                        batchId,
                        documentInfo});
            // Out values follow the return value in the results array: slot 0 is the new document
            // id and slot 1 the processing stage. Both are unboxed to int.
            processingStage = ((int)(results[1]));
            return ((int)(results[0]));
        }
        
        /// <summary>
        /// processingStage is missing from the Begin form because it is an output only. It is read
        /// back through EndAddNewDocument.
        /// </summary>
        public System.IAsyncResult BeginAddNewDocument(int sessionId, int batchId, DocumentInfo documentInfo, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("AddNewDocument", new object[] {
                        sessionId,
                        batchId,
                        documentInfo}, callback, asyncState);
        }
        
        /// <summary>
        /// Fills processingStage from slot 1 and returns the id from slot 0, in the same layout as
        /// the blocking call.
        /// </summary>
        public int EndAddNewDocument(System.IAsyncResult asyncResult, out int processingStage) {
            object[] results = this.EndInvoke(asyncResult);
            processingStage = ((int)(results[1]));
            return ((int)(results[0]));
        }
        
        public void AddNewDocumentAsync(int sessionId, int batchId, DocumentInfo documentInfo) {
            this.AddNewDocumentAsync(sessionId, batchId, documentInfo, null);
        }
        
        public void AddNewDocumentAsync(int sessionId, int batchId, DocumentInfo documentInfo, object userState) {
            if ((this.AddNewDocumentOperationCompleted == null)) {
                this.AddNewDocumentOperationCompleted = new System.Threading.SendOrPostCallback(this.OnAddNewDocumentOperationCompleted);
            }
            this.InvokeAsync("AddNewDocument", new object[] {
                        sessionId,
                        batchId,
                        documentInfo}, this.AddNewDocumentOperationCompleted, userState);
        }
        
        private void OnAddNewDocumentOperationCompleted(object arg) {
            if ((this.AddNewDocumentCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // AddNewDocumentCompletedEventArgs receives both the id and the processing stage
                // inside the Results array.
                this.AddNewDocumentCompleted(this, new AddNewDocumentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// Three ints are sent in declaration order, and the server tells them apart by element
        /// name. Renaming a parameter changes which value the server reads.
        /// </summary>
        [SoapDocumentMethodAttribute("#MoveDocument", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void MoveDocument(int documentId, int newBatchId, int newPreviousId) {
            // No values come back. The call only waits for the response or a fault.
            this.Invoke("MoveDocument", new object[] {
                        documentId,
                        newBatchId,
                        newPreviousId});
        }
        
        public System.IAsyncResult BeginMoveDocument(int documentId, int newBatchId, int newPreviousId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("MoveDocument", new object[] {
                        documentId,
                        newBatchId,
                        newPreviousId}, callback, asyncState);
        }
        
        /// <summary>
        /// Waits for the move begun by BeginMoveDocument and throws any error it produced.
        /// </summary>
        public void EndMoveDocument(System.IAsyncResult asyncResult) {
            this.EndInvoke(asyncResult);
        }
        
        public void MoveDocumentAsync(int documentId, int newBatchId, int newPreviousId) {
            this.MoveDocumentAsync(documentId, newBatchId, newPreviousId, null);
        }
        
        public void MoveDocumentAsync(int documentId, int newBatchId, int newPreviousId, object userState) {
            if ((this.MoveDocumentOperationCompleted == null)) {
                this.MoveDocumentOperationCompleted = new System.Threading.SendOrPostCallback(this.OnMoveDocumentOperationCompleted);
            }
            // documentId, newBatchId and newPreviousId go in this order, matching the blocking and
            // Begin forms.
            this.InvokeAsync("MoveDocument", new object[] {
                        documentId,
                        newBatchId,
                        newPreviousId}, this.MoveDocumentOperationCompleted, userState);
        }
        
        private void OnMoveDocumentOperationCompleted(object arg) {
            if ((this.MoveDocumentCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Void operation: only error, cancellation and userState reach
                // MoveDocumentCompleted.
                this.MoveDocumentCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// The return value is written as the "lock" element and the document comes back as an out
        /// value, so one round trip yields both a LockInfo and a DocumentInfo.
        /// </summary>
        [SoapDocumentMethodAttribute("#LockDocument", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("lock")]
        public LockInfo LockDocument(int documentId, int sessionId, out DocumentInfo documentInfo) {
            // Only documentId and sessionId are sent; documentInfo is an output and has no slot in
            // the request.
            object[] results = this.Invoke("LockDocument", new object[] {
                        documentId,
                        sessionId});
            // Slot 1 is the DocumentInfo out value and slot 0 the LockInfo return value. Either
            // cast passes a null reference through unchanged.
            documentInfo = ((DocumentInfo)(results[1]));
            return ((LockInfo)(results[0]));
        }
        
        public System.IAsyncResult BeginLockDocument(int documentId, int sessionId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("LockDocument", new object[] {
                        documentId,
                        sessionId}, callback, asyncState);
        }
        
        /// <summary>
        /// Gives back the document through an out parameter, just as the blocking LockDocument
        /// does.
        /// </summary>
        public LockInfo EndLockDocument(System.IAsyncResult asyncResult, out DocumentInfo documentInfo) {
            object[] results = this.EndInvoke(asyncResult);
            documentInfo = ((DocumentInfo)(results[1]));
            return ((LockInfo)(results[0]));
        }
        
        public void LockDocumentAsync(int documentId, int sessionId) {
            this.LockDocumentAsync(documentId, sessionId, null);
        }
        
        public void LockDocumentAsync(int documentId, int sessionId, object userState) {
            if ((this.LockDocumentOperationCompleted == null)) {
                this.LockDocumentOperationCompleted = new System.Threading.SendOrPostCallback(this.OnLockDocumentOperationCompleted);
            }
            this.InvokeAsync("LockDocument", new object[] {
                        documentId,
                        sessionId}, this.LockDocumentOperationCompleted, userState);
        }
        
        private void OnLockDocumentOperationCompleted(object arg) {
            if ((this.LockDocumentCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // LockDocumentCompletedEventArgs receives the whole Results array, holding the
                // LockInfo in slot 0 and the DocumentInfo in slot 1.
                this.LockDocumentCompleted(this, new LockDocumentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// Unlike LockDocument, this request carries only documentId and sends no sessionId.
        /// </summary>
        [SoapDocumentMethodAttribute("#LoadDocument", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public DocumentInfo LoadDocument(int documentId) {
            object[] results = this.Invoke("LoadDocument", new object[] {
                        documentId});
            // Returns the "return" element as a DocumentInfo, or null when the server sends none.
            return ((DocumentInfo)(results[0]));
        }
        
        public System.IAsyncResult BeginLoadDocument(int documentId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("LoadDocument", new object[] {
                        documentId}, callback, asyncState);
        }
        
        public DocumentInfo EndLoadDocument(System.IAsyncResult asyncResult) {
            object[] results = this.EndInvoke(asyncResult);
            return ((DocumentInfo)(results[0]));
        }
        
        public void LoadDocumentAsync(int documentId) {
            this.LoadDocumentAsync(documentId, null);
        }
        
        public void LoadDocumentAsync(int documentId, object userState) {
            if ((this.LoadDocumentOperationCompleted == null)) {
                this.LoadDocumentOperationCompleted = new System.Threading.SendOrPostCallback(this.OnLoadDocumentOperationCompleted);
            }
            // The loaded document arrives later as slot 0 of the Results passed to
            // LoadDocumentCompletedEventArgs.
            this.InvokeAsync("LoadDocument", new object[] {
                        documentId}, this.LoadDocumentOperationCompleted, userState);
        }
        
        private void OnLoadDocumentOperationCompleted(object arg) {
            if ((this.LoadDocumentCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.LoadDocumentCompleted(this, new LoadDocumentCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// The whole LockInfo object is sent, not just an id, together with a
        /// DocumentInfoWithStatistics and projectId.
        /// </summary>
        [SoapDocumentMethodAttribute("#SaveDocument", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void SaveDocument(LockInfo lockInfo, DocumentInfoWithStatistics documentInfo, int projectId) {
            // Blocks until the server answers. A fault from the save is thrown here, since no
            // status value is returned.
            this.Invoke("SaveDocument", new object[] {
                        lockInfo,
                        documentInfo,
                        projectId});
        }
        
        public System.IAsyncResult BeginSaveDocument(LockInfo lockInfo, DocumentInfoWithStatistics documentInfo, int projectId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("SaveDocument", new object[] {
                        lockInfo,
                        documentInfo,
                        projectId}, callback, asyncState);
        }
        
        /// <summary>
        /// Waits for the save begun by BeginSaveDocument and throws any error it produced.
        /// </summary>
        public void EndSaveDocument(System.IAsyncResult asyncResult) {
            this.EndInvoke(asyncResult);
        }
        
        public void SaveDocumentAsync(LockInfo lockInfo, DocumentInfoWithStatistics documentInfo, int projectId) {
            this.SaveDocumentAsync(lockInfo, documentInfo, projectId, null);
        }
        
        public void SaveDocumentAsync(LockInfo lockInfo, DocumentInfoWithStatistics documentInfo, int projectId, object userState) {
            if ((this.SaveDocumentOperationCompleted == null)) {
                this.SaveDocumentOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSaveDocumentOperationCompleted);
            }
            // The LockInfo and document objects are serialized when the request is built;
            // userState stays on the client.
            this.InvokeAsync("SaveDocument", new object[] {
                        lockInfo,
                        documentInfo,
                        projectId}, this.SaveDocumentOperationCompleted, userState);
        }
        
        private void OnSaveDocumentOperationCompleted(object arg) {
            if ((this.SaveDocumentCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // SaveDocumentCompleted fires for failed saves too, so a handler must check Error
                // before treating the save as done.
                this.SaveDocumentCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <summary>
        /// Both arrays may be sent as nil, but their items may not be nil. Each element of
        /// documents is written as "DocumentInfo" even though its type is
        /// DocumentInfoWithStatistics, so renaming the type leaves the wire format unchanged.
        /// </summary>
        [SoapDocumentMethodAttribute("#SaveDocuments", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void SaveDocuments([System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)] [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)] LockInfo[] locks, [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)] [System.Xml.Serialization.XmlArrayItemAttribute("DocumentInfo", IsNullable=false)] DocumentInfoWithStatistics[] documents, int projectId) {
            // The two arrays are sent as separate lists. Nothing here checks that they have the
            // same length or that their orders match.
            this.Invoke("SaveDocuments", new object[] {
                        locks,
                        documents,
                        projectId});
        }
        
        /// <summary>
        /// Same three arguments as SaveDocuments, sent without blocking; finish the call with
        /// EndSaveDocuments.
        /// </summary>
        public System.IAsyncResult BeginSaveDocuments(LockInfo[] locks, DocumentInfoWithStatistics[] documents, int projectId, System.AsyncCallback callback, object asyncState) {
            return this.BeginInvoke("SaveDocuments", new object[] {
                        locks,
                        documents,
                        projectId}, callback, asyncState);
        }
        
        public void EndSaveDocuments(System.IAsyncResult asyncResult) {
            this.EndInvoke(asyncResult);
        }
        
        public void SaveDocumentsAsync(LockInfo[] locks, DocumentInfoWithStatistics[] documents, int projectId) {
            this.SaveDocumentsAsync(locks, documents, projectId, null);
        }
        
        /// <summary>
        /// Arrays are serialized as passed, and a null array is written as a nil element instead of
        /// being rejected.
        /// </summary>
        public void SaveDocumentsAsync(LockInfo[] locks, DocumentInfoWithStatistics[] documents, int projectId, object userState) {
            if ((this.SaveDocumentsOperationCompleted == null)) {
                this.SaveDocumentsOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSaveDocumentsOperationCompleted);
            }
            this.InvokeAsync("SaveDocuments", new object[] {
                        locks,
                        documents,
                        projectId}, this.SaveDocumentsOperationCompleted, userState);
        }
        
        private void OnSaveDocumentsOperationCompleted(object arg) {
            if ((this.SaveDocumentsCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Raised with the base AsyncCompletedEventArgs, as for every void operation here;
                // a handler must check Error to detect a failed batch save.
                this.SaveDocumentsCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
    }
}
