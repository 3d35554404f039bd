/*
 * Runs SOAP operations asynchronously: setting document properties, and loading, saving, removing
 * and listing custom files and attachments, all through ClientBase's event-based async pattern.
 * Each public XxxAsync method creates its three delegates on first use and passes the arguments as
 * an object[] to InvokeAsync. OnBeginXxx unpacks that array by position and starts the call, and
 * OnEndXxx finishes it and packs any result into a new array. OnXxxCompleted then raises the
 * matching Completed event with the error, cancellation flag and user state. Message-contract
 * operations wrap flat arguments in a Request whose Body holds them, forward it to base.Channel
 * through an explicit interface member, and read the result from Body.@return.
 */
namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    public partial class WelleLiaWebServiceSoapClient : System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap
    {
        /// <summary>
        /// Begin step for SetDocumentProperties that InvokeAsync calls. The array positions must
        /// match the order in which SetDocumentPropertiesAsync builds the array: 0 sessionId, 1
        /// batchId, 2 documentId, 3 properties.
        /// </summary>
        private System.IAsyncResult OnBeginSetDocumentProperties(object[] inValues, System.AsyncCallback callback, object asyncState)
        {
            // Unboxing needs a boxed int at this index; any other boxed type, or null, throws
            // InvalidCastException or NullReferenceException here.
            int sessionId = ((int)(inValues[0]));
            int batchId = ((int)(inValues[1]));
            int documentId = ((int)(inValues[2]));
            // A reference cast, so a null properties value passes through unchanged and goes to
            // the service as null.
            Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.properties properties = ((Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.properties)(inValues[3]));
            // The cast reaches the interface's BeginSetDocumentProperties, which takes the flat
            // arguments directly with no Request or Body wrapper.
            return ((WelleLiaWebServiceSoap)(this)).BeginSetDocumentProperties(sessionId, batchId, documentId, properties, callback, asyncState);
        }
        
        /// <summary>
        /// End step for SetDocumentProperties. It completes the call, so any fault or communication
        /// exception surfaces here, and InvokeAsync delivers it as the completed args' Error.
        /// </summary>
        private object[] OnEndSetDocumentProperties(System.IAsyncResult result)
        {
            ((WelleLiaWebServiceSoap)(this)).EndSetDocumentProperties(result);
            // The operation returns nothing, so no result array is built; subscribers only get
            // AsyncCompletedEventArgs without Results.
            return null;
        }
        
        /// <summary>
        /// Completion callback that InvokeAsync posts through the synchronization context captured
        /// at the call, so on a UI thread the handler runs on that thread.
        /// </summary>
        private void OnSetDocumentPropertiesCompleted(object state)
        {
            // With no subscriber the outcome is dropped, including any error, because nothing else
            // observes it.
            if ((this.SetDocumentPropertiesCompleted != null))
            {
                // InvokeAsync always passes its own InvokeAsyncCompletedEventArgs as the state, so
                // this cast holds for callbacks it posts.
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                // Error, Cancelled and UserState are copied into a plain AsyncCompletedEventArgs;
                // Results is left out because this operation has none.
                this.SetDocumentPropertiesCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Convenience overload that passes a null userState. Subscribers then cannot tell
        /// overlapping SetDocumentProperties calls apart by UserState.
        /// </summary>
        public void SetDocumentPropertiesAsync(int sessionId, int batchId, int documentId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.properties properties)
        {
            this.SetDocumentPropertiesAsync(sessionId, batchId, documentId, properties, null);
        }
        
        /// <summary>
        /// Starts SetDocumentProperties without blocking. The result comes only through the
        /// SetDocumentPropertiesCompleted event, and userState is passed back unchanged in its
        /// args.
        /// </summary>
        public void SetDocumentPropertiesAsync(int sessionId, int batchId, int documentId, Torlatix.WelleLia.WebStations.GetTask.ApplicationServer.properties properties, object userState)
        {
            // The three delegates are created on the first call and kept in instance fields, so
            // later calls on the same client reuse them instead of allocating new ones.
            if ((this.onBeginSetDocumentPropertiesDelegate == null))
            {
                this.onBeginSetDocumentPropertiesDelegate = new BeginOperationDelegate(this.OnBeginSetDocumentProperties);
            }
            if ((this.onEndSetDocumentPropertiesDelegate == null))
            {
                this.onEndSetDocumentPropertiesDelegate = new EndOperationDelegate(this.OnEndSetDocumentProperties);
            }
            if ((this.onSetDocumentPropertiesCompletedDelegate == null))
            {
                this.onSetDocumentPropertiesCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnSetDocumentPropertiesCompleted);
            }
            // The array order here is the contract OnBeginSetDocumentProperties reads by index.
            // Reordering either side without the other sends wrong values or fails an unboxing
            // cast.
            base.InvokeAsync(this.onBeginSetDocumentPropertiesDelegate, new object[] {
                        sessionId,
                        batchId,
                        documentId,
                        properties}, this.onEndSetDocumentPropertiesDelegate, this.onSetDocumentPropertiesCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Explicit interface member that only forwards the wrapped request to the channel. It is
        /// reached only through a cast to WelleLiaWebServiceSoap, and the attribute hides it from
        /// IntelliSense by default.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginLoadCustomFile(LoadCustomFileRequest request, System.AsyncCallback callback, object asyncState)
        {
            return base.Channel.BeginLoadCustomFile(request, callback, asyncState);
        }
        
        /// <summary>
        /// Private overload that turns the flat fileName into the message-contract form the channel
        /// expects. It has the same name as the interface member but is a separate method.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginLoadCustomFile(string fileName, System.AsyncCallback callback, object asyncState)
        {
            // The Body must be set before fileName can be assigned; a new Request does not create
            // one on its own here, so skipping this line throws NullReferenceException.
            LoadCustomFileRequest inValue = new LoadCustomFileRequest();
            inValue.Body = new LoadCustomFileRequestBody();
            inValue.Body.fileName = fileName;
            // The cast is needed to reach the explicit interface implementation; calling
            // this.BeginLoadCustomFile with a Request would not bind to it.
            return ((WelleLiaWebServiceSoap)(this)).BeginLoadCustomFile(inValue, callback, asyncState);
        }
        
        /// <summary>
        /// Returns the raw response message. The private EndLoadCustomFile below unwraps it.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        LoadCustomFileResponse WelleLiaWebServiceSoap.EndLoadCustomFile(System.IAsyncResult result)
        {
            return base.Channel.EndLoadCustomFile(result);
        }
        
        /// <summary>
        /// Completes LoadCustomFile and returns only the File inside the response body, so callers
        /// never handle the message wrapper.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private File EndLoadCustomFile(System.IAsyncResult result)
        {
            LoadCustomFileResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndLoadCustomFile(result);
            // If the response has no Body, this dereference throws, and InvokeAsync then reports
            // that exception as the completed args' Error.
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Begin step for LoadCustomFileAsync; index 0 holds the fileName boxed by
        /// LoadCustomFileAsync. A string cast accepts null, so a null name reaches the request
        /// body.
        /// </summary>
        private System.IAsyncResult OnBeginLoadCustomFile(object[] inValues, System.AsyncCallback callback, object asyncState)
        {
            string fileName = ((string)(inValues[0]));
            return this.BeginLoadCustomFile(fileName, callback, asyncState);
        }
        
        /// <summary>
        /// End step for LoadCustomFile. It wraps the single File result in a one-element array,
        /// which InvokeAsync then exposes as Results on the completed args.
        /// </summary>
        private object[] OnEndLoadCustomFile(System.IAsyncResult result)
        {
            File retVal = this.EndLoadCustomFile(result);
            // Position 0 carries the File, and LoadCustomFileCompletedEventArgs is built from this
            // array in OnLoadCustomFileCompleted.
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises LoadCustomFileCompleted on the captured synchronization context. Unlike the void
        /// operations, it passes e.Results so the File reaches subscribers.
        /// </summary>
        private void OnLoadCustomFileCompleted(object state)
        {
            if ((this.LoadCustomFileCompleted != null))
            {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                // On failure e.Results may hold no File, so handlers should check Error before
                // reading the result.
                this.LoadCustomFileCompleted(this, new LoadCustomFileCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Overload with a null userState, for callers who have at most one LoadCustomFile call in
        /// flight or don't need to match responses.
        /// </summary>
        public void LoadCustomFileAsync(string fileName)
        {
            this.LoadCustomFileAsync(fileName, null);
        }
        
        /// <summary>
        /// Starts LoadCustomFile. Results, errors and userState come back only through
        /// LoadCustomFileCompleted; nothing is returned or thrown here for service faults.
        /// </summary>
        public void LoadCustomFileAsync(string fileName, object userState)
        {
            if ((this.onBeginLoadCustomFileDelegate == null))
            {
                this.onBeginLoadCustomFileDelegate = new BeginOperationDelegate(this.OnBeginLoadCustomFile);
            }
            if ((this.onEndLoadCustomFileDelegate == null))
            {
                this.onEndLoadCustomFileDelegate = new EndOperationDelegate(this.OnEndLoadCustomFile);
            }
            if ((this.onLoadCustomFileCompletedDelegate == null))
            {
                this.onLoadCustomFileCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnLoadCustomFileCompleted);
            }
            // The one-element array is the only input OnBeginLoadCustomFile reads. Example:
            // LoadCustomFileAsync("x.txt", tag) gives inValues {"x.txt"} and UserState tag in the
            // completion args.
            base.InvokeAsync(this.onBeginLoadCustomFileDelegate, new object[] {
                        fileName}, this.onEndLoadCustomFileDelegate, this.onLoadCustomFileCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Explicit interface member forwarding SaveCustomFileRequest to the channel. Reach it
        /// through a cast to WelleLiaWebServiceSoap.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginSaveCustomFile(SaveCustomFileRequest request, System.AsyncCallback callback, object asyncState)
        {
            return base.Channel.BeginSaveCustomFile(request, callback, asyncState);
        }
        
        /// <summary>
        /// Wraps sessionId and the File to save into a Request and its Body before forwarding. No
        /// sessionId value is checked here; whatever is given goes to the service.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginSaveCustomFile(int sessionId, File file, System.AsyncCallback callback, object asyncState)
        {
            SaveCustomFileRequest inValue = new SaveCustomFileRequest();
            inValue.Body = new SaveCustomFileRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.file = file;
            // The cast routes to the explicit interface member above rather than back into this
            // private overload.
            return ((WelleLiaWebServiceSoap)(this)).BeginSaveCustomFile(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        SaveCustomFileResponse WelleLiaWebServiceSoap.EndSaveCustomFile(System.IAsyncResult result)
        {
            return base.Channel.EndSaveCustomFile(result);
        }
        
        /// <summary>
        /// Completes SaveCustomFile and drops the response message, because the operation yields no
        /// value to pass on.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private void EndSaveCustomFile(System.IAsyncResult result)
        {
            ((WelleLiaWebServiceSoap)(this)).EndSaveCustomFile(result);
        }
        
        /// <summary>
        /// Begin step for SaveCustomFileAsync. Index 0 must hold a boxed int sessionId and index 1
        /// the File, matching the array built in SaveCustomFileAsync.
        /// </summary>
        private System.IAsyncResult OnBeginSaveCustomFile(object[] inValues, System.AsyncCallback callback, object asyncState)
        {
            int sessionId = ((int)(inValues[0]));
            File file = ((File)(inValues[1]));
            return this.BeginSaveCustomFile(sessionId, file, callback, asyncState);
        }
        
        /// <summary>
        /// Returning null means the completed args carry no Results; success is shown only by Error
        /// being null and Cancelled being false.
        /// </summary>
        private object[] OnEndSaveCustomFile(System.IAsyncResult result)
        {
            this.EndSaveCustomFile(result);
            return null;
        }
        
        /// <summary>
        /// Completion callback for SaveCustomFile. It only forwards Error, Cancelled and UserState,
        /// because the operation returns nothing.
        /// </summary>
        private void OnSaveCustomFileCompleted(object state)
        {
            if ((this.SaveCustomFileCompleted != null))
            {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.SaveCustomFileCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Convenience overload with a null userState.
        /// </summary>
        public void SaveCustomFileAsync(int sessionId, File file)
        {
            this.SaveCustomFileAsync(sessionId, file, null);
        }
        
        /// <summary>
        /// Starts saving a custom file asynchronously. Completion is reported through
        /// SaveCustomFileCompleted, and errors arrive in its Error property, not as exceptions from
        /// this call.
        /// </summary>
        public void SaveCustomFileAsync(int sessionId, File file, object userState)
        {
            if ((this.onBeginSaveCustomFileDelegate == null))
            {
                this.onBeginSaveCustomFileDelegate = new BeginOperationDelegate(this.OnBeginSaveCustomFile);
            }
            if ((this.onEndSaveCustomFileDelegate == null))
            {
                this.onEndSaveCustomFileDelegate = new EndOperationDelegate(this.OnEndSaveCustomFile);
            }
            if ((this.onSaveCustomFileCompletedDelegate == null))
            {
                this.onSaveCustomFileCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnSaveCustomFileCompleted);
            }
            // Example: SaveCustomFileAsync(12, f) packs {12, f}, so OnBeginSaveCustomFile reads
            // sessionId 12 from index 0 and f from index 1.
            base.InvokeAsync(this.onBeginSaveCustomFileDelegate, new object[] {
                        sessionId,
                        file}, this.onEndSaveCustomFileDelegate, this.onSaveCustomFileCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Explicit interface member forwarding RemoveCustomFileRequest to the channel unchanged.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginRemoveCustomFile(RemoveCustomFileRequest request, System.AsyncCallback callback, object asyncState)
        {
            return base.Channel.BeginRemoveCustomFile(request, callback, asyncState);
        }
        
        /// <summary>
        /// Builds the RemoveCustomFile message from sessionId and fileName. Body is created first
        /// because its fields are set on it.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginRemoveCustomFile(int sessionId, string fileName, System.AsyncCallback callback, object asyncState)
        {
            RemoveCustomFileRequest inValue = new RemoveCustomFileRequest();
            inValue.Body = new RemoveCustomFileRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.fileName = fileName;
            return ((WelleLiaWebServiceSoap)(this)).BeginRemoveCustomFile(inValue, callback, asyncState);
        }
        
        /// <summary>
        /// Raw response for RemoveCustomFile; the private EndRemoveCustomFile below discards it.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        RemoveCustomFileResponse WelleLiaWebServiceSoap.EndRemoveCustomFile(System.IAsyncResult result)
        {
            return base.Channel.EndRemoveCustomFile(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private void EndRemoveCustomFile(System.IAsyncResult result)
        {
            ((WelleLiaWebServiceSoap)(this)).EndRemoveCustomFile(result);
        }
        
        /// <summary>
        /// Begin step for RemoveCustomFileAsync. It reads sessionId from index 0 and fileName from
        /// index 1 in the order RemoveCustomFileAsync packs them.
        /// </summary>
        private System.IAsyncResult OnBeginRemoveCustomFile(object[] inValues, System.AsyncCallback callback, object asyncState)
        {
            int sessionId = ((int)(inValues[0]));
            string fileName = ((string)(inValues[1]));
            return this.BeginRemoveCustomFile(sessionId, fileName, callback, asyncState);
        }
        
        /// <summary>
        /// End step. It finishes the call so faults are raised and then captured by InvokeAsync,
        /// and it returns no results.
        /// </summary>
        private object[] OnEndRemoveCustomFile(System.IAsyncResult result)
        {
            this.EndRemoveCustomFile(result);
            return null;
        }
        
        /// <summary>
        /// Raises RemoveCustomFileCompleted with AsyncCompletedEventArgs only. Subscribers check
        /// Error to learn whether the removal failed.
        /// </summary>
        private void OnRemoveCustomFileCompleted(object state)
        {
            if ((this.RemoveCustomFileCompleted != null))
            {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.RemoveCustomFileCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Overload with a null userState.
        /// </summary>
        public void RemoveCustomFileAsync(int sessionId, string fileName)
        {
            this.RemoveCustomFileAsync(sessionId, fileName, null);
        }
        
        /// <summary>
        /// Starts removing a custom file and returns at once. The outcome comes through
        /// RemoveCustomFileCompleted.
        /// </summary>
        public void RemoveCustomFileAsync(int sessionId, string fileName, object userState)
        {
            if ((this.onBeginRemoveCustomFileDelegate == null))
            {
                this.onBeginRemoveCustomFileDelegate = new BeginOperationDelegate(this.OnBeginRemoveCustomFile);
            }
            if ((this.onEndRemoveCustomFileDelegate == null))
            {
                this.onEndRemoveCustomFileDelegate = new EndOperationDelegate(this.OnEndRemoveCustomFile);
            }
            if ((this.onRemoveCustomFileCompletedDelegate == null))
            {
                this.onRemoveCustomFileCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnRemoveCustomFileCompleted);
            }
            // Argument order sessionId then fileName must match OnBeginRemoveCustomFile's indices
            // 0 and 1.
            base.InvokeAsync(this.onBeginRemoveCustomFileDelegate, new object[] {
                        sessionId,
                        fileName}, this.onEndRemoveCustomFileDelegate, this.onRemoveCustomFileCompletedDelegate, userState);
        }
        
        /// <summary>
        /// This operation takes no arguments and uses no message contract, so the call goes
        /// straight to the channel.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetCustomFileNames(System.AsyncCallback callback, object asyncState)
        {
            return base.Channel.BeginGetCustomFileNames(callback, asyncState);
        }
        
        /// <summary>
        /// Returns the fileNames value directly, since there is no response Body to unwrap.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        fileNames WelleLiaWebServiceSoap.EndGetCustomFileNames(System.IAsyncResult result)
        {
            return base.Channel.EndGetCustomFileNames(result);
        }
        
        /// <summary>
        /// inValues is ignored here: GetCustomFileNamesAsync passes null instead of an array, so
        /// indexing it would throw.
        /// </summary>
        private System.IAsyncResult OnBeginGetCustomFileNames(object[] inValues, System.AsyncCallback callback, object asyncState)
        {
            // Goes through the interface cast because the Begin member is an explicit
            // implementation with no private overload.
            return ((WelleLiaWebServiceSoap)(this)).BeginGetCustomFileNames(callback, asyncState);
        }
        
        /// <summary>
        /// Wraps the fileNames result in a one-element array so
        /// GetCustomFileNamesCompletedEventArgs receives it through e.Results.
        /// </summary>
        private object[] OnEndGetCustomFileNames(System.IAsyncResult result)
        {
            fileNames retVal = ((WelleLiaWebServiceSoap)(this)).EndGetCustomFileNames(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises GetCustomFileNamesCompleted and passes e.Results so the list of names reaches
        /// subscribers; Error should be checked first.
        /// </summary>
        private void OnGetCustomFileNamesCompleted(object state)
        {
            if ((this.GetCustomFileNamesCompleted != null))
            {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.GetCustomFileNamesCompleted(this, new GetCustomFileNamesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Overload with a null userState.
        /// </summary>
        public void GetCustomFileNamesAsync()
        {
            this.GetCustomFileNamesAsync(null);
        }
        
        /// <summary>
        /// Starts listing custom file names. No session id is sent with this request, unlike the
        /// save and remove operations.
        /// </summary>
        public void GetCustomFileNamesAsync(object userState)
        {
            if ((this.onBeginGetCustomFileNamesDelegate == null))
            {
                this.onBeginGetCustomFileNamesDelegate = new BeginOperationDelegate(this.OnBeginGetCustomFileNames);
            }
            if ((this.onEndGetCustomFileNamesDelegate == null))
            {
                this.onEndGetCustomFileNamesDelegate = new EndOperationDelegate(this.OnEndGetCustomFileNames);
            }
            if ((this.onGetCustomFileNamesCompletedDelegate == null))
            {
                this.onGetCustomFileNamesCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetCustomFileNamesCompleted);
            }
            // A null argument array is passed because the operation has no inputs;
            // OnBeginGetCustomFileNames never reads it.
            base.InvokeAsync(this.onBeginGetCustomFileNamesDelegate, null, this.onEndGetCustomFileNamesDelegate, this.onGetCustomFileNamesCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Explicit interface member forwarding the attachment load request to the channel.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginLoadAttachment(LoadAttachmentRequest request, System.AsyncCallback callback, object asyncState)
        {
            return base.Channel.BeginLoadAttachment(request, callback, asyncState);
        }
        
        /// <summary>
        /// Packs the six flat arguments into LoadAttachmentRequest.Body. Each value is copied as
        /// given; none is range-checked here.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginLoadAttachment(int sessionId, int type, int objectId, int batchId, int projectId, string fileName, System.AsyncCallback callback, object asyncState)
        {
            LoadAttachmentRequest inValue = new LoadAttachmentRequest();
            inValue.Body = new LoadAttachmentRequestBody();
            inValue.Body.sessionId = sessionId;
            // type, objectId, batchId and projectId are sent as plain ints, with no mapping or
            // defaults applied here.
            inValue.Body.type = type;
            inValue.Body.objectId = objectId;
            inValue.Body.batchId = batchId;
            inValue.Body.projectId = projectId;
            inValue.Body.fileName = fileName;
            return ((WelleLiaWebServiceSoap)(this)).BeginLoadAttachment(inValue, callback, asyncState);
        }
        
        /// <summary>
        /// Raw response for LoadAttachment; EndLoadAttachment below reads the File from its Body.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        LoadAttachmentResponse WelleLiaWebServiceSoap.EndLoadAttachment(System.IAsyncResult result)
        {
            return base.Channel.EndLoadAttachment(result);
        }
        
        /// <summary>
        /// Completes LoadAttachment and returns Body.@return, the attachment File, so the caller
        /// never sees the message wrapper.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private File EndLoadAttachment(System.IAsyncResult result)
        {
            LoadAttachmentResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndLoadAttachment(result);
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Begin step for LoadAttachmentAsync. Example: LoadAttachmentAsync(7, 2, 15, 40, 3,
        /// "a.pdf") gives sessionId 7, type 2, objectId 15, batchId 40, projectId 3, and fileName
        /// "a.pdf" at index 5.
        /// </summary>
        private System.IAsyncResult OnBeginLoadAttachment(object[] inValues, System.AsyncCallback callback, object asyncState)
        {
            int sessionId = ((int)(inValues[0]));
            int type = ((int)(inValues[1]));
            int objectId = ((int)(inValues[2]));
            int batchId = ((int)(inValues[3]));
            int projectId = ((int)(inValues[4]));
            // Index 5 is the only reference cast; indices 0 to 4 are unboxed ints and fail on any
            // other boxed type.
            string fileName = ((string)(inValues[5]));
            return this.BeginLoadAttachment(sessionId, type, objectId, batchId, projectId, fileName, callback, asyncState);
        }
        
        /// <summary>
        /// Wraps the loaded File as Results[0] for LoadAttachmentCompletedEventArgs.
        /// </summary>
        private object[] OnEndLoadAttachment(System.IAsyncResult result)
        {
            File retVal = this.EndLoadAttachment(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises LoadAttachmentCompleted with the results array, error, cancellation flag and user
        /// state taken from InvokeAsync's args.
        /// </summary>
        private void OnLoadAttachmentCompleted(object state)
        {
            if ((this.LoadAttachmentCompleted != null))
            {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.LoadAttachmentCompleted(this, new LoadAttachmentCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Overload with a null userState.
        /// </summary>
        public void LoadAttachmentAsync(int sessionId, int type, int objectId, int batchId, int projectId, string fileName)
        {
            this.LoadAttachmentAsync(sessionId, type, objectId, batchId, projectId, fileName, null);
        }
        
        /// <summary>
        /// Starts loading an attachment without blocking. The File arrives only through
        /// LoadAttachmentCompleted.
        /// </summary>
        public void LoadAttachmentAsync(int sessionId, int type, int objectId, int batchId, int projectId, string fileName, object userState)
        {
            if ((this.onBeginLoadAttachmentDelegate == null))
            {
                this.onBeginLoadAttachmentDelegate = new BeginOperationDelegate(this.OnBeginLoadAttachment);
            }
            if ((this.onEndLoadAttachmentDelegate == null))
            {
                this.onEndLoadAttachmentDelegate = new EndOperationDelegate(this.OnEndLoadAttachment);
            }
            if ((this.onLoadAttachmentCompletedDelegate == null))
            {
                this.onLoadAttachmentCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnLoadAttachmentCompleted);
            }
            // This order, sessionId, type, objectId, batchId, projectId, fileName, is the one
            // OnBeginLoadAttachment reads by index 0 to 5.
            base.InvokeAsync(this.onBeginLoadAttachmentDelegate, new object[] {
                        sessionId,
                        type,
                        objectId,
                        batchId,
                        projectId,
                        fileName}, this.onEndLoadAttachmentDelegate, this.onLoadAttachmentCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Explicit interface member forwarding the attachment save request to the channel.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginSaveAttachment(SaveAttachmentRequest request, System.AsyncCallback callback, object asyncState)
        {
            return base.Channel.BeginSaveAttachment(request, callback, asyncState);
        }
        
        /// <summary>
        /// Same five ids as LoadAttachment, but the sixth value is the File to store rather than a
        /// file name.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginSaveAttachment(int sessionId, int type, int objectId, int batchId, int projectId, File file, System.AsyncCallback callback, object asyncState)
        {
            SaveAttachmentRequest inValue = new SaveAttachmentRequest();
            inValue.Body = new SaveAttachmentRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.type = type;
            inValue.Body.objectId = objectId;
            inValue.Body.batchId = batchId;
            inValue.Body.projectId = projectId;
            // The File reference is placed in the body as given, with no copy or check made here.
            inValue.Body.file = file;
            return ((WelleLiaWebServiceSoap)(this)).BeginSaveAttachment(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        SaveAttachmentResponse WelleLiaWebServiceSoap.EndSaveAttachment(System.IAsyncResult result)
        {
            return base.Channel.EndSaveAttachment(result);
        }
        
        /// <summary>
        /// Completes SaveAttachment and discards the response message, because the operation
        /// returns nothing.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private void EndSaveAttachment(System.IAsyncResult result)
        {
            ((WelleLiaWebServiceSoap)(this)).EndSaveAttachment(result);
        }
        
        /// <summary>
        /// Begin step for SaveAttachmentAsync. Indices 0 to 4 are unboxed ints, and index 5 is cast
        /// to File, in the order SaveAttachmentAsync packs them.
        /// </summary>
        private System.IAsyncResult OnBeginSaveAttachment(object[] inValues, System.AsyncCallback callback, object asyncState)
        {
            int sessionId = ((int)(inValues[0]));
            int type = ((int)(inValues[1]));
            int objectId = ((int)(inValues[2]));
            int batchId = ((int)(inValues[3]));
            int projectId = ((int)(inValues[4]));
            File file = ((File)(inValues[5]));
            return this.BeginSaveAttachment(sessionId, type, objectId, batchId, projectId, file, callback, asyncState);
        }
        
        /// <summary>
        /// No results for this void operation; completion args carry only error, cancellation and
        /// user state.
        /// </summary>
        private object[] OnEndSaveAttachment(System.IAsyncResult result)
        {
            this.EndSaveAttachment(result);
            return null;
        }
        
        /// <summary>
        /// Raises SaveAttachmentCompleted. With no subscriber, the outcome of the save, including
        /// any error, goes unobserved.
        /// </summary>
        private void OnSaveAttachmentCompleted(object state)
        {
            if ((this.SaveAttachmentCompleted != null))
            {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.SaveAttachmentCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Overload with a null userState.
        /// </summary>
        public void SaveAttachmentAsync(int sessionId, int type, int objectId, int batchId, int projectId, File file)
        {
            this.SaveAttachmentAsync(sessionId, type, objectId, batchId, projectId, file, null);
        }
        
        /// <summary>
        /// Starts saving an attachment asynchronously. Success or failure is reported only through
        /// SaveAttachmentCompleted.
        /// </summary>
        public void SaveAttachmentAsync(int sessionId, int type, int objectId, int batchId, int projectId, File file, object userState)
        {
            if ((this.onBeginSaveAttachmentDelegate == null))
            {
                this.onBeginSaveAttachmentDelegate = new BeginOperationDelegate(this.OnBeginSaveAttachment);
            }
            if ((this.onEndSaveAttachmentDelegate == null))
            {
                this.onEndSaveAttachmentDelegate = new EndOperationDelegate(this.OnEndSaveAttachment);
            }
            if ((this.onSaveAttachmentCompletedDelegate == null))
            {
                this.onSaveAttachmentCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnSaveAttachmentCompleted);
            }
            // The File must stay at index 5 and the five ints before it, or
            // OnBeginSaveAttachment's casts fail.
            base.InvokeAsync(this.onBeginSaveAttachmentDelegate, new object[] {
                        sessionId,
                        type,
                        objectId,
                        batchId,
                        projectId,
                        file}, this.onEndSaveAttachmentDelegate, this.onSaveAttachmentCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Explicit interface member forwarding the attachment removal request to the channel.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginRemoveAttachment(RemoveAttachmentRequest request, System.AsyncCallback callback, object asyncState)
        {
            return base.Channel.BeginRemoveAttachment(request, callback, asyncState);
        }
        
        /// <summary>
        /// Builds RemoveAttachmentRequest with the same six fields and order as LoadAttachment, so
        /// the same ids and file name identify the attachment in both.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginRemoveAttachment(int sessionId, int type, int objectId, int batchId, int projectId, string fileName, System.AsyncCallback callback, object asyncState)
        {
            RemoveAttachmentRequest inValue = new RemoveAttachmentRequest();
            inValue.Body = new RemoveAttachmentRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.type = type;
            inValue.Body.objectId = objectId;
            inValue.Body.batchId = batchId;
            inValue.Body.projectId = projectId;
            inValue.Body.fileName = fileName;
            return ((WelleLiaWebServiceSoap)(this)).BeginRemoveAttachment(inValue, callback, asyncState);
        }
        
        /// <summary>
        /// Raw response for RemoveAttachment; the private EndRemoveAttachment discards it.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        RemoveAttachmentResponse WelleLiaWebServiceSoap.EndRemoveAttachment(System.IAsyncResult result)
        {
            return base.Channel.EndRemoveAttachment(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private void EndRemoveAttachment(System.IAsyncResult result)
        {
            ((WelleLiaWebServiceSoap)(this)).EndRemoveAttachment(result);
        }
        
        /// <summary>
        /// Begin step for RemoveAttachmentAsync, reading the six packed values by index 0 to 5;
        /// fileName at index 5 may be null.
        /// </summary>
        private System.IAsyncResult OnBeginRemoveAttachment(object[] inValues, System.AsyncCallback callback, object asyncState)
        {
            int sessionId = ((int)(inValues[0]));
            int type = ((int)(inValues[1]));
            int objectId = ((int)(inValues[2]));
            int batchId = ((int)(inValues[3]));
            int projectId = ((int)(inValues[4]));
            string fileName = ((string)(inValues[5]));
            return this.BeginRemoveAttachment(sessionId, type, objectId, batchId, projectId, fileName, callback, asyncState);
        }
        
        /// <summary>
        /// Finishes the removal so faults surface to InvokeAsync, and returns no results.
        /// </summary>
        private object[] OnEndRemoveAttachment(System.IAsyncResult result)
        {
            this.EndRemoveAttachment(result);
            return null;
        }
        
        /// <summary>
        /// Raises RemoveAttachmentCompleted with only error, cancellation and user state.
        /// </summary>
        private void OnRemoveAttachmentCompleted(object state)
        {
            if ((this.RemoveAttachmentCompleted != null))
            {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.RemoveAttachmentCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Overload with a null userState.
        /// </summary>
        public void RemoveAttachmentAsync(int sessionId, int type, int objectId, int batchId, int projectId, string fileName)
        {
            this.RemoveAttachmentAsync(sessionId, type, objectId, batchId, projectId, fileName, null);
        }
        
        /// <summary>
        /// Starts removing an attachment. The result comes through RemoveAttachmentCompleted, and
        /// the delegates are created once per client instance.
        /// </summary>
        public void RemoveAttachmentAsync(int sessionId, int type, int objectId, int batchId, int projectId, string fileName, object userState)
        {
            if ((this.onBeginRemoveAttachmentDelegate == null))
            {
                this.onBeginRemoveAttachmentDelegate = new BeginOperationDelegate(this.OnBeginRemoveAttachment);
            }
            if ((this.onEndRemoveAttachmentDelegate == null))
            {
                this.onEndRemoveAttachmentDelegate = new EndOperationDelegate(this.OnEndRemoveAttachment);
            }
            if ((this.onRemoveAttachmentCompletedDelegate == null))
            {
                this.onRemoveAttachmentCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnRemoveAttachmentCompleted);
            }
            // Packed in the order OnBeginRemoveAttachment expects; reordering either side breaks
            // the index-based unpacking.
            base.InvokeAsync(this.onBeginRemoveAttachmentDelegate, new object[] {
                        sessionId,
                        type,
                        objectId,
                        batchId,
                        projectId,
                        fileName}, this.onEndRemoveAttachmentDelegate, this.onRemoveAttachmentCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Takes flat arguments with no request wrapper and no sessionId, and forwards them to the
        /// channel as they are.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetAttachmentNames(int type, int objectId, int batchId, int projectId, System.AsyncCallback callback, object asyncState)
        {
            return base.Channel.BeginGetAttachmentNames(type, objectId, batchId, projectId, callback, asyncState);
        }
        
        /// <summary>
        /// Returns the fileNames value directly from the channel with no Body to unwrap.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        fileNames WelleLiaWebServiceSoap.EndGetAttachmentNames(System.IAsyncResult result)
        {
            return base.Channel.EndGetAttachmentNames(result);
        }
        
        /// <summary>
        /// Begin step for GetAttachmentNamesAsync. It reads type, objectId, batchId and projectId
        /// from indices 0 to 3, one fewer than the attachment load, save and remove operations,
        /// since there is no session id.
        /// </summary>
        private System.IAsyncResult OnBeginGetAttachmentNames(object[] inValues, System.AsyncCallback callback, object asyncState)
        {
            int type = ((int)(inValues[0]));
            int objectId = ((int)(inValues[1]));
            int batchId = ((int)(inValues[2]));
            int projectId = ((int)(inValues[3]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetAttachmentNames(type, objectId, batchId, projectId, callback, asyncState);
        }
        
        /// <summary>
        /// Wraps the fileNames result for GetAttachmentNamesCompletedEventArgs through e.Results.
        /// </summary>
        private object[] OnEndGetAttachmentNames(System.IAsyncResult result)
        {
            fileNames retVal = ((WelleLiaWebServiceSoap)(this)).EndGetAttachmentNames(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises GetAttachmentNamesCompleted and passes the result array together with error,
        /// cancellation and user state.
        /// </summary>
        private void OnGetAttachmentNamesCompleted(object state)
        {
            if ((this.GetAttachmentNamesCompleted != null))
            {
                System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs e = ((System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.InvokeAsyncCompletedEventArgs)(state));
                this.GetAttachmentNamesCompleted(this, new GetAttachmentNamesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Convenience overload that asks for attachment names with a null userState.
        /// </summary>
        public void GetAttachmentNamesAsync(int type, int objectId, int batchId, int projectId)
        {
            // Forwards the four ids unchanged, in the same order, adding null as the user state.
            this.GetAttachmentNamesAsync(type, objectId, batchId, projectId, null);
        }
    }
}
