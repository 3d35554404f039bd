/*
 * Lets callers edit batches and their documents and pages on the SOAP service without blocking.
 * Each XxxAsync overload that takes userState hands ClientBase.InvokeAsync four things: a begin
 * delegate, a packed argument array, an end delegate and a completion callback. InvokeAsync runs
 * the begin delegate, which unpacks the array by position and starts the channel call. When the
 * call finishes, the end delegate turns the reply into an object array and the completion callback
 * raises the matching Completed event. Operations whose contract uses request and response message
 * objects get private overloads that build the request body from plain arguments and pull the
 * return value out of the response body.
 */
namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    using System.ComponentModel;
    using System.Diagnostics;
    using System;
    
    
    public partial class WelleLiaWebServiceSoapClient : System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap {
        
        /// <summary>
        /// Explicit interface member that forwards to the channel and returns the raw
        /// UpdateBatchResponse message. EditorBrowsable Advanced hides it from default IntelliSense
        /// listings. Because it is explicit, it can only be reached through a
        /// WelleLiaWebServiceSoap reference, so the private EndUpdateBatch below casts this before
        /// calling it.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.UpdateBatchResponse Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndUpdateBatch(System.IAsyncResult result) {
            return base.Channel.EndUpdateBatch(result);
        }
        
        /// <summary>
        /// Private overload that throws away the response message, because the update gives callers
        /// no value. The cast to the interface is required: a plain this.EndUpdateBatch call here
        /// would bind to this same private method and recurse until the stack overflows.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        private void EndUpdateBatch(System.IAsyncResult result) {
            ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndUpdateBatch(result);
        }
        
        /// <summary>
        /// Begin delegate for InvokeAsync. It unpacks the argument array by position, in the order
        /// UpdateBatchAsync packed it, and starts the call. For example, the array {42, batch}
        /// yields sessionId 42 and that batch. If the order were changed, unboxing the Batch at
        /// index 0 as int would throw InvalidCastException.
        /// </summary>
        private System.IAsyncResult OnBeginUpdateBatch(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.Batch batch = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.Batch)(inValues[1]));
            // Passes InvokeAsync's callback and state through unchanged, so that finishing the
            // channel call triggers the end delegate with the right operation context.
            return this.BeginUpdateBatch(sessionId, batch, callback, asyncState);
        }
        
        /// <summary>
        /// End delegate. Completing the call here rethrows any service fault or transport error,
        /// and InvokeAsync catches it and reports it as Error on the completion arguments.
        /// </summary>
        private object[] OnEndUpdateBatch(System.IAsyncResult result) {
            this.EndUpdateBatch(result);
            // Null because the update has no result, so e.Results stays null when the completion
            // is raised.
            return null;
        }
        
        /// <summary>
        /// Completion callback that InvokeAsync posts with its own InvokeAsyncCompletedEventArgs as
        /// state. If nobody has subscribed to UpdateBatchCompleted, the outcome is dropped without
        /// notice, including any error.
        /// </summary>
        private void OnUpdateBatchCompleted(object state) {
            if ((this.UpdateBatchCompleted != null)) {
                System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                // Only Error, Cancelled and UserState are copied, since the plain
                // AsyncCompletedEventArgs has no slot for results. A handler learns of a failed
                // update only through Error, because UpdateBatchAsync itself returns before the
                // call completes and never throws the service fault.
                this.UpdateBatchCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Convenience overload that passes a null userState. Handlers then see UserState as null
        /// and cannot use it to tell several pending updates apart.
        /// </summary>
        public void UpdateBatchAsync(int sessionId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.Batch batch) {
            this.UpdateBatchAsync(sessionId, batch, null);
        }
        
        /// <summary>
        /// Starts the update and returns at once. The outcome arrives later through
        /// UpdateBatchCompleted, posted to the synchronization context that was current when this
        /// method ran, such as a UI thread.
        /// </summary>
        public void UpdateBatchAsync(int sessionId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.Batch batch, object userState) {
            // Each of the three delegates is built the first time it is needed and kept in a
            // field, so later calls of this operation reuse the same instances instead of
            // allocating new ones.
            if ((this.onBeginUpdateBatchDelegate == null)) {
                this.onBeginUpdateBatchDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginUpdateBatch);
            }
            if ((this.onEndUpdateBatchDelegate == null)) {
                this.onEndUpdateBatchDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndUpdateBatch);
            }
            if ((this.onUpdateBatchCompletedDelegate == null)) {
                this.onUpdateBatchCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnUpdateBatchCompleted);
            }
            // The array order, sessionId then batch, is the contract that OnBeginUpdateBatch reads
            // by index, so the two must change together.
            base.InvokeAsync(this.onBeginUpdateBatchDelegate, new object[] {
                        sessionId,
                        batch}, this.onEndUpdateBatchDelegate, this.onUpdateBatchCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Explicit forward to the channel. OpenBatch takes plain parameters, so no request message
        /// object is built for it.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginOpenBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginOpenBatch(sessionId, batchId, callback, asyncState);
        }
        
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        bool Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndOpenBatch(System.IAsyncResult result) {
            // Returns the service's boolean reply as it arrives from the channel.
            return base.Channel.EndOpenBatch(result);
        }
        
        /// <summary>
        /// Reads sessionId from index 0 and batchId from index 1, matching OpenBatchAsync. Both are
        /// boxed ints, so swapping them in the array would not throw. It would silently send the
        /// ids reversed: {7, 42} opens batch 42 of session 7 only in this order.
        /// </summary>
        private System.IAsyncResult OnBeginOpenBatch(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int batchId = ((int)(inValues[1]));
            // The cast reaches the explicit interface member, because a BeginOpenBatch taking
            // these parameters is declared only on the interface here.
            return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).BeginOpenBatch(sessionId, batchId, callback, asyncState);
        }
        
        /// <summary>
        /// Wraps the boolean reply in a one-element array. InvokeAsync passes this array on
        /// unchanged as e.Results.
        /// </summary>
        private object[] OnEndOpenBatch(System.IAsyncResult result) {
            bool retVal = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndOpenBatch(result);
            return new object[] {
                    retVal};
        }
        
        private void OnOpenBatchCompleted(object state) {
            if ((this.OpenBatchCompleted != null)) {
                System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                // Hands e.Results to OpenBatchCompletedEventArgs. When the call failed, the end
                // delegate threw before building the array, so e.Results is null and e.Error holds
                // the exception.
                this.OpenBatchCompleted(this, new OpenBatchCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Forwards with a null userState, so handlers receive no caller token.
        /// </summary>
        public void OpenBatchAsync(int sessionId, int batchId) {
            this.OpenBatchAsync(sessionId, batchId, null);
        }
        
        /// <summary>
        /// Returns before the service replies. The boolean outcome or the error reaches subscribers
        /// of OpenBatchCompleted.
        /// </summary>
        public void OpenBatchAsync(int sessionId, int batchId, object userState) {
            // Same build-once rule as for the update delegates: each field is set on first use and
            // reused afterwards.
            if ((this.onBeginOpenBatchDelegate == null)) {
                this.onBeginOpenBatchDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginOpenBatch);
            }
            if ((this.onEndOpenBatchDelegate == null)) {
                this.onEndOpenBatchDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndOpenBatch);
            }
            if ((this.onOpenBatchCompletedDelegate == null)) {
                this.onOpenBatchCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnOpenBatchCompleted);
            }
            // The order sessionId, batchId must match the indices read in OnBeginOpenBatch.
            base.InvokeAsync(this.onBeginOpenBatchDelegate, new object[] {
                        sessionId,
                        batchId}, this.onEndOpenBatchDelegate, this.onOpenBatchCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Plain-parameter forward to the channel for closing a batch.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginCloseBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginCloseBatch(sessionId, batchId, callback, asyncState);
        }
        
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        void Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndCloseBatch(System.IAsyncResult result) {
            // The service returns nothing, but calling End still completes the exchange and
            // rethrows any fault raised by the channel.
            base.Channel.EndCloseBatch(result);
        }
        
        /// <summary>
        /// Same layout as OpenBatch: index 0 is sessionId and index 1 is batchId. Both are ints, so
        /// a mistake in the order goes through without any exception.
        /// </summary>
        private System.IAsyncResult OnBeginCloseBatch(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int batchId = ((int)(inValues[1]));
            return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).BeginCloseBatch(sessionId, batchId, callback, asyncState);
        }
        
        private object[] OnEndCloseBatch(System.IAsyncResult result) {
            ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndCloseBatch(result);
            // Null because closing returns no value. A failure shows only as the exception from
            // EndCloseBatch, which InvokeAsync turns into e.Error.
            return null;
        }
        
        private void OnCloseBatchCompleted(object state) {
            if ((this.CloseBatchCompleted != null)) {
                System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                // Raised with AsyncCompletedEventArgs, which carry only the error, the
                // cancellation flag and the caller's token.
                this.CloseBatchCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void CloseBatchAsync(int sessionId, int batchId) {
            this.CloseBatchAsync(sessionId, batchId, null);
        }
        
        /// <summary>
        /// Starts closing the batch and returns immediately. Completion is reported only through
        /// CloseBatchCompleted.
        /// </summary>
        public void CloseBatchAsync(int sessionId, int batchId, object userState) {
            if ((this.onBeginCloseBatchDelegate == null)) {
                this.onBeginCloseBatchDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginCloseBatch);
            }
            if ((this.onEndCloseBatchDelegate == null)) {
                this.onEndCloseBatchDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndCloseBatch);
            }
            if ((this.onCloseBatchCompletedDelegate == null)) {
                this.onCloseBatchCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnCloseBatchCompleted);
            }
            // Packs sessionId then batchId, the order OnBeginCloseBatch reads.
            base.InvokeAsync(this.onBeginCloseBatchDelegate, new object[] {
                        sessionId,
                        batchId}, this.onEndCloseBatchDelegate, this.onCloseBatchCompletedDelegate, userState);
        }
        
        /// <summary>
        /// GetDocument uses a wrapped message contract: the channel takes a GetDocumentRequest
        /// whose Body holds the arguments. That is why a private overload builds the request
        /// object.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginGetDocument(Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetDocumentRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetDocument(request, callback, asyncState);
        }
        
        /// <summary>
        /// Builds the request from plain ids. Unlike the edit operations in this class, it sends
        /// only batchId and documentId and no sessionId.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetDocument(int batchId, int documentId, System.AsyncCallback callback, object asyncState) {
            // A new request and a new body are created on every call, so concurrent
            // GetDocumentAsync calls never share a message object.
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetDocumentRequest inValue = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetDocumentRequest();
            inValue.Body = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetDocumentRequestBody();
            inValue.Body.batchId = batchId;
            inValue.Body.documentId = documentId;
            // Goes through the interface cast because the BeginGetDocument that takes a request
            // object is an explicit interface member.
            return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).BeginGetDocument(inValue, callback, asyncState);
        }
        
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetDocumentResponse Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndGetDocument(System.IAsyncResult result) {
            // Returns the whole response message. The private EndGetDocument below takes the
            // document out of it.
            return base.Channel.EndGetDocument(result);
        }
        
        /// <summary>
        /// Unwraps Body.@return, the DocumentEx the service sent back. The @ prefix lets the C#
        /// keyword return be used as a member name.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        private Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.DocumentEx EndGetDocument(System.IAsyncResult result) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.GetDocumentResponse retVal = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndGetDocument(result);
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Index 0 is batchId and index 1 is documentId, matching the order in GetDocumentAsync.
        /// </summary>
        private System.IAsyncResult OnBeginGetDocument(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int batchId = ((int)(inValues[0]));
            int documentId = ((int)(inValues[1]));
            return this.BeginGetDocument(batchId, documentId, callback, asyncState);
        }
        
        /// <summary>
        /// One-element array holding the DocumentEx, passed on by InvokeAsync as e.Results.
        /// </summary>
        private object[] OnEndGetDocument(System.IAsyncResult result) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.DocumentEx retVal = this.EndGetDocument(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetDocumentCompleted(object state) {
            if ((this.GetDocumentCompleted != null)) {
                System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                // GetDocumentCompletedEventArgs receives e.Results. On failure that array is null
                // and e.Error carries the exception instead.
                this.GetDocumentCompleted(this, new GetDocumentCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void GetDocumentAsync(int batchId, int documentId) {
            this.GetDocumentAsync(batchId, documentId, null);
        }
        
        /// <summary>
        /// Returns immediately. The document or the error arrives later through
        /// GetDocumentCompleted on the captured synchronization context.
        /// </summary>
        public void GetDocumentAsync(int batchId, int documentId, object userState) {
            if ((this.onBeginGetDocumentDelegate == null)) {
                this.onBeginGetDocumentDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetDocument);
            }
            if ((this.onEndGetDocumentDelegate == null)) {
                this.onEndGetDocumentDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetDocument);
            }
            if ((this.onGetDocumentCompletedDelegate == null)) {
                this.onGetDocumentCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetDocumentCompleted);
            }
            // Packs batchId then documentId, the order OnBeginGetDocument reads.
            base.InvokeAsync(this.onBeginGetDocumentDelegate, new object[] {
                        batchId,
                        documentId}, this.onEndGetDocumentDelegate, this.onGetDocumentCompletedDelegate, userState);
        }
        
        /// <summary>
        /// DeletePage takes four plain ints and forwards them directly to the channel without a
        /// message wrapper.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginDeletePage(int sessionId, int batchId, int documentId, int pageId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginDeletePage(sessionId, batchId, documentId, pageId, callback, asyncState);
        }
        
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        bool Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndDeletePage(System.IAsyncResult result) {
            // Returns the service's boolean reply unchanged.
            return base.Channel.EndDeletePage(result);
        }
        
        /// <summary>
        /// Reads four ints by position: sessionId, batchId, documentId, pageId. Because all four
        /// share a type, a packing mistake is never caught by a cast. The array {1, 2, 3, 4} always
        /// means session 1, batch 2, document 3, page 4.
        /// </summary>
        private System.IAsyncResult OnBeginDeletePage(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int batchId = ((int)(inValues[1]));
            int documentId = ((int)(inValues[2]));
            int pageId = ((int)(inValues[3]));
            return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).BeginDeletePage(sessionId, batchId, documentId, pageId, callback, asyncState);
        }
        
        /// <summary>
        /// Wraps the boolean reply so it reaches DeletePageCompletedEventArgs through e.Results.
        /// </summary>
        private object[] OnEndDeletePage(System.IAsyncResult result) {
            bool retVal = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndDeletePage(result);
            return new object[] {
                    retVal};
        }
        
        private void OnDeletePageCompleted(object state) {
            if ((this.DeletePageCompleted != null)) {
                System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                // e.Results is passed as is. It is null when the call failed, and e.Error is then
                // set.
                this.DeletePageCompleted(this, new DeletePageCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void DeletePageAsync(int sessionId, int batchId, int documentId, int pageId) {
            this.DeletePageAsync(sessionId, batchId, documentId, pageId, null);
        }
        
        /// <summary>
        /// Returns at once. DeletePageCompleted later reports either the boolean reply or the
        /// error.
        /// </summary>
        public void DeletePageAsync(int sessionId, int batchId, int documentId, int pageId, object userState) {
            if ((this.onBeginDeletePageDelegate == null)) {
                this.onBeginDeletePageDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginDeletePage);
            }
            if ((this.onEndDeletePageDelegate == null)) {
                this.onEndDeletePageDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndDeletePage);
            }
            if ((this.onDeletePageCompletedDelegate == null)) {
                this.onDeletePageCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnDeletePageCompleted);
            }
            // The packing order here must stay identical to the indices in OnBeginDeletePage.
            base.InvokeAsync(this.onBeginDeletePageDelegate, new object[] {
                        sessionId,
                        batchId,
                        documentId,
                        pageId}, this.onEndDeletePageDelegate, this.onDeletePageCompletedDelegate, userState);
        }
        
        /// <summary>
        /// DeleteDocument forwards three plain ints to the channel.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginDeleteDocument(int sessionId, int batchId, int documentId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginDeleteDocument(sessionId, batchId, documentId, callback, asyncState);
        }
        
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        bool Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndDeleteDocument(System.IAsyncResult result) {
            // Returns the service's boolean reply unchanged.
            return base.Channel.EndDeleteDocument(result);
        }
        
        /// <summary>
        /// Positions are 0 sessionId, 1 batchId and 2 documentId. Like DeletePage, all values are
        /// ints, so a wrong order is silently accepted.
        /// </summary>
        private System.IAsyncResult OnBeginDeleteDocument(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int batchId = ((int)(inValues[1]));
            int documentId = ((int)(inValues[2]));
            return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).BeginDeleteDocument(sessionId, batchId, documentId, callback, asyncState);
        }
        
        private object[] OnEndDeleteDocument(System.IAsyncResult result) {
            // The boolean is boxed into a one-element array for e.Results.
            bool retVal = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndDeleteDocument(result);
            return new object[] {
                    retVal};
        }
        
        private void OnDeleteDocumentCompleted(object state) {
            if ((this.DeleteDocumentCompleted != null)) {
                System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                // DeleteDocumentCompletedEventArgs gets e.Results, which is null when e.Error is
                // set.
                this.DeleteDocumentCompleted(this, new DeleteDocumentCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void DeleteDocumentAsync(int sessionId, int batchId, int documentId) {
            this.DeleteDocumentAsync(sessionId, batchId, documentId, null);
        }
        
        /// <summary>
        /// Starts the deletion and returns before the service replies.
        /// </summary>
        public void DeleteDocumentAsync(int sessionId, int batchId, int documentId, object userState) {
            if ((this.onBeginDeleteDocumentDelegate == null)) {
                this.onBeginDeleteDocumentDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginDeleteDocument);
            }
            if ((this.onEndDeleteDocumentDelegate == null)) {
                this.onEndDeleteDocumentDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndDeleteDocument);
            }
            if ((this.onDeleteDocumentCompletedDelegate == null)) {
                this.onDeleteDocumentCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnDeleteDocumentCompleted);
            }
            // The order sessionId, batchId, documentId matches OnBeginDeleteDocument.
            base.InvokeAsync(this.onBeginDeleteDocumentDelegate, new object[] {
                        sessionId,
                        batchId,
                        documentId}, this.onEndDeleteDocumentDelegate, this.onDeleteDocumentCompletedDelegate, userState);
        }
        
        /// <summary>
        /// AddNewDocumentEx uses a wrapped message contract, so the channel receives an
        /// AddNewDocumentExRequest rather than separate arguments.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginAddNewDocumentEx(Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewDocumentExRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginAddNewDocumentEx(request, callback, asyncState);
        }
        
        /// <summary>
        /// Copies five arguments into a new request body. The DocumentEx and File arguments are
        /// stored by reference, and the exclude flag is stored as given.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginAddNewDocumentEx(int sessionId, int batchId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.DocumentEx document, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file, bool excludeFromAutomaticAssembling, System.AsyncCallback callback, object asyncState) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewDocumentExRequest inValue = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewDocumentExRequest();
            inValue.Body = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewDocumentExRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.batchId = batchId;
            inValue.Body.document = document;
            inValue.Body.file = file;
            inValue.Body.excludeFromAutomaticAssembling = excludeFromAutomaticAssembling;
            return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).BeginAddNewDocumentEx(inValue, callback, asyncState);
        }
        
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewDocumentExResponse Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndAddNewDocumentEx(System.IAsyncResult result) {
            // Returns the whole response message. The private overload below extracts its int.
            return base.Channel.EndAddNewDocumentEx(result);
        }
        
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        private int EndAddNewDocumentEx(System.IAsyncResult result) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewDocumentExResponse retVal = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndAddNewDocumentEx(result);
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Mixed types by position: ints at 0 and 1, DocumentEx at 2, File at 3, bool at 4. A null
        /// document or file passes its cast as null. A null at index 4, however, would throw
        /// NullReferenceException on unboxing to bool.
        /// </summary>
        private System.IAsyncResult OnBeginAddNewDocumentEx(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int batchId = ((int)(inValues[1]));
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.DocumentEx document = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.DocumentEx)(inValues[2]));
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File)(inValues[3]));
            bool excludeFromAutomaticAssembling = ((bool)(inValues[4]));
            return this.BeginAddNewDocumentEx(sessionId, batchId, document, file, excludeFromAutomaticAssembling, callback, asyncState);
        }
        
        private object[] OnEndAddNewDocumentEx(System.IAsyncResult result) {
            // The int is boxed into a one-element array that becomes e.Results.
            int retVal = this.EndAddNewDocumentEx(result);
            return new object[] {
                    retVal};
        }
        
        private void OnAddNewDocumentExCompleted(object state) {
            if ((this.AddNewDocumentExCompleted != null)) {
                System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                // Hands e.Results to AddNewDocumentExCompletedEventArgs. On failure it is null and
                // e.Error holds the exception.
                this.AddNewDocumentExCompleted(this, new AddNewDocumentExCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void AddNewDocumentExAsync(int sessionId, int batchId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.DocumentEx document, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file, bool excludeFromAutomaticAssembling) {
            this.AddNewDocumentExAsync(sessionId, batchId, document, file, excludeFromAutomaticAssembling, null);
        }
        
        /// <summary>
        /// Returns immediately. The int reply or the error reaches AddNewDocumentExCompleted
        /// subscribers.
        /// </summary>
        public void AddNewDocumentExAsync(int sessionId, int batchId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.DocumentEx document, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file, bool excludeFromAutomaticAssembling, object userState) {
            if ((this.onBeginAddNewDocumentExDelegate == null)) {
                this.onBeginAddNewDocumentExDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginAddNewDocumentEx);
            }
            if ((this.onEndAddNewDocumentExDelegate == null)) {
                this.onEndAddNewDocumentExDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndAddNewDocumentEx);
            }
            if ((this.onAddNewDocumentExCompletedDelegate == null)) {
                this.onAddNewDocumentExCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnAddNewDocumentExCompleted);
            }
            // This five-element order is what OnBeginAddNewDocumentEx reads. Inserting a parameter
            // means updating both places together.
            base.InvokeAsync(this.onBeginAddNewDocumentExDelegate, new object[] {
                        sessionId,
                        batchId,
                        document,
                        file,
                        excludeFromAutomaticAssembling}, this.onEndAddNewDocumentExDelegate, this.onAddNewDocumentExCompletedDelegate, userState);
        }
        
        /// <summary>
        /// AddNewPageEx also uses a wrapped message contract, with an AddNewPageExRequest on the
        /// wire.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginAddNewPageEx(Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewPageExRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginAddNewPageEx(request, callback, asyncState);
        }
        
        /// <summary>
        /// Fills the body with the session, batch and document ids plus the page description and
        /// file, all taken from a fresh request object.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginAddNewPageEx(int sessionId, int batchId, int documentId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.PageEx page, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file, System.AsyncCallback callback, object asyncState) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewPageExRequest inValue = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewPageExRequest();
            inValue.Body = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewPageExRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.batchId = batchId;
            inValue.Body.documentId = documentId;
            inValue.Body.page = page;
            inValue.Body.file = file;
            return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).BeginAddNewPageEx(inValue, callback, asyncState);
        }
        
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewPageExResponse Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndAddNewPageEx(System.IAsyncResult result) {
            // Returns the response message, which the private overload below unwraps.
            return base.Channel.EndAddNewPageEx(result);
        }
        
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        private int EndAddNewPageEx(System.IAsyncResult result) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewPageExResponse retVal = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndAddNewPageEx(result);
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Ints at 0, 1 and 2, then PageEx at 3 and File at 4. Null page or file values pass the
        /// reference casts unchanged.
        /// </summary>
        private System.IAsyncResult OnBeginAddNewPageEx(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int batchId = ((int)(inValues[1]));
            int documentId = ((int)(inValues[2]));
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.PageEx page = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.PageEx)(inValues[3]));
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File)(inValues[4]));
            return this.BeginAddNewPageEx(sessionId, batchId, documentId, page, file, callback, asyncState);
        }
        
        private object[] OnEndAddNewPageEx(System.IAsyncResult result) {
            // The int reply becomes the single element of e.Results.
            int retVal = this.EndAddNewPageEx(result);
            return new object[] {
                    retVal};
        }
        
        private void OnAddNewPageExCompleted(object state) {
            if ((this.AddNewPageExCompleted != null)) {
                System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                // AddNewPageExCompletedEventArgs receives e.Results, which is null whenever
                // e.Error is set.
                this.AddNewPageExCompleted(this, new AddNewPageExCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void AddNewPageExAsync(int sessionId, int batchId, int documentId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.PageEx page, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file) {
            this.AddNewPageExAsync(sessionId, batchId, documentId, page, file, null);
        }
        
        /// <summary>
        /// Starts adding the page and returns at once. The outcome arrives through
        /// AddNewPageExCompleted.
        /// </summary>
        public void AddNewPageExAsync(int sessionId, int batchId, int documentId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.PageEx page, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file, object userState) {
            if ((this.onBeginAddNewPageExDelegate == null)) {
                this.onBeginAddNewPageExDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginAddNewPageEx);
            }
            if ((this.onEndAddNewPageExDelegate == null)) {
                this.onEndAddNewPageExDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndAddNewPageEx);
            }
            if ((this.onAddNewPageExCompletedDelegate == null)) {
                this.onAddNewPageExCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnAddNewPageExCompleted);
            }
            // The order sessionId, batchId, documentId, page, file must match OnBeginAddNewPageEx.
            base.InvokeAsync(this.onBeginAddNewPageExDelegate, new object[] {
                        sessionId,
                        batchId,
                        documentId,
                        page,
                        file}, this.onEndAddNewPageExDelegate, this.onAddNewPageExCompletedDelegate, userState);
        }
        
        /// <summary>
        /// ReplacePageImage uses a wrapped message contract, so the channel receives a
        /// ReplacePageImageRequest.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginReplacePageImage(Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.ReplacePageImageRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginReplacePageImage(request, callback, asyncState);
        }
        
        /// <summary>
        /// Fills the body with sessionId, documentId, pageId and the file. Unlike AddNewPageEx,
        /// this request carries no batchId.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginReplacePageImage(int sessionId, int documentId, int pageId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file, System.AsyncCallback callback, object asyncState) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.ReplacePageImageRequest inValue = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.ReplacePageImageRequest();
            inValue.Body = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.ReplacePageImageRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.documentId = documentId;
            inValue.Body.pageId = pageId;
            inValue.Body.file = file;
            return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).BeginReplacePageImage(inValue, callback, asyncState);
        }
        
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.ReplacePageImageResponse Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndReplacePageImage(System.IAsyncResult result) {
            // Returns the response message, which the private overload discards.
            return base.Channel.EndReplacePageImage(result);
        }
        
        /// <summary>
        /// Discards the response because callers get no value from it. The interface cast keeps the
        /// call from binding back to this private method and recursing.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        private void EndReplacePageImage(System.IAsyncResult result) {
            ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndReplacePageImage(result);
        }
        
        /// <summary>
        /// Reads ints at 0, 1 and 2 and the File at 3, the order used by ReplacePageImageAsync.
        /// </summary>
        private System.IAsyncResult OnBeginReplacePageImage(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int documentId = ((int)(inValues[1]));
            int pageId = ((int)(inValues[2]));
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File)(inValues[3]));
            return this.BeginReplacePageImage(sessionId, documentId, pageId, file, callback, asyncState);
        }
        
        private object[] OnEndReplacePageImage(System.IAsyncResult result) {
            this.EndReplacePageImage(result);
            // Null because there is no result. Errors reach handlers only through e.Error.
            return null;
        }
        
        private void OnReplacePageImageCompleted(object state) {
            if ((this.ReplacePageImageCompleted != null)) {
                System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                // Only error, cancellation and user state are passed on, through
                // AsyncCompletedEventArgs.
                this.ReplacePageImageCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Forwards with a null userState.
        /// </summary>
        public void ReplacePageImageAsync(int sessionId, int documentId, int pageId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file) {
            this.ReplacePageImageAsync(sessionId, documentId, pageId, file, null);
        }
        
        /// <summary>
        /// Starts the replacement and returns before the service answers.
        /// </summary>
        public void ReplacePageImageAsync(int sessionId, int documentId, int pageId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file, object userState) {
            if ((this.onBeginReplacePageImageDelegate == null)) {
                this.onBeginReplacePageImageDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginReplacePageImage);
            }
            if ((this.onEndReplacePageImageDelegate == null)) {
                this.onEndReplacePageImageDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndReplacePageImage);
            }
            if ((this.onReplacePageImageCompletedDelegate == null)) {
                this.onReplacePageImageCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnReplacePageImageCompleted);
            }
            // Packs sessionId, documentId, pageId, file in the order OnBeginReplacePageImage
            // reads.
            base.InvokeAsync(this.onBeginReplacePageImageDelegate, new object[] {
                        sessionId,
                        documentId,
                        pageId,
                        file}, this.onEndReplacePageImageDelegate, this.onReplacePageImageCompletedDelegate, userState);
        }
        
        /// <summary>
        /// SetDocumentProperties passes plain parameters to the channel, including a value of type
        /// properties, without building a message wrapper.
        /// </summary>
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginSetDocumentProperties(int sessionId, int batchId, int documentId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.properties properties, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginSetDocumentProperties(sessionId, batchId, documentId, properties, callback, asyncState);
        }
        
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        void Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndSetDocumentProperties(System.IAsyncResult result) {
            // No reply value. Calling End completes the exchange and rethrows any fault from the
            // service.
            base.Channel.EndSetDocumentProperties(result);
        }
    }
}
