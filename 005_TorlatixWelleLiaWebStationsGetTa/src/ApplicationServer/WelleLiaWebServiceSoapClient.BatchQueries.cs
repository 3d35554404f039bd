/*
 * Exposes the service's batch, document, session and batch-type operations through the event-based
 * asynchronous pattern, built on the Begin/End channel calls. Each operation follows one chain: a
 * public ...Async method creates three delegates on first use, caches them in fields and hands
 * them, with an object[] of arguments, to ClientBase.InvokeAsync. The OnBegin delegate unpacks
 * that array by position and calls the explicit Begin implementation, which forwards to
 * base.Channel. The OnEnd delegate calls End and wraps the single result in an object[], and the
 * On...Completed callback raises the matching ...Completed event. Operations whose contract uses
 * request/response wrapper messages get an extra private Begin/End pair that builds the Body and
 * unwraps Body.@return, so the rest of the chain sees plain parameters and results.
 */
namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer
{
    using System;
    
    
    public partial class WelleLiaWebServiceSoapClient : System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {
        
        /// <summary>
        /// Starts the percent-completed query for batchId without blocking the caller. The three
        /// delegates are created once and kept in fields, so later calls on this client reuse the
        /// same instances. userState travels unchanged to the completion event's UserState, which
        /// lets a caller with several overlapping requests tell their results apart.
        /// </summary>
        public void GetBatchPercentCompletedAsync(int batchId, object userState) {
            if ((this.onBeginGetBatchPercentCompletedDelegate == null)) {
                this.onBeginGetBatchPercentCompletedDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetBatchPercentCompleted);
            }
            if ((this.onEndGetBatchPercentCompletedDelegate == null)) {
                this.onEndGetBatchPercentCompletedDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetBatchPercentCompleted);
            }
            if ((this.onGetBatchPercentCompletedCompletedDelegate == null)) {
                this.onGetBatchPercentCompletedCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetBatchPercentCompletedCompleted);
            }
            // InvokeAsync passes this array to the begin delegate as inValues, so the element
            // order here must match the positional reads in that delegate. A mismatch shows up at
            // run time as an InvalidCastException or a wrong argument, not as a compile error.
            base.InvokeAsync(this.onBeginGetBatchPercentCompletedDelegate, new object[] {
                        batchId}, this.onEndGetBatchPercentCompletedDelegate, this.onGetBatchPercentCompletedCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Explicit interface implementation that forwards straight to the channel proxy. Because
        /// it is explicit, this class can reach it only by casting this to WelleLiaWebServiceSoap,
        /// as OnBeginGetDocuments does. The Advanced browsable state hides it from default
        /// IntelliSense listings.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetDocuments(int batchId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetDocuments(batchId, callback, asyncState);
        }

        /// <summary>
        /// Completes the call started by BeginGetDocuments and must receive the IAsyncResult that
        /// Begin returned. Errors from the finished call surface here, when the result is ended.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        documents WelleLiaWebServiceSoap.EndGetDocuments(System.IAsyncResult result) {
            return base.Channel.EndGetDocuments(result);
        }

        /// <summary>
        /// Begin delegate handed to InvokeAsync. inValues is the array built in GetDocumentsAsync,
        /// so index 0 holds the boxed batchId; the cast unboxes it and throws if anything other
        /// than an int was stored there.
        /// </summary>
        private System.IAsyncResult OnBeginGetDocuments(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int batchId = ((int)(inValues[0]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetDocuments(batchId, callback, asyncState);
        }

        /// <summary>
        /// End delegate. InvokeAsync carries results as object[], so the documents value becomes
        /// the only element, at index 0. If EndGetDocuments throws, InvokeAsync records the
        /// exception as the completion Error instead of returning results.
        /// </summary>
        private object[] OnEndGetDocuments(System.IAsyncResult result) {
            documents retVal = ((WelleLiaWebServiceSoap)(this)).EndGetDocuments(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Invoked through the SendOrPostCallback that InvokeAsync posts via the operation's
        /// captured synchronization context. In a UI application, handlers therefore typically run
        /// on the thread that started the call. state is the InvokeAsyncCompletedEventArgs that
        /// InvokeAsync built.
        /// </summary>
        private void OnGetDocumentsCompleted(object state) {
            // With no subscriber, the outcome is dropped silently, including any Error. Subscribe
            // before calling GetDocumentsAsync to observe it.
            if ((this.GetDocumentsCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                // Results, Error, Cancelled and UserState are handed on to the operation-specific
                // args type. When the call failed, Error is set and Results holds no documents
                // value.
                this.GetDocumentsCompleted(this, new GetDocumentsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Passes a null userState, so handlers cannot tell concurrent GetDocuments calls apart by
        /// UserState.
        /// </summary>
        public void GetDocumentsAsync(int batchId) {
            this.GetDocumentsAsync(batchId, null);
        }
        
        /// <summary>
        /// Same create-once-then-InvokeAsync sequence as GetBatchPercentCompletedAsync. These three
        /// fields belong only to the GetDocuments operation and stay set after the first call.
        /// </summary>
        public void GetDocumentsAsync(int batchId, object userState) {
            if ((this.onBeginGetDocumentsDelegate == null)) {
                this.onBeginGetDocumentsDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetDocuments);
            }
            if ((this.onEndGetDocumentsDelegate == null)) {
                this.onEndGetDocumentsDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetDocuments);
            }
            if ((this.onGetDocumentsCompletedDelegate == null)) {
                this.onGetDocumentsCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetDocumentsCompleted);
            }
            // The one-element array lines up with OnBeginGetDocuments, which reads batchId from
            // index 0.
            base.InvokeAsync(this.onBeginGetDocumentsDelegate, new object[] {
                        batchId}, this.onEndGetDocumentsDelegate, this.onGetDocumentsCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Forwards the result-list query for documentId to the channel.
        /// OnBeginGetDocumentResultsList reaches it through an interface cast.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetDocumentResultsList(int documentId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetDocumentResultsList(documentId, callback, asyncState);
        }

        /// <summary>
        /// Ends the result-list call and returns the channel's fileNames value unchanged.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        fileNames WelleLiaWebServiceSoap.EndGetDocumentResultsList(System.IAsyncResult result) {
            return base.Channel.EndGetDocumentResultsList(result);
        }

        /// <summary>
        /// Unpacks documentId from position 0 of the array built in GetDocumentResultsListAsync.
        /// </summary>
        private System.IAsyncResult OnBeginGetDocumentResultsList(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int documentId = ((int)(inValues[0]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetDocumentResultsList(documentId, callback, asyncState);
        }

        /// <summary>
        /// Returns the fileNames result as the only element of the array that later becomes the
        /// completion Results.
        /// </summary>
        private object[] OnEndGetDocumentResultsList(System.IAsyncResult result) {
            fileNames retVal = ((WelleLiaWebServiceSoap)(this)).EndGetDocumentResultsList(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises GetDocumentResultsListCompleted only when it has a subscriber; the event's sender
        /// is this client.
        /// </summary>
        private void OnGetDocumentResultsListCompleted(object state) {
            if ((this.GetDocumentResultsListCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetDocumentResultsListCompleted(this, new GetDocumentResultsListCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Null userState overload; it delegates to the two-argument form.
        /// </summary>
        public void GetDocumentResultsListAsync(int documentId) {
            this.GetDocumentResultsListAsync(documentId, null);
        }
        
        public void GetDocumentResultsListAsync(int documentId, object userState) {
            if ((this.onBeginGetDocumentResultsListDelegate == null)) {
                this.onBeginGetDocumentResultsListDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetDocumentResultsList);
            }
            if ((this.onEndGetDocumentResultsListDelegate == null)) {
                this.onEndGetDocumentResultsListDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetDocumentResultsList);
            }
            if ((this.onGetDocumentResultsListCompletedDelegate == null)) {
                this.onGetDocumentResultsListCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetDocumentResultsListCompleted);
            }
            // documentId is the only argument, so OnBeginGetDocumentResultsList reads index 0.
            base.InvokeAsync(this.onBeginGetDocumentResultsListDelegate, new object[] {
                        documentId}, this.onEndGetDocumentResultsListDelegate, this.onGetDocumentResultsListCompletedDelegate, userState);
        }
        
        /// <summary>
        /// This channel-facing Begin takes the wrapped LoadDocumentResultRequest message rather
        /// than loose parameters. The private overload below builds that message from plain
        /// arguments.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginLoadDocumentResult(LoadDocumentResultRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginLoadDocumentResult(request, callback, asyncState);
        }

        /// <summary>
        /// Builds the request wrapper by creating a new Body and setting documentId and fileName on
        /// it before the interface call. fileName is copied as given, null included. Being private,
        /// this overload is called here only from OnBeginLoadDocumentResult.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginLoadDocumentResult(int documentId, string fileName, System.AsyncCallback callback, object asyncState) {
            LoadDocumentResultRequest inValue = new LoadDocumentResultRequest();
            inValue.Body = new LoadDocumentResultRequestBody();
            inValue.Body.documentId = documentId;
            inValue.Body.fileName = fileName;
            return ((WelleLiaWebServiceSoap)(this)).BeginLoadDocumentResult(inValue, callback, asyncState);
        }

        /// <summary>
        /// Returns the whole response wrapper from the channel. Unwrapping to the File happens in
        /// the private overload below.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        LoadDocumentResultResponse WelleLiaWebServiceSoap.EndLoadDocumentResult(System.IAsyncResult result) {
            return base.Channel.EndLoadDocumentResult(result);
        }

        /// <summary>
        /// Unwraps the response message to the File in Body.@return; the @ prefix lets the keyword
        /// return serve as a member name. Any exception here during completion is reported by
        /// InvokeAsync as the completion Error.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private File EndLoadDocumentResult(System.IAsyncResult result) {
            LoadDocumentResultResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndLoadDocumentResult(result);
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// inValues holds documentId at index 0 and fileName at index 1, matching
        /// LoadDocumentResultAsync. It calls the private overload so the wrapper message is built
        /// before the request reaches the channel.
        /// </summary>
        private System.IAsyncResult OnBeginLoadDocumentResult(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int documentId = ((int)(inValues[0]));
            string fileName = ((string)(inValues[1]));
            return this.BeginLoadDocumentResult(documentId, fileName, callback, asyncState);
        }
        
        /// <summary>
        /// Goes through the private EndLoadDocumentResult, so the completion Results holds the File
        /// itself rather than the response wrapper.
        /// </summary>
        private object[] OnEndLoadDocumentResult(System.IAsyncResult result) {
            File retVal = this.EndLoadDocumentResult(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Same event-raising step as the other operations, using
        /// LoadDocumentResultCompletedEventArgs.
        /// </summary>
        private void OnLoadDocumentResultCompleted(object state) {
            if ((this.LoadDocumentResultCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.LoadDocumentResultCompleted(this, new LoadDocumentResultCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Null userState overload for loading one result file.
        /// </summary>
        public void LoadDocumentResultAsync(int documentId, string fileName) {
            this.LoadDocumentResultAsync(documentId, fileName, null);
        }
        
        public void LoadDocumentResultAsync(int documentId, string fileName, object userState) {
            if ((this.onBeginLoadDocumentResultDelegate == null)) {
                this.onBeginLoadDocumentResultDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginLoadDocumentResult);
            }
            if ((this.onEndLoadDocumentResultDelegate == null)) {
                this.onEndLoadDocumentResultDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndLoadDocumentResult);
            }
            if ((this.onLoadDocumentResultCompletedDelegate == null)) {
                this.onLoadDocumentResultCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnLoadDocumentResultCompleted);
            }
            // Order matters here: documentId comes first and fileName second, because
            // OnBeginLoadDocumentResult casts by position. Swapping them throws
            // InvalidCastException, since a boxed int cannot be cast to string.
            base.InvokeAsync(this.onBeginLoadDocumentResultDelegate, new object[] {
                        documentId,
                        fileName}, this.onEndLoadDocumentResultDelegate, this.onLoadDocumentResultCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Forwards the existence check for sessionId to the channel. The bool answer comes back
        /// through EndIsSessionExists.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginIsSessionExists(int sessionId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginIsSessionExists(sessionId, callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        bool WelleLiaWebServiceSoap.EndIsSessionExists(System.IAsyncResult result) {
            return base.Channel.EndIsSessionExists(result);
        }

        private System.IAsyncResult OnBeginIsSessionExists(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            return ((WelleLiaWebServiceSoap)(this)).BeginIsSessionExists(sessionId, callback, asyncState);
        }

        /// <summary>
        /// The bool is boxed into the result array. A false answer and a failed call differ in
        /// whether the completion Error is set, so handlers should check Error before reading the
        /// result.
        /// </summary>
        private object[] OnEndIsSessionExists(System.IAsyncResult result) {
            bool retVal = ((WelleLiaWebServiceSoap)(this)).EndIsSessionExists(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Wraps the posted state in IsSessionExistsCompletedEventArgs for subscribers.
        /// </summary>
        private void OnIsSessionExistsCompleted(object state) {
            if ((this.IsSessionExistsCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.IsSessionExistsCompleted(this, new IsSessionExistsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Null userState overload of the session check.
        /// </summary>
        public void IsSessionExistsAsync(int sessionId) {
            this.IsSessionExistsAsync(sessionId, null);
        }
        
        public void IsSessionExistsAsync(int sessionId, object userState) {
            if ((this.onBeginIsSessionExistsDelegate == null)) {
                this.onBeginIsSessionExistsDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginIsSessionExists);
            }
            if ((this.onEndIsSessionExistsDelegate == null)) {
                this.onEndIsSessionExistsDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndIsSessionExists);
            }
            if ((this.onIsSessionExistsCompletedDelegate == null)) {
                this.onIsSessionExistsCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnIsSessionExistsCompleted);
            }
            // sessionId is the only argument, so OnBeginIsSessionExists reads index 0.
            base.InvokeAsync(this.onBeginIsSessionExistsDelegate, new object[] {
                        sessionId}, this.onEndIsSessionExistsDelegate, this.onIsSessionExistsCompletedDelegate, userState);
        }
        
        /// <summary>
        /// The channel-level GetBatchType uses wrapper messages, GetBatchTypeRequest in and
        /// GetBatchTypeResponse out.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetBatchType(GetBatchTypeRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetBatchType(request, callback, asyncState);
        }
        
        /// <summary>
        /// Wraps batchTypeId in a new GetBatchTypeRequestBody before calling the explicit Begin
        /// through the interface cast.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetBatchType(int batchTypeId, System.AsyncCallback callback, object asyncState) {
            GetBatchTypeRequest inValue = new GetBatchTypeRequest();
            inValue.Body = new GetBatchTypeRequestBody();
            inValue.Body.batchTypeId = batchTypeId;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetBatchType(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetBatchTypeResponse WelleLiaWebServiceSoap.EndGetBatchType(System.IAsyncResult result) {
            return base.Channel.EndGetBatchType(result);
        }
        
        /// <summary>
        /// Returns the BatchType from the response body, so the event path carries the bare value.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private BatchType EndGetBatchType(System.IAsyncResult result) {
            GetBatchTypeResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetBatchType(result);
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Reads batchTypeId from index 0 and calls the private overload, which builds the request
        /// wrapper.
        /// </summary>
        private System.IAsyncResult OnBeginGetBatchType(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int batchTypeId = ((int)(inValues[0]));
            return this.BeginGetBatchType(batchTypeId, callback, asyncState);
        }
        
        /// <summary>
        /// The unwrapped BatchType becomes the single element of the result array.
        /// </summary>
        private object[] OnEndGetBatchType(System.IAsyncResult result) {
            BatchType retVal = this.EndGetBatchType(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetBatchTypeCompleted(object state) {
            if ((this.GetBatchTypeCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetBatchTypeCompleted(this, new GetBatchTypeCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Null userState overload of the batch-type lookup.
        /// </summary>
        public void GetBatchTypeAsync(int batchTypeId) {
            this.GetBatchTypeAsync(batchTypeId, null);
        }
        
        /// <summary>
        /// Same create-once delegate caching as the other operations, using the GetBatchType
        /// fields.
        /// </summary>
        public void GetBatchTypeAsync(int batchTypeId, object userState) {
            if ((this.onBeginGetBatchTypeDelegate == null)) {
                this.onBeginGetBatchTypeDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetBatchType);
            }
            if ((this.onEndGetBatchTypeDelegate == null)) {
                this.onEndGetBatchTypeDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetBatchType);
            }
            if ((this.onGetBatchTypeCompletedDelegate == null)) {
                this.onGetBatchTypeCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetBatchTypeCompleted);
            }
            base.InvokeAsync(this.onBeginGetBatchTypeDelegate, new object[] {
                        batchTypeId}, this.onEndGetBatchTypeDelegate, this.onGetBatchTypeCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Forwards the project-scoped batch list query to the channel without a wrapper message;
        /// projectId is passed directly.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetBatches(int projectId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetBatches(projectId, callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        batches WelleLiaWebServiceSoap.EndGetBatches(System.IAsyncResult result) {
            return base.Channel.EndGetBatches(result);
        }
        
        private System.IAsyncResult OnBeginGetBatches(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int projectId = ((int)(inValues[0]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetBatches(projectId, callback, asyncState);
        }
        
        /// <summary>
        /// The batches value returned by End is passed on unchanged as index 0 of the results.
        /// </summary>
        private object[] OnEndGetBatches(System.IAsyncResult result) {
            batches retVal = ((WelleLiaWebServiceSoap)(this)).EndGetBatches(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises GetBatchesCompleted with the posted outcome when it has a subscriber.
        /// </summary>
        private void OnGetBatchesCompleted(object state) {
            if ((this.GetBatchesCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetBatchesCompleted(this, new GetBatchesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Null userState overload of the batch listing.
        /// </summary>
        public void GetBatchesAsync(int projectId) {
            this.GetBatchesAsync(projectId, null);
        }
        
        /// <summary>
        /// projectId is the only array element, which OnBeginGetBatches reads at index 0.
        /// </summary>
        public void GetBatchesAsync(int projectId, object userState) {
            if ((this.onBeginGetBatchesDelegate == null)) {
                this.onBeginGetBatchesDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetBatches);
            }
            if ((this.onEndGetBatchesDelegate == null)) {
                this.onEndGetBatchesDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetBatches);
            }
            if ((this.onGetBatchesCompletedDelegate == null)) {
                this.onGetBatchesCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetBatchesCompleted);
            }
            base.InvokeAsync(this.onBeginGetBatchesDelegate, new object[] {
                        projectId}, this.onEndGetBatchesDelegate, this.onGetBatchesCompletedDelegate, userState);
        }
        
        /// <summary>
        /// GetBatch uses wrapper messages: GetBatchRequest in and GetBatchResponse out.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetBatch(GetBatchRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetBatch(request, callback, asyncState);
        }
        
        /// <summary>
        /// Puts batchId into a new GetBatchRequestBody, then calls the explicit Begin through the
        /// interface.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetBatch(int batchId, System.AsyncCallback callback, object asyncState) {
            GetBatchRequest inValue = new GetBatchRequest();
            inValue.Body = new GetBatchRequestBody();
            inValue.Body.batchId = batchId;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetBatch(inValue, callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetBatchResponse WelleLiaWebServiceSoap.EndGetBatch(System.IAsyncResult result) {
            return base.Channel.EndGetBatch(result);
        }
        
        /// <summary>
        /// Returns the Batch held in the response body, so handlers receive a Batch rather than the
        /// wrapper.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private Batch EndGetBatch(System.IAsyncResult result) {
            GetBatchResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetBatch(result);
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Reads batchId from index 0 and calls the private overload, which builds the request.
        /// </summary>
        private System.IAsyncResult OnBeginGetBatch(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int batchId = ((int)(inValues[0]));
            return this.BeginGetBatch(batchId, callback, asyncState);
        }
        
        /// <summary>
        /// The unwrapped Batch becomes the single element of the result array.
        /// </summary>
        private object[] OnEndGetBatch(System.IAsyncResult result) {
            Batch retVal = this.EndGetBatch(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises GetBatchCompleted when it has a subscriber.
        /// </summary>
        private void OnGetBatchCompleted(object state) {
            if ((this.GetBatchCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetBatchCompleted(this, new GetBatchCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Null userState overload of the single-batch lookup.
        /// </summary>
        public void GetBatchAsync(int batchId) {
            this.GetBatchAsync(batchId, null);
        }
        
        /// <summary>
        /// Same create-once delegate caching as the other operations, using the GetBatch fields.
        /// </summary>
        public void GetBatchAsync(int batchId, object userState) {
            if ((this.onBeginGetBatchDelegate == null)) {
                this.onBeginGetBatchDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetBatch);
            }
            if ((this.onEndGetBatchDelegate == null)) {
                this.onEndGetBatchDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetBatch);
            }
            if ((this.onGetBatchCompletedDelegate == null)) {
                this.onGetBatchCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetBatchCompleted);
            }
            base.InvokeAsync(this.onBeginGetBatchDelegate, new object[] {
                        batchId}, this.onEndGetBatchDelegate, this.onGetBatchCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Forwards the three-parameter detailed batch query to the channel without a wrapper
        /// message.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetDetailedBatches(int projectId, int userId, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetDetailedBatches(projectId, userId, onlyPrivateBatches, callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        detailedBatches WelleLiaWebServiceSoap.EndGetDetailedBatches(System.IAsyncResult result) {
            return base.Channel.EndGetDetailedBatches(result);
        }

        /// <summary>
        /// Reads three values by position: projectId at 0, userId at 1 and onlyPrivateBatches at 2.
        /// Both ints share a type, so swapping projectId and userId in GetDetailedBatchesAsync
        /// would pass the casts and send each value to the wrong parameter.
        /// </summary>
        private System.IAsyncResult OnBeginGetDetailedBatches(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int projectId = ((int)(inValues[0]));
            int userId = ((int)(inValues[1]));
            bool onlyPrivateBatches = ((bool)(inValues[2]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetDetailedBatches(projectId, userId, onlyPrivateBatches, callback, asyncState);
        }

        /// <summary>
        /// The detailedBatches value from End becomes the only element of the result array.
        /// </summary>
        private object[] OnEndGetDetailedBatches(System.IAsyncResult result) {
            detailedBatches retVal = ((WelleLiaWebServiceSoap)(this)).EndGetDetailedBatches(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises GetDetailedBatchesCompleted with the copied completion fields when it has a
        /// subscriber.
        /// </summary>
        private void OnGetDetailedBatchesCompleted(object state) {
            if ((this.GetDetailedBatchesCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetDetailedBatchesCompleted(this, new GetDetailedBatchesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Null userState overload; all three query arguments are passed through unchanged.
        /// </summary>
        public void GetDetailedBatchesAsync(int projectId, int userId, bool onlyPrivateBatches) {
            this.GetDetailedBatchesAsync(projectId, userId, onlyPrivateBatches, null);
        }
        
        public void GetDetailedBatchesAsync(int projectId, int userId, bool onlyPrivateBatches, object userState) {
            if ((this.onBeginGetDetailedBatchesDelegate == null)) {
                this.onBeginGetDetailedBatchesDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetDetailedBatches);
            }
            if ((this.onEndGetDetailedBatchesDelegate == null)) {
                this.onEndGetDetailedBatchesDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetDetailedBatches);
            }
            if ((this.onGetDetailedBatchesCompletedDelegate == null)) {
                this.onGetDetailedBatchesCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetDetailedBatchesCompleted);
            }
            // For example, GetDetailedBatchesAsync(7, 42, true) builds {7, 42, true}.
            // OnBeginGetDetailedBatches then unboxes it back into projectId 7, userId 42 and
            // onlyPrivateBatches true.
            base.InvokeAsync(this.onBeginGetDetailedBatchesDelegate, new object[] {
                        projectId,
                        userId,
                        onlyPrivateBatches}, this.onEndGetDetailedBatchesDelegate, this.onGetDetailedBatchesCompletedDelegate, userState);
        }
        
        /// <summary>
        /// GetDetailedBatch uses wrapper messages, unlike the list form above.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetDetailedBatch(GetDetailedBatchRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetDetailedBatch(request, callback, asyncState);
        }
        
        /// <summary>
        /// Sets batchId on a new GetDetailedBatchRequestBody before calling the explicit Begin
        /// through the interface.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetDetailedBatch(int batchId, System.AsyncCallback callback, object asyncState) {
            GetDetailedBatchRequest inValue = new GetDetailedBatchRequest();
            inValue.Body = new GetDetailedBatchRequestBody();
            inValue.Body.batchId = batchId;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetDetailedBatch(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetDetailedBatchResponse WelleLiaWebServiceSoap.EndGetDetailedBatch(System.IAsyncResult result) {
            return base.Channel.EndGetDetailedBatch(result);
        }
        
        /// <summary>
        /// Returns the DetailedBatch held in Body.@return of the response.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private DetailedBatch EndGetDetailedBatch(System.IAsyncResult result) {
            GetDetailedBatchResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetDetailedBatch(result);
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Reads batchId from index 0 and calls the private overload, which builds the wrapper.
        /// </summary>
        private System.IAsyncResult OnBeginGetDetailedBatch(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int batchId = ((int)(inValues[0]));
            return this.BeginGetDetailedBatch(batchId, callback, asyncState);
        }
        
        /// <summary>
        /// The unwrapped DetailedBatch becomes the single element of the result array.
        /// </summary>
        private object[] OnEndGetDetailedBatch(System.IAsyncResult result) {
            DetailedBatch retVal = this.EndGetDetailedBatch(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises GetDetailedBatchCompleted when it has a subscriber.
        /// </summary>
        private void OnGetDetailedBatchCompleted(object state) {
            if ((this.GetDetailedBatchCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetDetailedBatchCompleted(this, new GetDetailedBatchCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Null userState overload of the detailed single-batch lookup.
        /// </summary>
        public void GetDetailedBatchAsync(int batchId) {
            this.GetDetailedBatchAsync(batchId, null);
        }
        
        /// <summary>
        /// Same create-once delegate caching as the other operations, using the GetDetailedBatch
        /// fields.
        /// </summary>
        public void GetDetailedBatchAsync(int batchId, object userState) {
            if ((this.onBeginGetDetailedBatchDelegate == null)) {
                this.onBeginGetDetailedBatchDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetDetailedBatch);
            }
            if ((this.onEndGetDetailedBatchDelegate == null)) {
                this.onEndGetDetailedBatchDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetDetailedBatch);
            }
            if ((this.onGetDetailedBatchCompletedDelegate == null)) {
                this.onGetDetailedBatchCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetDetailedBatchCompleted);
            }
            base.InvokeAsync(this.onBeginGetDetailedBatchDelegate, new object[] {
                        batchId}, this.onEndGetDetailedBatchDelegate, this.onGetDetailedBatchCompletedDelegate, userState);
        }
        
        /// <summary>
        /// UpdateBatch sends a wrapped UpdateBatchRequest that carries both a session id and the
        /// batch.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginUpdateBatch(UpdateBatchRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginUpdateBatch(request, callback, asyncState);
        }

        /// <summary>
        /// Copies sessionId and the batch reference into a new UpdateBatchRequestBody. The Batch
        /// object is stored as the same reference, not a copy, and the interface cast then reaches
        /// the explicit Begin above.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginUpdateBatch(int sessionId, Batch batch, System.AsyncCallback callback, object asyncState) {
            UpdateBatchRequest inValue = new UpdateBatchRequest();
            inValue.Body = new UpdateBatchRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.batch = batch;
            return ((WelleLiaWebServiceSoap)(this)).BeginUpdateBatch(inValue, callback, asyncState);
        }
    }
}
