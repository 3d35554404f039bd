/*
 * Asynchronous, event-based client calls for the batch, document, image and page operations of the
 * web service, built on the begin/end pair that each operation exposes through `ClientBase`. A
 * caller starts an operation with an `…Async` method. That method packs its arguments into an
 * `object[]` and hands it to `base.InvokeAsync` together with three cached delegates. The begin
 * delegate unpacks the array and starts the call on the channel. The end delegate finishes the
 * call and repacks any result into an `object[]`. The completion callback turns
 * `InvokeAsyncCompletedEventArgs` into the operation's public `…Completed` event. Some operations
 * travel as wrapped request/response messages, so a private overload builds the request body and
 * unwraps `Body.@return`. The other operations pass plain parameters straight to the channel.
 */
namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    using System;
    
    
    public partial class WelleLiaWebServiceSoapClient : System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap {
        

        /// <summary>
        /// End step for CloseProject, used as its `EndOperationDelegate`. It finishes the call
        /// through the interface so that a fault raised on the channel surfaces here, inside
        /// `InvokeAsync`, instead of being lost.
        /// </summary>
        private object[] OnEndCloseProject(System.IAsyncResult result) {
            ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndCloseProject(result);
            // CloseProject yields no value, so there is no result array to return. The completion
            // handler therefore builds a plain `AsyncCompletedEventArgs` and never reads
            // `Results`.
            return null;
        }
        
        /// <summary>
        /// Runs as the `SendOrPostCallback` that `InvokeAsync` posts once the call has ended.
        /// `state` is the `InvokeAsyncCompletedEventArgs` that `ClientBase` built from the end
        /// step's outcome.
        /// </summary>
        private void OnCloseProjectCompleted(object state) {
            // With no subscriber, the outcome is dropped, including any error carried in
            // `e.Error`. A caller that needs to learn of failures must attach a handler before
            // starting the call.
            if ((this.CloseProjectCompleted != null)) {
                // The cast is exact because `ClientBase` always passes its own completed-args type
                // as the posted state for this callback.
                System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                // Error, cancellation flag and the caller's `userState` are copied across
                // unchanged. `userState` is how a handler tells apart several overlapping
                // CloseProject calls on one client.
                this.CloseProjectCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Shorthand overload that passes a null `userState`. Handlers then see `e.UserState ==
        /// null` and cannot tell concurrent calls apart by it.
        /// </summary>
        public void CloseProjectAsync(int sessionId, int projectId) {
            this.CloseProjectAsync(sessionId, projectId, null);
        }
        
        /// <summary>
        /// Starts CloseProject without blocking and returns at once. The outcome arrives only
        /// through `CloseProjectCompleted`.
        /// </summary>
        public void CloseProjectAsync(int sessionId, int projectId, object userState) {
            // The three delegates are created on first use and kept in fields, so repeated calls
            // on the same client reuse one instance of each instead of allocating new ones.
            if ((this.onBeginCloseProjectDelegate == null)) {
                this.onBeginCloseProjectDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginCloseProject);
            }
            if ((this.onEndCloseProjectDelegate == null)) {
                this.onEndCloseProjectDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndCloseProject);
            }
            if ((this.onCloseProjectCompletedDelegate == null)) {
                this.onCloseProjectCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnCloseProjectCompleted);
            }
            // The order in this array (sessionId, projectId) is the contract with the begin step,
            // which reads the values back by index. Reordering one side without the other makes
            // the unboxing casts fail or swaps the two ids silently.
            base.InvokeAsync(this.onBeginCloseProjectDelegate, new object[] {
                        sessionId,
                        projectId}, this.onEndCloseProjectDelegate, this.onCloseProjectCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Explicit interface implementation that the attribute hides from normal IntelliSense
        /// listings. It is reachable only through a `WelleLiaWebServiceSoap` reference, which is
        /// why the helpers below cast `this` to the interface.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginGetBatchTypes(int projectId, System.AsyncCallback callback, object asyncState) {
            // Forwards straight to the channel proxy that `ClientBase` creates for the contract.
            // No argument is checked or transformed on the client side.
            return base.Channel.BeginGetBatchTypes(projectId, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.batchTypes Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndGetBatchTypes(System.IAsyncResult result) {
            return base.Channel.EndGetBatchTypes(result);
        }
        
        /// <summary>
        /// Begin step for GetBatchTypes. It rebuilds the typed argument from the array that
        /// `GetBatchTypesAsync` packed and starts the call through the interface.
        /// </summary>
        private System.IAsyncResult OnBeginGetBatchTypes(object[] inValues, System.AsyncCallback callback, object asyncState) {
            // Unboxing to `int` requires slot 0 to hold a boxed `int`. A boxed `long` or a null
            // here would throw before the request is sent.
            int projectId = ((int)(inValues[0]));
            return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).BeginGetBatchTypes(projectId, callback, asyncState);
        }
        
        /// <summary>
        /// End step for GetBatchTypes. An exception thrown by `EndGetBatchTypes` propagates out of
        /// this method, and `ClientBase` reports it through `e.Error` rather than letting it escape
        /// to the caller.
        /// </summary>
        private object[] OnEndGetBatchTypes(System.IAsyncResult result) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.batchTypes retVal = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndGetBatchTypes(result);
            // The single result goes into a one-element array. Whatever reads `e.Results` expects
            // the `batchTypes` value at index 0.
            return new object[] {
                    retVal};
        }
        
        private void OnGetBatchTypesCompleted(object state) {
            if ((this.GetBatchTypesCompleted != null)) {
                System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                // Unlike the void operations, this handler passes `e.Results` on, so subscribers
                // can reach the returned `batchTypes` through the typed event args.
                this.GetBatchTypesCompleted(this, new GetBatchTypesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetBatchTypesAsync(int projectId) {
            this.GetBatchTypesAsync(projectId, null);
        }
        
        /// <summary>
        /// Same lazy-delegate-then-`InvokeAsync` pattern as CloseProjectAsync, here with a
        /// one-element argument array holding only `projectId`.
        /// </summary>
        public void GetBatchTypesAsync(int projectId, object userState) {
            if ((this.onBeginGetBatchTypesDelegate == null)) {
                this.onBeginGetBatchTypesDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetBatchTypes);
            }
            if ((this.onEndGetBatchTypesDelegate == null)) {
                this.onEndGetBatchTypesDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetBatchTypes);
            }
            if ((this.onGetBatchTypesCompletedDelegate == null)) {
                this.onGetBatchTypesCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetBatchTypesCompleted);
            }
            base.InvokeAsync(this.onBeginGetBatchTypesDelegate, new object[] {
                        projectId}, this.onEndGetBatchTypesDelegate, this.onGetBatchTypesCompletedDelegate, userState);
        }
        
        /// <summary>
        /// AddNewBatch uses a wrapped message: the channel method takes a whole
        /// `AddNewBatchRequest` instead of separate parameters. The private overload below is the
        /// one that builds that request.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginAddNewBatch(Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewBatchRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginAddNewBatch(request, callback, asyncState);
        }
        
        /// <summary>
        /// Builds the wrapped request from plain arguments so that the async path can keep passing
        /// `sessionId`, `projectId` and `batch` individually.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginAddNewBatch(int sessionId, int projectId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.Batch batch, System.AsyncCallback callback, object asyncState) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewBatchRequest inValue = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewBatchRequest();
            // `Body` has to be assigned before its fields can be set, because the request is
            // created with an empty body reference.
            inValue.Body = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewBatchRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.projectId = projectId;
            inValue.Body.batch = batch;
            // The interface cast selects the explicit implementation above, which takes the
            // request object. Without the cast, overload resolution on `this` would only see this
            // private method.
            return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).BeginAddNewBatch(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewBatchResponse Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndAddNewBatch(System.IAsyncResult result) {
            return base.Channel.EndAddNewBatch(result);
        }
        
        /// <summary>
        /// Unwraps the response message so callers get the bare `int` that the service returned.
        /// The interface cast picks the explicit `EndAddNewBatch`, which returns the full response.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private int EndAddNewBatch(System.IAsyncResult result) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewBatchResponse retVal = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndAddNewBatch(result);
            // `@return` is the body field literally named `return`. The `@` prefix lets a C#
            // keyword be used as an identifier.
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Unlike GetBatchTypes, this begin step calls the private plain-argument overload instead
        /// of going through the interface directly. The wrapping into `AddNewBatchRequest` happens
        /// there.
        /// </summary>
        private System.IAsyncResult OnBeginAddNewBatch(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            // A reference-type cast lets a null `batch` through unchanged. What the service does
            // with a missing batch is decided on the server side.
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.Batch batch = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.Batch)(inValues[2]));
            return this.BeginAddNewBatch(sessionId, projectId, batch, callback, asyncState);
        }
        
        /// <summary>
        /// Wraps the `int` that the private `EndAddNewBatch` unwrapped into the one-element result
        /// array that `ClientBase` expects.
        /// </summary>
        private object[] OnEndAddNewBatch(System.IAsyncResult result) {
            int retVal = this.EndAddNewBatch(result);
            return new object[] {
                    retVal};
        }
        
        private void OnAddNewBatchCompleted(object state) {
            if ((this.AddNewBatchCompleted != null)) {
                System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                // `e.Results` holds the single boxed `int` from `OnEndAddNewBatch`. When the end
                // step failed, `e.Error` carries the exception instead.
                this.AddNewBatchCompleted(this, new AddNewBatchCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void AddNewBatchAsync(int sessionId, int projectId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.Batch batch) {
            this.AddNewBatchAsync(sessionId, projectId, batch, null);
        }
        
        /// <summary>
        /// The packed array holds three values in a fixed order (sessionId, projectId, batch),
        /// which `OnBeginAddNewBatch` reads back at indices 0, 1 and 2.
        /// </summary>
        public void AddNewBatchAsync(int sessionId, int projectId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.Batch batch, object userState) {
            if ((this.onBeginAddNewBatchDelegate == null)) {
                this.onBeginAddNewBatchDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginAddNewBatch);
            }
            if ((this.onEndAddNewBatchDelegate == null)) {
                this.onEndAddNewBatchDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndAddNewBatch);
            }
            if ((this.onAddNewBatchCompletedDelegate == null)) {
                this.onAddNewBatchCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnAddNewBatchCompleted);
            }
            // Index 2 holds the `Batch` object itself. It is not copied here, so changes the
            // caller makes to it before the request is serialized may still be sent.
            base.InvokeAsync(this.onBeginAddNewBatchDelegate, new object[] {
                        sessionId,
                        projectId,
                        batch}, this.onEndAddNewBatchDelegate, this.onAddNewBatchCompletedDelegate, userState);
        }
        
        /// <summary>
        /// DeleteBatch is not wrapped: the interface method takes `sessionId` and `batchId`
        /// directly. No private request-building overload exists for it.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginDeleteBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginDeleteBatch(sessionId, batchId, callback, asyncState);
        }
        
        /// <summary>
        /// The service's boolean answer comes straight from the channel. It is boxed into the
        /// result array by `OnEndDeleteBatch`.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        bool Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndDeleteBatch(System.IAsyncResult result) {
            return base.Channel.EndDeleteBatch(result);
        }
        
        private System.IAsyncResult OnBeginDeleteBatch(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int batchId = ((int)(inValues[1]));
            return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).BeginDeleteBatch(sessionId, batchId, callback, asyncState);
        }
        
        /// <summary>
        /// `retVal` is a `bool`. Index 0 of `e.Results` will hold a boxed `bool`, not an `int` as
        /// for the id-returning operations.
        /// </summary>
        private object[] OnEndDeleteBatch(System.IAsyncResult result) {
            bool retVal = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndDeleteBatch(result);
            return new object[] {
                    retVal};
        }
        
        private void OnDeleteBatchCompleted(object state) {
            if ((this.DeleteBatchCompleted != null)) {
                System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                // The typed event args receive the raw result array. Its first element is the
                // deletion flag returned by the service.
                this.DeleteBatchCompleted(this, new DeleteBatchCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void DeleteBatchAsync(int sessionId, int batchId) {
            this.DeleteBatchAsync(sessionId, batchId, null);
        }
        
        /// <summary>
        /// Argument order is `sessionId`, then `batchId`. `OnBeginDeleteBatch` reads them at
        /// indices 0 and 1.
        /// </summary>
        public void DeleteBatchAsync(int sessionId, int batchId, object userState) {
            if ((this.onBeginDeleteBatchDelegate == null)) {
                this.onBeginDeleteBatchDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginDeleteBatch);
            }
            if ((this.onEndDeleteBatchDelegate == null)) {
                this.onEndDeleteBatchDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndDeleteBatch);
            }
            if ((this.onDeleteBatchCompletedDelegate == null)) {
                this.onDeleteBatchCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnDeleteBatchCompleted);
            }
            base.InvokeAsync(this.onBeginDeleteBatchDelegate, new object[] {
                        sessionId,
                        batchId}, this.onEndDeleteBatchDelegate, this.onDeleteBatchCompletedDelegate, userState);
        }
        
        /// <summary>
        /// AddNewImage follows the wrapped-message shape of AddNewBatch, but its body carries a
        /// `batchId` and a `File` instead of a project id and a batch.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginAddNewImage(Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewImageRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginAddNewImage(request, callback, asyncState);
        }
        
        /// <summary>
        /// Fills an `AddNewImageRequestBody` from the plain arguments and starts the call through
        /// the interface's request-taking overload.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginAddNewImage(int sessionId, int batchId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file, System.AsyncCallback callback, object asyncState) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewImageRequest inValue = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewImageRequest();
            inValue.Body = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewImageRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.batchId = batchId;
            inValue.Body.file = file;
            return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).BeginAddNewImage(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewImageResponse Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndAddNewImage(System.IAsyncResult result) {
            return base.Channel.EndAddNewImage(result);
        }
        
        /// <summary>
        /// The response message is fetched and then discarded, because AddNewImage returns nothing
        /// to the caller. The call still matters: ending it is what surfaces a fault into
        /// `e.Error`.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private void EndAddNewImage(System.IAsyncResult result) {
            ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndAddNewImage(result);
        }
        
        private System.IAsyncResult OnBeginAddNewImage(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int batchId = ((int)(inValues[1]));
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File)(inValues[2]));
            return this.BeginAddNewImage(sessionId, batchId, file, callback, asyncState);
        }
        
        /// <summary>
        /// Null, not an empty array, signals "no results". `OnAddNewImageCompleted` never reads
        /// `Results` for this operation.
        /// </summary>
        private object[] OnEndAddNewImage(System.IAsyncResult result) {
            this.EndAddNewImage(result);
            return null;
        }
        
        private void OnAddNewImageCompleted(object state) {
            if ((this.AddNewImageCompleted != null)) {
                System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                // Plain `AsyncCompletedEventArgs` match the void result: subscribers learn only
                // whether the call succeeded, through `Error`, and receive their `userState` back.
                this.AddNewImageCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void AddNewImageAsync(int sessionId, int batchId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file) {
            this.AddNewImageAsync(sessionId, batchId, file, null);
        }
        
        /// <summary>
        /// The `file` reference goes into slot 2 unchanged and is cast back to `File` by the begin
        /// step.
        /// </summary>
        public void AddNewImageAsync(int sessionId, int batchId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file, object userState) {
            if ((this.onBeginAddNewImageDelegate == null)) {
                this.onBeginAddNewImageDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginAddNewImage);
            }
            if ((this.onEndAddNewImageDelegate == null)) {
                this.onEndAddNewImageDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndAddNewImage);
            }
            if ((this.onAddNewImageCompletedDelegate == null)) {
                this.onAddNewImageCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnAddNewImageCompleted);
            }
            base.InvokeAsync(this.onBeginAddNewImageDelegate, new object[] {
                        sessionId,
                        batchId,
                        file}, this.onEndAddNewImageDelegate, this.onAddNewImageCompletedDelegate, userState);
        }
        
        /// <summary>
        /// AddNewDocument has the same shape as AddNewImage, but its response carries an `int` back
        /// to the caller.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginAddNewDocument(Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewDocumentRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginAddNewDocument(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginAddNewDocument(int sessionId, int batchId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file, System.AsyncCallback callback, object asyncState) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewDocumentRequest inValue = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewDocumentRequest();
            inValue.Body = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewDocumentRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.batchId = batchId;
            inValue.Body.file = file;
            return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).BeginAddNewDocument(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewDocumentResponse Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndAddNewDocument(System.IAsyncResult result) {
            return base.Channel.EndAddNewDocument(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private int EndAddNewDocument(System.IAsyncResult result) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewDocumentResponse retVal = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndAddNewDocument(result);
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Reads the same three slots as `OnBeginAddNewImage`. Only the request type built by
        /// `BeginAddNewDocument` differs.
        /// </summary>
        private System.IAsyncResult OnBeginAddNewDocument(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int batchId = ((int)(inValues[1]));
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File)(inValues[2]));
            return this.BeginAddNewDocument(sessionId, batchId, file, callback, asyncState);
        }
        
        private object[] OnEndAddNewDocument(System.IAsyncResult result) {
            int retVal = this.EndAddNewDocument(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// The new document's returned `int` reaches subscribers as index 0 of `e.Results`, through
        /// `AddNewDocumentCompletedEventArgs`.
        /// </summary>
        private void OnAddNewDocumentCompleted(object state) {
            if ((this.AddNewDocumentCompleted != null)) {
                System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.AddNewDocumentCompleted(this, new AddNewDocumentCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void AddNewDocumentAsync(int sessionId, int batchId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file) {
            this.AddNewDocumentAsync(sessionId, batchId, file, null);
        }
        
        /// <summary>
        /// The same `sessionId`, `batchId`, `file` order is used here as for AddNewImage. Keep it
        /// aligned with `OnBeginAddNewDocument`.
        /// </summary>
        public void AddNewDocumentAsync(int sessionId, int batchId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file, object userState) {
            if ((this.onBeginAddNewDocumentDelegate == null)) {
                this.onBeginAddNewDocumentDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginAddNewDocument);
            }
            if ((this.onEndAddNewDocumentDelegate == null)) {
                this.onEndAddNewDocumentDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndAddNewDocument);
            }
            if ((this.onAddNewDocumentCompletedDelegate == null)) {
                this.onAddNewDocumentCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnAddNewDocumentCompleted);
            }
            base.InvokeAsync(this.onBeginAddNewDocumentDelegate, new object[] {
                        sessionId,
                        batchId,
                        file}, this.onEndAddNewDocumentDelegate, this.onAddNewDocumentCompletedDelegate, userState);
        }
        
        /// <summary>
        /// AddNewEmptyDocument sends no file and uses plain parameters, so it needs no wrapped
        /// request and no private overload.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginAddNewEmptyDocument(int sessionId, int batchId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginAddNewEmptyDocument(sessionId, batchId, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        int Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndAddNewEmptyDocument(System.IAsyncResult result) {
            return base.Channel.EndAddNewEmptyDocument(result);
        }
        
        private System.IAsyncResult OnBeginAddNewEmptyDocument(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int batchId = ((int)(inValues[1]));
            return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).BeginAddNewEmptyDocument(sessionId, batchId, callback, asyncState);
        }
        
        /// <summary>
        /// The `int` comes straight from the channel's end method, with no message body to unwrap.
        /// </summary>
        private object[] OnEndAddNewEmptyDocument(System.IAsyncResult result) {
            int retVal = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndAddNewEmptyDocument(result);
            return new object[] {
                    retVal};
        }
        
        private void OnAddNewEmptyDocumentCompleted(object state) {
            if ((this.AddNewEmptyDocumentCompleted != null)) {
                System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.AddNewEmptyDocumentCompleted(this, new AddNewEmptyDocumentCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void AddNewEmptyDocumentAsync(int sessionId, int batchId) {
            this.AddNewEmptyDocumentAsync(sessionId, batchId, null);
        }
        
        /// <summary>
        /// The argument array has two entries only. `OnBeginAddNewEmptyDocument` must not read a
        /// third slot.
        /// </summary>
        public void AddNewEmptyDocumentAsync(int sessionId, int batchId, object userState) {
            if ((this.onBeginAddNewEmptyDocumentDelegate == null)) {
                this.onBeginAddNewEmptyDocumentDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginAddNewEmptyDocument);
            }
            if ((this.onEndAddNewEmptyDocumentDelegate == null)) {
                this.onEndAddNewEmptyDocumentDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndAddNewEmptyDocument);
            }
            if ((this.onAddNewEmptyDocumentCompletedDelegate == null)) {
                this.onAddNewEmptyDocumentCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnAddNewEmptyDocumentCompleted);
            }
            base.InvokeAsync(this.onBeginAddNewEmptyDocumentDelegate, new object[] {
                        sessionId,
                        batchId}, this.onEndAddNewEmptyDocumentDelegate, this.onAddNewEmptyDocumentCompletedDelegate, userState);
        }
        
        /// <summary>
        /// AddNewPage is wrapped like AddNewDocument, but it targets a document (`documentId`)
        /// instead of a batch.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginAddNewPage(Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewPageRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginAddNewPage(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginAddNewPage(int sessionId, int documentId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file, System.AsyncCallback callback, object asyncState) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewPageRequest inValue = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewPageRequest();
            inValue.Body = new Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewPageRequestBody();
            inValue.Body.sessionId = sessionId;
            // The second body field is `documentId`, not `batchId`. Slot 1 of the argument array
            // therefore means a document here.
            inValue.Body.documentId = documentId;
            inValue.Body.file = file;
            return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).BeginAddNewPage(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewPageResponse Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndAddNewPage(System.IAsyncResult result) {
            return base.Channel.EndAddNewPage(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private int EndAddNewPage(System.IAsyncResult result) {
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.AddNewPageResponse retVal = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndAddNewPage(result);
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Slot 1 is unboxed as `documentId`. Passing a batch id through `AddNewPageAsync` would
        /// still compile and send the wrong id.
        /// </summary>
        private System.IAsyncResult OnBeginAddNewPage(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int documentId = ((int)(inValues[1]));
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File)(inValues[2]));
            return this.BeginAddNewPage(sessionId, documentId, file, callback, asyncState);
        }
        
        /// <summary>
        /// The returned `int` is repacked into the one-element array that `AddNewPageCompleted`
        /// subscribers read at index 0.
        /// </summary>
        private object[] OnEndAddNewPage(System.IAsyncResult result) {
            int retVal = this.EndAddNewPage(result);
            return new object[] {
                    retVal};
        }
        
        private void OnAddNewPageCompleted(object state) {
            if ((this.AddNewPageCompleted != null)) {
                System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.AddNewPageCompleted(this, new AddNewPageCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Shorthand that passes a null `userState` to the four-argument overload below.
        /// </summary>
        public void AddNewPageAsync(int sessionId, int documentId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file) {
            this.AddNewPageAsync(sessionId, documentId, file, null);
        }
        
        /// <summary>
        /// Packs `sessionId`, `documentId` and `file` in the order `OnBeginAddNewPage` expects,
        /// then starts the call through `ClientBase`.
        /// </summary>
        public void AddNewPageAsync(int sessionId, int documentId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.File file, object userState) {
            if ((this.onBeginAddNewPageDelegate == null)) {
                this.onBeginAddNewPageDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginAddNewPage);
            }
            if ((this.onEndAddNewPageDelegate == null)) {
                this.onEndAddNewPageDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndAddNewPage);
            }
            if ((this.onAddNewPageCompletedDelegate == null)) {
                this.onAddNewPageCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnAddNewPageCompleted);
            }
            base.InvokeAsync(this.onBeginAddNewPageDelegate, new object[] {
                        sessionId,
                        documentId,
                        file}, this.onEndAddNewPageDelegate, this.onAddNewPageCompletedDelegate, userState);
        }
        
        /// <summary>
        /// ProcessBatch is void and unwrapped. Only `sessionId` and `batchId` are sent.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginProcessBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginProcessBatch(sessionId, batchId, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndProcessBatch(System.IAsyncResult result) {
            // The call returns nothing, but it is still needed: ending it is what rethrows a
            // service fault so that `ClientBase` can report it.
            base.Channel.EndProcessBatch(result);
        }
        
        private System.IAsyncResult OnBeginProcessBatch(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int batchId = ((int)(inValues[1]));
            return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).BeginProcessBatch(sessionId, batchId, callback, asyncState);
        }
        
        /// <summary>
        /// End step for a void call. Its only job is to complete the channel call and let any fault
        /// propagate.
        /// </summary>
        private object[] OnEndProcessBatch(System.IAsyncResult result) {
            ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndProcessBatch(result);
            // Null results again. Subscribers of `ProcessBatchCompleted` get no data, only
            // `Error`, `Cancelled` and `UserState`.
            return null;
        }
        
        private void OnProcessBatchCompleted(object state) {
            if ((this.ProcessBatchCompleted != null)) {
                System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.ProcessBatchCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void ProcessBatchAsync(int sessionId, int batchId) {
            this.ProcessBatchAsync(sessionId, batchId, null);
        }
        
        /// <summary>
        /// Same lazy-delegate setup as the other operations. The delegates are stored in their own
        /// fields, so they never collide with another operation's.
        /// </summary>
        public void ProcessBatchAsync(int sessionId, int batchId, object userState) {
            if ((this.onBeginProcessBatchDelegate == null)) {
                this.onBeginProcessBatchDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginProcessBatch);
            }
            if ((this.onEndProcessBatchDelegate == null)) {
                this.onEndProcessBatchDelegate = new System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndProcessBatch);
            }
            if ((this.onProcessBatchCompletedDelegate == null)) {
                this.onProcessBatchCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnProcessBatchCompleted);
            }
            // Two-element array in the order `sessionId`, `batchId`, matching the indices used by
            // `OnBeginProcessBatch`.
            base.InvokeAsync(this.onBeginProcessBatchDelegate, new object[] {
                        sessionId,
                        batchId}, this.onEndProcessBatchDelegate, this.onProcessBatchCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Takes only a `batchId` and no session id, so the one-element argument array holds just
        /// that value at index 0.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.BeginGetBatchPercentCompleted(int batchId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetBatchPercentCompleted(batchId, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        int Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap.EndGetBatchPercentCompleted(System.IAsyncResult result) {
            // Returns the service's `int` directly, with no response body to unwrap.
            return base.Channel.EndGetBatchPercentCompleted(result);
        }
        
        private System.IAsyncResult OnBeginGetBatchPercentCompleted(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int batchId = ((int)(inValues[0]));
            return ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).BeginGetBatchPercentCompleted(batchId, callback, asyncState);
        }
        
        /// <summary>
        /// Boxes the `int` into a one-element array that becomes `e.Results` for the completion
        /// handler.
        /// </summary>
        private object[] OnEndGetBatchPercentCompleted(System.IAsyncResult result) {
            int retVal = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap)(this)).EndGetBatchPercentCompleted(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// The doubled "Completed" in the name is the operation name GetBatchPercentCompleted with
        /// the usual `Completed` suffix appended for its event.
        /// </summary>
        private void OnGetBatchPercentCompletedCompleted(object state) {
            if ((this.GetBatchPercentCompletedCompleted != null)) {
                System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                // Subscribers reach the returned `int` through
                // `GetBatchPercentCompletedCompletedEventArgs`, which receives the raw result
                // array.
                this.GetBatchPercentCompletedCompleted(this, new GetBatchPercentCompletedCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Shorthand overload that passes a null `userState`, as the other single-call shorthands
        /// in this client do.
        /// </summary>
        public void GetBatchPercentCompletedAsync(int batchId) {
            this.GetBatchPercentCompletedAsync(batchId, null);
        }
    }
}
