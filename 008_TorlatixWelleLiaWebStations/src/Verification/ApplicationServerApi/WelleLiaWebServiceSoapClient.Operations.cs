// Generated from the service contract (WelleLiaWebServiceSoap.cs) and the operation signatures of the application server.
namespace Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi {

    public partial class WelleLiaWebServiceSoapClient {

        /// <summary>
        /// Explicit interface member, so it can be called only through a WelleLiaWebServiceSoap
        /// reference; that is why the private helpers below cast this to the interface first. It
        /// forwards straight to the channel proxy exposed by ClientBase.Channel. The IAsyncResult
        /// it returns is the token that must be handed back to EndOpenSession on the same client to
        /// finish the exchange. EditorBrowsable Advanced hides the member from default IntelliSense
        /// lists and does not change runtime behavior.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginOpenSession(System.AsyncCallback callback, object asyncState) {
            // The callback and asyncState pass through untouched. The callback runs when the
            // channel finishes the exchange and can read asyncState from the IAsyncResult it is
            // given.
            return base.Channel.BeginOpenSession(callback, asyncState);
        }
        /// <summary>
        /// Completes the OpenSession exchange started above and yields the int the service sent
        /// back. The value is returned as is, with no check on its range or meaning at this level.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        int WelleLiaWebServiceSoap.EndOpenSession(System.IAsyncResult result) {
            // Failures of the call, such as a SOAP fault or a communication error, surface as
            // exceptions from this End call rather than from Begin. Code that uses the APM pair
            // directly has to wrap End in its error handling.
            return base.Channel.EndOpenSession(result);
        }

        /// <summary>
        /// Same pass-through shape as BeginOpenSession, but it carries roleType and stationType as
        /// two ints. They reach the channel in this order, and the compiler cannot catch a call
        /// site that swaps them, because both are plain int.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginOpenSessionEx(int roleType, int stationType, System.AsyncCallback callback, object asyncState) {
            // No validation of roleType or stationType happens on the client. Zero, negative or
            // out-of-range values are sent unchanged, and the service decides what they mean.
            return base.Channel.BeginOpenSessionEx(roleType, stationType, callback, asyncState);
        }
        /// <summary>
        /// Finishes an OpenSessionEx call. OnEndOpenSessionEx reaches this member through an
        /// interface cast when the event-based path completes.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        int WelleLiaWebServiceSoap.EndOpenSessionEx(System.IAsyncResult result) {
            // Blocks until the exchange is done if it has not finished yet, which is why the event
            // path calls it from the completion callback rather than right after Begin.
            return base.Channel.EndOpenSessionEx(result);
        }
        /// <summary>
        /// Begin delegate for the event-based OpenSessionExAsync path. ClientBase.InvokeAsync calls
        /// it with the object array built in OpenSessionExAsync, so the positions read here must
        /// mirror that array: index 0 is roleType and index 1 is stationType. For
        /// OpenSessionExAsync(3, 7) the array is {3, 7}, and this method reads roleType = 3 and
        /// stationType = 7.
        /// </summary>
        private System.IAsyncResult OnBeginOpenSessionEx(object[] inValues, System.AsyncCallback callback, object asyncState) {
            // The cast unboxes the element back to int. It succeeds only if the element was boxed
            // from an int, so putting a long or a short into the array would throw
            // InvalidCastException here at run time instead of failing at compile time.
            int roleType = ((int)(inValues[0]));
            // Reads the second slot. An array shorter than two elements would throw
            // IndexOutOfRangeException, so the array built in OpenSessionExAsync must keep both
            // entries.
            int stationType = ((int)(inValues[1]));
            // The interface cast is required because BeginOpenSessionEx is implemented explicitly
            // and cannot be called on this directly. The callback and asyncState are the ones
            // ClientBase supplied, which lets ClientBase resume its own completion logic when the
            // channel finishes.
            return ((WelleLiaWebServiceSoap)(this)).BeginOpenSessionEx(roleType, stationType, callback, asyncState);
        }
        /// <summary>
        /// End delegate for the event path. It finishes the call and packs the result into an
        /// object array, which ClientBase then stores in InvokeAsyncCompletedEventArgs.Results.
        /// </summary>
        private object[] OnEndOpenSessionEx(System.IAsyncResult result) {
            // If the server call failed, this End call throws. On the InvokeAsync path ClientBase
            // catches that exception and reports it as Error in the completion callback, instead
            // of letting it escape to the thread that runs the callback.
            int retVal = ((WelleLiaWebServiceSoap)(this)).EndOpenSessionEx(result);
            // A single-element array: the int result is boxed at index 0, and
            // OpenSessionExCompletedEventArgs receives this array unchanged as its results.
            return new object[] {
                    retVal};
        }
        /// <summary>
        /// Completion callback that ClientBase posts through the synchronization context captured
        /// when InvokeAsync started. In a UI application the handler therefore runs back on the
        /// thread that called OpenSessionExAsync. The state object is the
        /// InvokeAsyncCompletedEventArgs holding Results, Error, Cancelled and UserState.
        /// </summary>
        private void OnOpenSessionExCompleted(object state) {
            // With no subscribers the outcome, including any Error, is dropped without notice. A
            // caller that needs the result should attach to OpenSessionExCompleted before starting
            // the call, because completion can arrive at any time afterwards.
            if ((this.OpenSessionExCompleted != null)) {
                // The cast holds because ClientBase passes exactly this type as the state of the
                // SendOrPostCallback it was given.
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                // Results, Error, Cancelled and UserState are copied into the typed args, so
                // subscribers read the session result through that class instead of indexing the
                // raw object array. The sender is this client, which lets one handler serve
                // several client instances and tell them apart.
                this.OpenSessionExCompleted(this, new OpenSessionExCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload that passes null as userState. Overlapping calls started this way cannot be
        /// told apart by e.UserState in the completed handler.
        /// </summary>
        public void OpenSessionExAsync(int roleType, int stationType) {
            this.OpenSessionExAsync(roleType, stationType, null);
        }

        /// <summary>
        /// Event-based entry point. It returns at once, starts the request through
        /// ClientBase.InvokeAsync, and raises OpenSessionExCompleted later with the outcome.
        /// userState travels unchanged to e.UserState, which lets a handler match overlapping calls
        /// to their results.
        /// </summary>
        public void OpenSessionExAsync(int roleType, int stationType, object userState) {
            // The three delegates are created lazily on the first call and kept in fields, so
            // later calls on the same client reuse them instead of allocating new delegate objects
            // each time.
            if ((this.onBeginOpenSessionExDelegate == null)) {
                this.onBeginOpenSessionExDelegate = new BeginOperationDelegate(this.OnBeginOpenSessionEx);
            }
            // The end delegate wraps OnEndOpenSessionEx, which ClientBase invokes once the channel
            // signals completion.
            if ((this.onEndOpenSessionExDelegate == null)) {
                this.onEndOpenSessionExDelegate = new EndOperationDelegate(this.OnEndOpenSessionEx);
            }
            // The completion delegate is a SendOrPostCallback because ClientBase hands it to the
            // captured synchronization context to post, not to call directly.
            if ((this.onOpenSessionExCompletedDelegate == null)) {
                this.onOpenSessionExCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnOpenSessionExCompleted);
            }
            // The arguments are boxed into an object array in declared order, and
            // OnBeginOpenSessionEx reads them back by the same indices. Adding or reordering a
            // parameter means changing both places together.
            base.InvokeAsync(this.onBeginOpenSessionExDelegate, new object[] {
                        roleType,
                        stationType}, this.onEndOpenSessionExDelegate, this.onOpenSessionExCompletedDelegate, userState);
        }
        /// <summary>
        /// Cached begin delegate for OpenSessionExAsync. It stays null until the first call and is
        /// reused afterwards.
        /// </summary>
        private BeginOperationDelegate onBeginOpenSessionExDelegate;

        /// <summary>
        /// Cached end delegate pointing at OnEndOpenSessionEx. It is created on the first
        /// OpenSessionExAsync call.
        /// </summary>
        private EndOperationDelegate onEndOpenSessionExDelegate;

        /// <summary>
        /// Cached completion delegate wrapping OnOpenSessionExCompleted. The SendOrPostCallback
        /// type is what lets ClientBase raise the event on the caller's synchronization context.
        /// </summary>
        private System.Threading.SendOrPostCallback onOpenSessionExCompletedDelegate;
        /// <summary>
        /// Raised when an OpenSessionExAsync call completes, with the client as sender. Handlers
        /// should check e.Error and e.Cancelled before using the result.
        /// </summary>
        public event System.EventHandler<OpenSessionExCompletedEventArgs> OpenSessionExCompleted;

        /// <summary>
        /// Starts GetProjects, which takes no operation arguments. The projects object comes back
        /// through EndGetProjects. There is no event-based wrapper for this operation in this
        /// class, so the APM pair is the route to call it here.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetProjects(System.AsyncCallback callback, object asyncState) {
            // The callback and asyncState pass straight to the channel proxy, which sends the
            // request and invokes the callback when the reply or a failure arrives.
            return base.Channel.BeginGetProjects(callback, asyncState);
        }
        /// <summary>
        /// Returns the projects object from the reply exactly as the channel produced it. A fault
        /// from the service is thrown here.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        projects WelleLiaWebServiceSoap.EndGetProjects(System.IAsyncResult result) {
            return base.Channel.EndGetProjects(result);
        }

        /// <summary>
        /// Starts GetProjectsForUser with userId first and roleType second. Both are int, so the
        /// order shown here is the only guard against a swapped pair.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetProjectsForUser(int userId, int roleType, System.AsyncCallback callback, object asyncState) {
            // Forwarded unchanged; the channel serializes the two ints into the request.
            return base.Channel.BeginGetProjectsForUser(userId, roleType, callback, asyncState);
        }
        /// <summary>
        /// Completes GetProjectsForUser and returns a projects object, the same result type
        /// GetProjects uses.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        projects WelleLiaWebServiceSoap.EndGetProjectsForUser(System.IAsyncResult result) {
            return base.Channel.EndGetProjectsForUser(result);
        }

        /// <summary>
        /// Takes a GetProcessingStagesRequest wrapper rather than plain values. The request object
        /// is passed to the channel as is, so the caller is responsible for filling its Body;
        /// nothing here builds or checks it.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetProcessingStages(GetProcessingStagesRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetProcessingStages(request, callback, asyncState);
        }
        /// <summary>
        /// Returns the whole GetProcessingStagesResponse wrapper. Callers dig the payload out of
        /// its Body themselves, unlike the Ext variant below, where a private overload unwraps it.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetProcessingStagesResponse WelleLiaWebServiceSoap.EndGetProcessingStages(System.IAsyncResult result) {
            return base.Channel.EndGetProcessingStages(result);
        }

        /// <summary>
        /// Wrapper-based Begin for GetProcessingStagesExt. The private overload further down is the
        /// usual way in: it builds this request from plain values and then calls here through the
        /// interface.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetProcessingStagesExt(GetProcessingStagesExtRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetProcessingStagesExt(request, callback, asyncState);
        }
        /// <summary>
        /// Returns the response wrapper. EndGetProcessingStagesExt(IAsyncResult) below calls this
        /// member and extracts Body.stagesExt.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetProcessingStagesExtResponse WelleLiaWebServiceSoap.EndGetProcessingStagesExt(System.IAsyncResult result) {
            return base.Channel.EndGetProcessingStagesExt(result);
        }
        /// <summary>
        /// Private overload that takes the four plain values and builds the wrapper message. It
        /// shares its name with the explicit interface member but differs by signature. The call at
        /// the end needs the interface cast, because the only BeginGetProcessingStagesExt visible
        /// on this directly is this four-value overload, which a request object does not match.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetProcessingStagesExt(int projectId, int batchTypeId, int stageType, string stageName, System.AsyncCallback callback, object asyncState) {
            // A fresh request per call, so concurrent calls do not share message objects.
            GetProcessingStagesExtRequest inValue = new GetProcessingStagesExtRequest();
            // Body must exist before the field assignments below; setting inValue.Body.projectId
            // on a null Body would throw NullReferenceException.
            inValue.Body = new GetProcessingStagesExtRequestBody();
            // The three ints are copied into the body in the same roles as the parameters. Their
            // positions in the serialized message come from the body type, not from the order of
            // these assignments.
            inValue.Body.projectId = projectId;
            inValue.Body.batchTypeId = batchTypeId;
            inValue.Body.stageType = stageType;
            // The string reference is stored as given; a null stageName is sent as null, with no
            // substitution here.
            inValue.Body.stageName = stageName;
            // Hands the built request to the explicit interface member, which forwards it to the
            // channel with the caller's callback and state.
            return ((WelleLiaWebServiceSoap)(this)).BeginGetProcessingStagesExt(inValue, callback, asyncState);
        }
        /// <summary>
        /// Private End counterpart that opens the response wrapper, so the event path and any
        /// caller of this overload see the stagesExt payload rather than the whole message.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private stagesExt EndGetProcessingStagesExt(System.IAsyncResult result) {
            // Completes the exchange through the interface member. A fault from the service is
            // thrown here, before the body is read.
            GetProcessingStagesExtResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetProcessingStagesExt(result);
            // Only the stagesExt field of the body is passed on; any other content of the response
            // wrapper stays behind.
            return retVal.Body.stagesExt;
        }
        /// <summary>
        /// Begin delegate for GetProcessingStagesExtAsync. It reads index 0 as projectId, 1 as
        /// batchTypeId, 2 as stageType and 3 as stageName, matching the array built in the Async
        /// method. For GetProcessingStagesExtAsync(10, 4, 2, "A") it calls the four-value overload
        /// with exactly those values.
        /// </summary>
        private System.IAsyncResult OnBeginGetProcessingStagesExt(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int projectId = ((int)(inValues[0]));
            int batchTypeId = ((int)(inValues[1]));
            int stageType = ((int)(inValues[2]));
            // Casting a null element to string yields null without error, unlike the int casts
            // above, which would throw on null.
            string stageName = ((string)(inValues[3]));
            // No interface cast here: the call resolves to the private four-value overload, which
            // builds the request and then makes the cast itself.
            return this.BeginGetProcessingStagesExt(projectId, batchTypeId, stageType, stageName, callback, asyncState);
        }
        /// <summary>
        /// End delegate that calls the unwrapping overload, so Results[0] holds a stagesExt value
        /// rather than the response wrapper.
        /// </summary>
        private object[] OnEndGetProcessingStagesExt(System.IAsyncResult result) {
            stagesExt retVal = this.EndGetProcessingStagesExt(result);
            // The payload is boxed into a one-element array that
            // GetProcessingStagesExtCompletedEventArgs receives unchanged.
            return new object[] {
                    retVal};
        }
        /// <summary>
        /// Runs on the synchronization context captured by InvokeAsync and converts ClientBase's
        /// generic completion args into the typed event args for this operation.
        /// </summary>
        private void OnGetProcessingStagesExtCompleted(object state) {
            // No subscribers means the result and any error are discarded silently.
            if ((this.GetProcessingStagesExtCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                // The sender is this client; the typed args carry the stagesExt result in their
                // Results array along with Error, Cancelled and UserState.
                this.GetProcessingStagesExtCompleted(this, new GetProcessingStagesExtCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with a null userState; handlers cannot use UserState to tell overlapping calls
        /// apart.
        /// </summary>
        public void GetProcessingStagesExtAsync(int projectId, int batchTypeId, int stageType, string stageName) {
            this.GetProcessingStagesExtAsync(projectId, batchTypeId, stageType, stageName, null);
        }

        /// <summary>
        /// Event-based entry for GetProcessingStagesExt. It returns immediately; the outcome
        /// arrives through GetProcessingStagesExtCompleted on the caller's synchronization context,
        /// with userState echoed back as e.UserState.
        /// </summary>
        public void GetProcessingStagesExtAsync(int projectId, int batchTypeId, int stageType, string stageName, object userState) {
            // The delegates are built once per client instance and reused by later calls.
            if ((this.onBeginGetProcessingStagesExtDelegate == null)) {
                this.onBeginGetProcessingStagesExtDelegate = new BeginOperationDelegate(this.OnBeginGetProcessingStagesExt);
            }
            if ((this.onEndGetProcessingStagesExtDelegate == null)) {
                this.onEndGetProcessingStagesExtDelegate = new EndOperationDelegate(this.OnEndGetProcessingStagesExt);
            }
            if ((this.onGetProcessingStagesExtCompletedDelegate == null)) {
                this.onGetProcessingStagesExtCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetProcessingStagesExtCompleted);
            }
            // Four values boxed in parameter order; OnBeginGetProcessingStagesExt reads them back
            // by the same four indices, so both sides must change together.
            base.InvokeAsync(this.onBeginGetProcessingStagesExtDelegate, new object[] {
                        projectId,
                        batchTypeId,
                        stageType,
                        stageName}, this.onEndGetProcessingStagesExtDelegate, this.onGetProcessingStagesExtCompletedDelegate, userState);
        }
        /// <summary>
        /// Cached begin delegate for GetProcessingStagesExtAsync; null until the first call.
        /// </summary>
        private BeginOperationDelegate onBeginGetProcessingStagesExtDelegate;

        private EndOperationDelegate onEndGetProcessingStagesExtDelegate;

        /// <summary>
        /// Cached completion delegate that ClientBase posts to the captured synchronization
        /// context.
        /// </summary>
        private System.Threading.SendOrPostCallback onGetProcessingStagesExtCompletedDelegate;
        /// <summary>
        /// Raised when a GetProcessingStagesExtAsync call finishes; check e.Error before reading
        /// the stagesExt result.
        /// </summary>
        public event System.EventHandler<GetProcessingStagesExtCompletedEventArgs> GetProcessingStagesExtCompleted;

        /// <summary>
        /// Starts GetTemplates for a single projectId. The int goes to the channel unchanged, and
        /// the service interprets it.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetTemplates(int projectId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetTemplates(projectId, callback, asyncState);
        }
        /// <summary>
        /// Completes GetTemplates and returns the templates object from the reply; faults surface
        /// here as exceptions.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        templates WelleLiaWebServiceSoap.EndGetTemplates(System.IAsyncResult result) {
            return base.Channel.EndGetTemplates(result);
        }
        /// <summary>
        /// Begin delegate for GetTemplatesAsync: the array holds a single element, the boxed
        /// projectId, at index 0.
        /// </summary>
        private System.IAsyncResult OnBeginGetTemplates(object[] inValues, System.AsyncCallback callback, object asyncState) {
            // The unboxing cast requires that element to be an int. GetTemplatesAsync boxes its
            // int parameter, so it is.
            int projectId = ((int)(inValues[0]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetTemplates(projectId, callback, asyncState);
        }
        /// <summary>
        /// Calls the explicit End through the interface and wraps the templates result at index 0
        /// for the completed event.
        /// </summary>
        private object[] OnEndGetTemplates(System.IAsyncResult result) {
            templates retVal = ((WelleLiaWebServiceSoap)(this)).EndGetTemplates(result);
            return new object[] {
                    retVal};
        }
        /// <summary>
        /// Completion callback for GetTemplatesAsync, run on the context captured at the start.
        /// Without subscribers nothing is reported.
        /// </summary>
        private void OnGetTemplatesCompleted(object state) {
            if ((this.GetTemplatesCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                // Builds GetTemplatesCompletedEventArgs from the raw results, so handlers read the
                // templates value through the typed class.
                this.GetTemplatesCompleted(this, new GetTemplatesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void GetTemplatesAsync(int projectId) {
            this.GetTemplatesAsync(projectId, null);
        }

        /// <summary>
        /// Event-based GetTemplates: the call is started and this method returns;
        /// GetTemplatesCompleted carries the templates result or the error later.
        /// </summary>
        public void GetTemplatesAsync(int projectId, object userState) {
            if ((this.onBeginGetTemplatesDelegate == null)) {
                this.onBeginGetTemplatesDelegate = new BeginOperationDelegate(this.OnBeginGetTemplates);
            }
            if ((this.onEndGetTemplatesDelegate == null)) {
                this.onEndGetTemplatesDelegate = new EndOperationDelegate(this.OnEndGetTemplates);
            }
            if ((this.onGetTemplatesCompletedDelegate == null)) {
                this.onGetTemplatesCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetTemplatesCompleted);
            }
            // A one-element argument array; OnBeginGetTemplates reads index 0.
            base.InvokeAsync(this.onBeginGetTemplatesDelegate, new object[] {
                        projectId}, this.onEndGetTemplatesDelegate, this.onGetTemplatesCompletedDelegate, userState);
        }
        /// <summary>
        /// Cached begin delegate for GetTemplatesAsync, created lazily.
        /// </summary>
        private BeginOperationDelegate onBeginGetTemplatesDelegate;

        private EndOperationDelegate onEndGetTemplatesDelegate;

        private System.Threading.SendOrPostCallback onGetTemplatesCompletedDelegate;
        /// <summary>
        /// Raised on completion of GetTemplatesAsync, with the client as sender.
        /// </summary>
        public event System.EventHandler<GetTemplatesCompletedEventArgs> GetTemplatesCompleted;

        /// <summary>
        /// Starts GetBatchTypeTemplates with projectId then batchTypeId. Both are int, so argument
        /// order is not checked by the compiler.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetBatchTypeTemplates(int projectId, int batchTypeId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetBatchTypeTemplates(projectId, batchTypeId, callback, asyncState);
        }
        /// <summary>
        /// Returns a templateIds object, not a templates object; this operation yields identifiers,
        /// unlike GetTemplates above.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        templateIds WelleLiaWebServiceSoap.EndGetBatchTypeTemplates(System.IAsyncResult result) {
            return base.Channel.EndGetBatchTypeTemplates(result);
        }
        /// <summary>
        /// Begin delegate for GetBatchTypeTemplatesAsync. Index 0 is projectId and index 1 is
        /// batchTypeId: GetBatchTypeTemplatesAsync(5, 2) yields projectId = 5 and batchTypeId = 2.
        /// </summary>
        private System.IAsyncResult OnBeginGetBatchTypeTemplates(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int projectId = ((int)(inValues[0]));
            int batchTypeId = ((int)(inValues[1]));
            // The interface cast is needed to reach the explicit Begin member; the ClientBase
            // callback and state ride along.
            return ((WelleLiaWebServiceSoap)(this)).BeginGetBatchTypeTemplates(projectId, batchTypeId, callback, asyncState);
        }
        /// <summary>
        /// Wraps the templateIds result at index 0 for the typed completed args.
        /// </summary>
        private object[] OnEndGetBatchTypeTemplates(System.IAsyncResult result) {
            templateIds retVal = ((WelleLiaWebServiceSoap)(this)).EndGetBatchTypeTemplates(result);
            return new object[] {
                    retVal};
        }
        /// <summary>
        /// Completion callback for GetBatchTypeTemplatesAsync; it raises the event only when
        /// handlers are attached.
        /// </summary>
        private void OnGetBatchTypeTemplatesCompleted(object state) {
            if ((this.GetBatchTypeTemplatesCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetBatchTypeTemplatesCompleted(this, new GetBatchTypeTemplatesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void GetBatchTypeTemplatesAsync(int projectId, int batchTypeId) {
            this.GetBatchTypeTemplatesAsync(projectId, batchTypeId, null);
        }

        /// <summary>
        /// Event-based GetBatchTypeTemplates. It returns immediately, and
        /// GetBatchTypeTemplatesCompleted reports the templateIds result or the error.
        /// </summary>
        public void GetBatchTypeTemplatesAsync(int projectId, int batchTypeId, object userState) {
            if ((this.onBeginGetBatchTypeTemplatesDelegate == null)) {
                this.onBeginGetBatchTypeTemplatesDelegate = new BeginOperationDelegate(this.OnBeginGetBatchTypeTemplates);
            }
            if ((this.onEndGetBatchTypeTemplatesDelegate == null)) {
                this.onEndGetBatchTypeTemplatesDelegate = new EndOperationDelegate(this.OnEndGetBatchTypeTemplates);
            }
            if ((this.onGetBatchTypeTemplatesCompletedDelegate == null)) {
                this.onGetBatchTypeTemplatesCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetBatchTypeTemplatesCompleted);
            }
            // projectId and batchTypeId are boxed in that order, matching the indices
            // OnBeginGetBatchTypeTemplates reads.
            base.InvokeAsync(this.onBeginGetBatchTypeTemplatesDelegate, new object[] {
                        projectId,
                        batchTypeId}, this.onEndGetBatchTypeTemplatesDelegate, this.onGetBatchTypeTemplatesCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginGetBatchTypeTemplatesDelegate;

        private EndOperationDelegate onEndGetBatchTypeTemplatesDelegate;

        private System.Threading.SendOrPostCallback onGetBatchTypeTemplatesCompletedDelegate;
        /// <summary>
        /// Raised when a GetBatchTypeTemplatesAsync call completes.
        /// </summary>
        public event System.EventHandler<GetBatchTypeTemplatesCompletedEventArgs> GetBatchTypeTemplatesCompleted;

        /// <summary>
        /// Starts CloseSession for the given sessionId. The operation returns nothing, so the End
        /// call exists only to finish the exchange and surface errors.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginCloseSession(int sessionId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginCloseSession(sessionId, callback, asyncState);
        }
        /// <summary>
        /// A void End: it returns no value, but it still has to be called to observe a fault from
        /// the service.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void WelleLiaWebServiceSoap.EndCloseSession(System.IAsyncResult result) {
            base.Channel.EndCloseSession(result);
        }
        /// <summary>
        /// Begin delegate for CloseSessionAsync: index 0 of the array is the sessionId.
        /// </summary>
        private System.IAsyncResult OnBeginCloseSession(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            return ((WelleLiaWebServiceSoap)(this)).BeginCloseSession(sessionId, callback, asyncState);
        }
        /// <summary>
        /// End delegate for a void operation. It completes the call and then has no result to pack.
        /// </summary>
        private object[] OnEndCloseSession(System.IAsyncResult result) {
            ((WelleLiaWebServiceSoap)(this)).EndCloseSession(result);
            // Returning null is the convention for operations without results;
            // OnCloseSessionCompleted correspondingly uses plain AsyncCompletedEventArgs and never
            // reads Results.
            return null;
        }
        /// <summary>
        /// Completion callback for CloseSessionAsync, posted to the caller's synchronization
        /// context.
        /// </summary>
        private void OnCloseSessionCompleted(object state) {
            if ((this.CloseSessionCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                // Plain AsyncCompletedEventArgs carries only Error, Cancelled and UserState, which
                // matches a void operation with nothing to return.
                this.CloseSessionCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void CloseSessionAsync(int sessionId) {
            this.CloseSessionAsync(sessionId, null);
        }

        /// <summary>
        /// Event-based CloseSession. It returns before the session is closed on the server, and
        /// CloseSessionCompleted signals the outcome, with e.Error set if the call failed.
        /// </summary>
        public void CloseSessionAsync(int sessionId, object userState) {
            if ((this.onBeginCloseSessionDelegate == null)) {
                this.onBeginCloseSessionDelegate = new BeginOperationDelegate(this.OnBeginCloseSession);
            }
            if ((this.onEndCloseSessionDelegate == null)) {
                this.onEndCloseSessionDelegate = new EndOperationDelegate(this.OnEndCloseSession);
            }
            if ((this.onCloseSessionCompletedDelegate == null)) {
                this.onCloseSessionCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnCloseSessionCompleted);
            }
            // A one-element argument array holding the boxed sessionId.
            base.InvokeAsync(this.onBeginCloseSessionDelegate, new object[] {
                        sessionId}, this.onEndCloseSessionDelegate, this.onCloseSessionCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginCloseSessionDelegate;

        private EndOperationDelegate onEndCloseSessionDelegate;

        private System.Threading.SendOrPostCallback onCloseSessionCompletedDelegate;
        /// <summary>
        /// Uses the base AsyncCompletedEventArgs type because CloseSession yields no result.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CloseSessionCompleted;

        /// <summary>
        /// OpenProject takes a request wrapper. The caller builds OpenProjectRequest and its Body;
        /// this member just forwards it.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginOpenProject(OpenProjectRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginOpenProject(request, callback, asyncState);
        }
        /// <summary>
        /// Returns the OpenProjectResponse wrapper as received; the payload sits in its Body.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        OpenProjectResponse WelleLiaWebServiceSoap.EndOpenProject(System.IAsyncResult result) {
            return base.Channel.EndOpenProject(result);
        }

        /// <summary>
        /// CloseProject takes sessionId then projectId as plain ints.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginCloseProject(int sessionId, int projectId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginCloseProject(sessionId, projectId, callback, asyncState);
        }
        /// <summary>
        /// A void End that completes CloseProject and rethrows any fault from the call.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void WelleLiaWebServiceSoap.EndCloseProject(System.IAsyncResult result) {
            base.Channel.EndCloseProject(result);
        }

        /// <summary>
        /// Starts GetBatchTypes for one projectId.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetBatchTypes(int projectId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetBatchTypes(projectId, callback, asyncState);
        }
        /// <summary>
        /// Returns the batchTypes object from the reply.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        batchTypes WelleLiaWebServiceSoap.EndGetBatchTypes(System.IAsyncResult result) {
            return base.Channel.EndGetBatchTypes(result);
        }
        /// <summary>
        /// Begin delegate for GetBatchTypesAsync, reading projectId from index 0.
        /// </summary>
        private System.IAsyncResult OnBeginGetBatchTypes(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int projectId = ((int)(inValues[0]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetBatchTypes(projectId, callback, asyncState);
        }
        /// <summary>
        /// Finishes the call through the interface and boxes the batchTypes result at index 0.
        /// </summary>
        private object[] OnEndGetBatchTypes(System.IAsyncResult result) {
            batchTypes retVal = ((WelleLiaWebServiceSoap)(this)).EndGetBatchTypes(result);
            return new object[] {
                    retVal};
        }
        /// <summary>
        /// Completion callback for GetBatchTypesAsync, raised on the captured context when handlers
        /// exist.
        /// </summary>
        private void OnGetBatchTypesCompleted(object state) {
            if ((this.GetBatchTypesCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetBatchTypesCompleted(this, new GetBatchTypesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void GetBatchTypesAsync(int projectId) {
            this.GetBatchTypesAsync(projectId, null);
        }

        /// <summary>
        /// Event-based GetBatchTypes; GetBatchTypesCompleted delivers the batchTypes result or the
        /// error.
        /// </summary>
        public void GetBatchTypesAsync(int projectId, object userState) {
            if ((this.onBeginGetBatchTypesDelegate == null)) {
                this.onBeginGetBatchTypesDelegate = new BeginOperationDelegate(this.OnBeginGetBatchTypes);
            }
            if ((this.onEndGetBatchTypesDelegate == null)) {
                this.onEndGetBatchTypesDelegate = new EndOperationDelegate(this.OnEndGetBatchTypes);
            }
            if ((this.onGetBatchTypesCompletedDelegate == null)) {
                this.onGetBatchTypesCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetBatchTypesCompleted);
            }
            // A single boxed projectId, read back by OnBeginGetBatchTypes at index 0.
            base.InvokeAsync(this.onBeginGetBatchTypesDelegate, new object[] {
                        projectId}, this.onEndGetBatchTypesDelegate, this.onGetBatchTypesCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginGetBatchTypesDelegate;

        private EndOperationDelegate onEndGetBatchTypesDelegate;

        private System.Threading.SendOrPostCallback onGetBatchTypesCompletedDelegate;
        /// <summary>
        /// Raised when GetBatchTypesAsync completes; the typed args expose the batchTypes result.
        /// </summary>
        public event System.EventHandler<GetBatchTypesCompletedEventArgs> GetBatchTypesCompleted;

        /// <summary>
        /// GetAllowedBatchTypes sends userId, roleType and projectId in that order, three ints the
        /// compiler cannot tell apart.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetAllowedBatchTypes(int userId, int roleType, int projectId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetAllowedBatchTypes(userId, roleType, projectId, callback, asyncState);
        }
        /// <summary>
        /// Returns batchTypeIds, a set of identifiers, rather than the full batchTypes objects that
        /// GetBatchTypes yields.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        batchTypeIds WelleLiaWebServiceSoap.EndGetAllowedBatchTypes(System.IAsyncResult result) {
            return base.Channel.EndGetAllowedBatchTypes(result);
        }

        /// <summary>
        /// AddNewBatch takes a prepared AddNewBatchRequest; filling the request's Body is up to the
        /// caller.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginAddNewBatch(AddNewBatchRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginAddNewBatch(request, callback, asyncState);
        }
        /// <summary>
        /// Returns the AddNewBatchResponse wrapper; the result of the operation is inside its Body.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        AddNewBatchResponse WelleLiaWebServiceSoap.EndAddNewBatch(System.IAsyncResult result) {
            return base.Channel.EndAddNewBatch(result);
        }

        /// <summary>
        /// DeleteBatch sends sessionId then batchId.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginDeleteBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginDeleteBatch(sessionId, batchId, callback, asyncState);
        }
        /// <summary>
        /// Returns the bool the service reports for the deletion, unchanged.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        bool WelleLiaWebServiceSoap.EndDeleteBatch(System.IAsyncResult result) {
            return base.Channel.EndDeleteBatch(result);
        }
        /// <summary>
        /// Begin delegate for DeleteBatchAsync. Index 0 is sessionId and index 1 is batchId:
        /// DeleteBatchAsync(12, 40) deletes with sessionId = 12 and batchId = 40.
        /// </summary>
        private System.IAsyncResult OnBeginDeleteBatch(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int batchId = ((int)(inValues[1]));
            return ((WelleLiaWebServiceSoap)(this)).BeginDeleteBatch(sessionId, batchId, callback, asyncState);
        }
        /// <summary>
        /// End delegate that boxes the bool result for DeleteBatchCompletedEventArgs.
        /// </summary>
        private object[] OnEndDeleteBatch(System.IAsyncResult result) {
            // A fault thrown here becomes e.Error in the completed event instead of a false
            // result, so handlers must tell a failed call apart from a false reply.
            bool retVal = ((WelleLiaWebServiceSoap)(this)).EndDeleteBatch(result);
            return new object[] {
                    retVal};
        }
        /// <summary>
        /// Completion callback for DeleteBatchAsync, raised on the captured synchronization
        /// context.
        /// </summary>
        private void OnDeleteBatchCompleted(object state) {
            if ((this.DeleteBatchCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.DeleteBatchCompleted(this, new DeleteBatchCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void DeleteBatchAsync(int sessionId, int batchId) {
            this.DeleteBatchAsync(sessionId, batchId, null);
        }

        /// <summary>
        /// Event-based DeleteBatch: it returns at once, and DeleteBatchCompleted later carries the
        /// bool result or the error.
        /// </summary>
        public void DeleteBatchAsync(int sessionId, int batchId, object userState) {
            if ((this.onBeginDeleteBatchDelegate == null)) {
                this.onBeginDeleteBatchDelegate = new BeginOperationDelegate(this.OnBeginDeleteBatch);
            }
            if ((this.onEndDeleteBatchDelegate == null)) {
                this.onEndDeleteBatchDelegate = new EndOperationDelegate(this.OnEndDeleteBatch);
            }
            if ((this.onDeleteBatchCompletedDelegate == null)) {
                this.onDeleteBatchCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnDeleteBatchCompleted);
            }
            // sessionId and batchId are boxed in this order; OnBeginDeleteBatch reads index 0 as
            // sessionId.
            base.InvokeAsync(this.onBeginDeleteBatchDelegate, new object[] {
                        sessionId,
                        batchId}, this.onEndDeleteBatchDelegate, this.onDeleteBatchCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginDeleteBatchDelegate;

        private EndOperationDelegate onEndDeleteBatchDelegate;

        private System.Threading.SendOrPostCallback onDeleteBatchCompletedDelegate;
        /// <summary>
        /// Raised when DeleteBatchAsync completes; the typed args carry the bool reply.
        /// </summary>
        public event System.EventHandler<DeleteBatchCompletedEventArgs> DeleteBatchCompleted;

        /// <summary>
        /// AddNewImage uses a request wrapper that the caller fills; it is forwarded untouched.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginAddNewImage(AddNewImageRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginAddNewImage(request, callback, asyncState);
        }
        /// <summary>
        /// Returns the AddNewImageResponse wrapper as received from the channel.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        AddNewImageResponse WelleLiaWebServiceSoap.EndAddNewImage(System.IAsyncResult result) {
            return base.Channel.EndAddNewImage(result);
        }

        /// <summary>
        /// AddNewDocument also uses a request wrapper; nothing is added or checked here.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginAddNewDocument(AddNewDocumentRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginAddNewDocument(request, callback, asyncState);
        }
        /// <summary>
        /// Completes AddNewDocument and returns its response wrapper.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        AddNewDocumentResponse WelleLiaWebServiceSoap.EndAddNewDocument(System.IAsyncResult result) {
            return base.Channel.EndAddNewDocument(result);
        }

        /// <summary>
        /// AddNewEmptyDocument sends sessionId and batchId as plain ints.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginAddNewEmptyDocument(int sessionId, int batchId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginAddNewEmptyDocument(sessionId, batchId, callback, asyncState);
        }
        /// <summary>
        /// Returns the int from the reply; this member gives it no meaning.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        int WelleLiaWebServiceSoap.EndAddNewEmptyDocument(System.IAsyncResult result) {
            return base.Channel.EndAddNewEmptyDocument(result);
        }

        /// <summary>
        /// AddNewPage forwards the caller's AddNewPageRequest.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginAddNewPage(AddNewPageRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginAddNewPage(request, callback, asyncState);
        }
        /// <summary>
        /// Returns the AddNewPageResponse wrapper.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        AddNewPageResponse WelleLiaWebServiceSoap.EndAddNewPage(System.IAsyncResult result) {
            return base.Channel.EndAddNewPage(result);
        }

        /// <summary>
        /// ProcessBatch sends sessionId then batchId and has no result.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginProcessBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginProcessBatch(sessionId, batchId, callback, asyncState);
        }
        /// <summary>
        /// A void End; calling it is how the caller learns whether ProcessBatch failed.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void WelleLiaWebServiceSoap.EndProcessBatch(System.IAsyncResult result) {
            base.Channel.EndProcessBatch(result);
        }

        /// <summary>
        /// GetBatchPercentCompleted needs only a batchId, with no sessionId.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetBatchPercentCompleted(int batchId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetBatchPercentCompleted(batchId, callback, asyncState);
        }
        /// <summary>
        /// Returns the int from the reply as is; no clamping to a 0–100 range happens here.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        int WelleLiaWebServiceSoap.EndGetBatchPercentCompleted(System.IAsyncResult result) {
            return base.Channel.EndGetBatchPercentCompleted(result);
        }

        /// <summary>
        /// GetDocuments takes a batchId and returns a documents object.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetDocuments(int batchId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetDocuments(batchId, callback, asyncState);
        }
        /// <summary>
        /// Completes GetDocuments.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        documents WelleLiaWebServiceSoap.EndGetDocuments(System.IAsyncResult result) {
            return base.Channel.EndGetDocuments(result);
        }

        /// <summary>
        /// GetDocuments2 has the same signature as GetDocuments but is a separate contract
        /// operation; the channel sends the "GetDocuments2" name, so the two are not
        /// interchangeable.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetDocuments2(int batchId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetDocuments2(batchId, callback, asyncState);
        }
        /// <summary>
        /// Returns the same documents type as GetDocuments.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        documents WelleLiaWebServiceSoap.EndGetDocuments2(System.IAsyncResult result) {
            return base.Channel.EndGetDocuments2(result);
        }

        /// <summary>
        /// GetDocumentResultsList is keyed by documentId alone.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetDocumentResultsList(int documentId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetDocumentResultsList(documentId, callback, asyncState);
        }
        /// <summary>
        /// Returns a fileNames object, the same type GetCustomFileNames and GetAttachmentNames
        /// return.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        fileNames WelleLiaWebServiceSoap.EndGetDocumentResultsList(System.IAsyncResult result) {
            return base.Channel.EndGetDocumentResultsList(result);
        }

        /// <summary>
        /// LoadDocumentResult takes a request wrapper built by the caller.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginLoadDocumentResult(LoadDocumentResultRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginLoadDocumentResult(request, callback, asyncState);
        }
        /// <summary>
        /// Returns the LoadDocumentResultResponse wrapper untouched.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        LoadDocumentResultResponse WelleLiaWebServiceSoap.EndLoadDocumentResult(System.IAsyncResult result) {
            return base.Channel.EndLoadDocumentResult(result);
        }

        /// <summary>
        /// IsSessionExists takes a sessionId and yields a bool.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginIsSessionExists(int sessionId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginIsSessionExists(sessionId, callback, asyncState);
        }
        /// <summary>
        /// Returns the bool reply. A communication failure throws instead of producing false.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        bool WelleLiaWebServiceSoap.EndIsSessionExists(System.IAsyncResult result) {
            return base.Channel.EndIsSessionExists(result);
        }
        /// <summary>
        /// Begin delegate for IsSessionExistsAsync; it reads the sessionId at index 0.
        /// </summary>
        private System.IAsyncResult OnBeginIsSessionExists(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            return ((WelleLiaWebServiceSoap)(this)).BeginIsSessionExists(sessionId, callback, asyncState);
        }
        /// <summary>
        /// Boxes the bool result at index 0 for IsSessionExistsCompletedEventArgs.
        /// </summary>
        private object[] OnEndIsSessionExists(System.IAsyncResult result) {
            bool retVal = ((WelleLiaWebServiceSoap)(this)).EndIsSessionExists(result);
            return new object[] {
                    retVal};
        }
        /// <summary>
        /// Completion callback for IsSessionExistsAsync, posted to the captured context.
        /// </summary>
        private void OnIsSessionExistsCompleted(object state) {
            if ((this.IsSessionExistsCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.IsSessionExistsCompleted(this, new IsSessionExistsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void IsSessionExistsAsync(int sessionId) {
            this.IsSessionExistsAsync(sessionId, null);
        }

        /// <summary>
        /// Event-based IsSessionExists; IsSessionExistsCompleted reports the bool result or the
        /// error.
        /// </summary>
        public void IsSessionExistsAsync(int sessionId, object userState) {
            if ((this.onBeginIsSessionExistsDelegate == null)) {
                this.onBeginIsSessionExistsDelegate = new BeginOperationDelegate(this.OnBeginIsSessionExists);
            }
            if ((this.onEndIsSessionExistsDelegate == null)) {
                this.onEndIsSessionExistsDelegate = new EndOperationDelegate(this.OnEndIsSessionExists);
            }
            if ((this.onIsSessionExistsCompletedDelegate == null)) {
                this.onIsSessionExistsCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnIsSessionExistsCompleted);
            }
            base.InvokeAsync(this.onBeginIsSessionExistsDelegate, new object[] {
                        sessionId}, this.onEndIsSessionExistsDelegate, this.onIsSessionExistsCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginIsSessionExistsDelegate;

        private EndOperationDelegate onEndIsSessionExistsDelegate;

        private System.Threading.SendOrPostCallback onIsSessionExistsCompletedDelegate;
        /// <summary>
        /// Raised when IsSessionExistsAsync completes. If e.Error is set, the bool result did not
        /// arrive.
        /// </summary>
        public event System.EventHandler<IsSessionExistsCompletedEventArgs> IsSessionExistsCompleted;

        /// <summary>
        /// GetBatchType takes a request wrapper that the caller fills.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetBatchType(GetBatchTypeRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetBatchType(request, callback, asyncState);
        }
        /// <summary>
        /// Returns the GetBatchTypeResponse wrapper.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetBatchTypeResponse WelleLiaWebServiceSoap.EndGetBatchType(System.IAsyncResult result) {
            return base.Channel.EndGetBatchType(result);
        }

        /// <summary>
        /// GetBatches sends only a projectId.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetBatches(int projectId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetBatches(projectId, callback, asyncState);
        }
        /// <summary>
        /// Returns the batches object from the reply.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        batches WelleLiaWebServiceSoap.EndGetBatches(System.IAsyncResult result) {
            return base.Channel.EndGetBatches(result);
        }

        /// <summary>
        /// Wrapper-based Begin for GetBatch. The private overload below builds the request from a
        /// batchId and routes here.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetBatch(GetBatchRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetBatch(request, callback, asyncState);
        }
        /// <summary>
        /// Returns the response wrapper; EndGetBatch(IAsyncResult) below opens it.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetBatchResponse WelleLiaWebServiceSoap.EndGetBatch(System.IAsyncResult result) {
            return base.Channel.EndGetBatch(result);
        }
        /// <summary>
        /// Private overload that builds GetBatchRequest from one batchId. It is separate from the
        /// explicit interface member, so the final call needs the interface cast.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetBatch(int batchId, System.AsyncCallback callback, object asyncState) {
            // A new request per call, so overlapping calls never share a message object.
            GetBatchRequest inValue = new GetBatchRequest();
            inValue.Body = new GetBatchRequestBody();
            // Body is created on the line above, so this assignment has an object to write into.
            inValue.Body.batchId = batchId;
            // Routes through the interface member, which forwards to the channel proxy.
            return ((WelleLiaWebServiceSoap)(this)).BeginGetBatch(inValue, callback, asyncState);
        }
        /// <summary>
        /// Unwrapping End used by the event path. It yields the Batch carried in the response body.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private Batch EndGetBatch(System.IAsyncResult result) {
            GetBatchResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetBatch(result);
            // @return escapes the C# keyword; the body field is literally named return. Only that
            // field is passed on.
            return retVal.Body.@return;
        }
        /// <summary>
        /// Begin delegate for GetBatchAsync: the batchId is read at index 0 and passed to the
        /// private overload, which builds the request.
        /// </summary>
        private System.IAsyncResult OnBeginGetBatch(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int batchId = ((int)(inValues[0]));
            return this.BeginGetBatch(batchId, callback, asyncState);
        }
        /// <summary>
        /// Calls the unwrapping End, so Results[0] holds a Batch rather than the response wrapper.
        /// </summary>
        private object[] OnEndGetBatch(System.IAsyncResult result) {
            Batch retVal = this.EndGetBatch(result);
            return new object[] {
                    retVal};
        }
        /// <summary>
        /// Completion callback for GetBatchAsync, raised on the captured synchronization context.
        /// </summary>
        private void OnGetBatchCompleted(object state) {
            if ((this.GetBatchCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetBatchCompleted(this, new GetBatchCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void GetBatchAsync(int batchId) {
            this.GetBatchAsync(batchId, null);
        }

        /// <summary>
        /// Event-based GetBatch. GetBatchCompleted delivers the Batch or the error after this
        /// method has returned.
        /// </summary>
        public void GetBatchAsync(int batchId, object userState) {
            if ((this.onBeginGetBatchDelegate == null)) {
                this.onBeginGetBatchDelegate = new BeginOperationDelegate(this.OnBeginGetBatch);
            }
            if ((this.onEndGetBatchDelegate == null)) {
                this.onEndGetBatchDelegate = new EndOperationDelegate(this.OnEndGetBatch);
            }
            if ((this.onGetBatchCompletedDelegate == null)) {
                this.onGetBatchCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetBatchCompleted);
            }
            // A one-element argument array containing the boxed batchId.
            base.InvokeAsync(this.onBeginGetBatchDelegate, new object[] {
                        batchId}, this.onEndGetBatchDelegate, this.onGetBatchCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginGetBatchDelegate;

        private EndOperationDelegate onEndGetBatchDelegate;

        private System.Threading.SendOrPostCallback onGetBatchCompletedDelegate;
        /// <summary>
        /// Raised when GetBatchAsync completes; the typed args carry the Batch.
        /// </summary>
        public event System.EventHandler<GetBatchCompletedEventArgs> GetBatchCompleted;

        /// <summary>
        /// GetDetailedBatches sends projectId, userId and the onlyPrivateBatches flag.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetDetailedBatches(int projectId, int userId, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetDetailedBatches(projectId, userId, onlyPrivateBatches, callback, asyncState);
        }
        /// <summary>
        /// Returns a detailedBatches object.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        detailedBatches WelleLiaWebServiceSoap.EndGetDetailedBatches(System.IAsyncResult result) {
            return base.Channel.EndGetDetailedBatches(result);
        }

        /// <summary>
        /// Wrapper-based Begin for GetDetailedBatch; the private overload below is the plain-value
        /// entry.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetDetailedBatch(GetDetailedBatchRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetDetailedBatch(request, callback, asyncState);
        }
        /// <summary>
        /// Returns the response wrapper for unwrapping by the private End.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetDetailedBatchResponse WelleLiaWebServiceSoap.EndGetDetailedBatch(System.IAsyncResult result) {
            return base.Channel.EndGetDetailedBatch(result);
        }
        /// <summary>
        /// Builds GetDetailedBatchRequest from a batchId and passes it to the explicit interface
        /// member.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetDetailedBatch(int batchId, System.AsyncCallback callback, object asyncState) {
            GetDetailedBatchRequest inValue = new GetDetailedBatchRequest();
            inValue.Body = new GetDetailedBatchRequestBody();
            inValue.Body.batchId = batchId;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetDetailedBatch(inValue, callback, asyncState);
        }
        /// <summary>
        /// Unwraps the DetailedBatch from the response body so the event path returns the payload
        /// directly.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private DetailedBatch EndGetDetailedBatch(System.IAsyncResult result) {
            GetDetailedBatchResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetDetailedBatch(result);
            // Reads the body field named return; @ escapes the keyword.
            return retVal.Body.@return;
        }
        /// <summary>
        /// Begin delegate for GetDetailedBatchAsync; it reads batchId at index 0 and calls the
        /// building overload.
        /// </summary>
        private System.IAsyncResult OnBeginGetDetailedBatch(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int batchId = ((int)(inValues[0]));
            return this.BeginGetDetailedBatch(batchId, callback, asyncState);
        }
        /// <summary>
        /// Packs the unwrapped DetailedBatch at index 0.
        /// </summary>
        private object[] OnEndGetDetailedBatch(System.IAsyncResult result) {
            DetailedBatch retVal = this.EndGetDetailedBatch(result);
            return new object[] {
                    retVal};
        }
        /// <summary>
        /// Completion callback for GetDetailedBatchAsync.
        /// </summary>
        private void OnGetDetailedBatchCompleted(object state) {
            if ((this.GetDetailedBatchCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetDetailedBatchCompleted(this, new GetDetailedBatchCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void GetDetailedBatchAsync(int batchId) {
            this.GetDetailedBatchAsync(batchId, null);
        }

        /// <summary>
        /// Event-based GetDetailedBatch; the result arrives through GetDetailedBatchCompleted.
        /// </summary>
        public void GetDetailedBatchAsync(int batchId, object userState) {
            if ((this.onBeginGetDetailedBatchDelegate == null)) {
                this.onBeginGetDetailedBatchDelegate = new BeginOperationDelegate(this.OnBeginGetDetailedBatch);
            }
            if ((this.onEndGetDetailedBatchDelegate == null)) {
                this.onEndGetDetailedBatchDelegate = new EndOperationDelegate(this.OnEndGetDetailedBatch);
            }
            if ((this.onGetDetailedBatchCompletedDelegate == null)) {
                this.onGetDetailedBatchCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetDetailedBatchCompleted);
            }
            base.InvokeAsync(this.onBeginGetDetailedBatchDelegate, new object[] {
                        batchId}, this.onEndGetDetailedBatchDelegate, this.onGetDetailedBatchCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginGetDetailedBatchDelegate;

        private EndOperationDelegate onEndGetDetailedBatchDelegate;

        private System.Threading.SendOrPostCallback onGetDetailedBatchCompletedDelegate;
        /// <summary>
        /// Raised when GetDetailedBatchAsync completes.
        /// </summary>
        public event System.EventHandler<GetDetailedBatchCompletedEventArgs> GetDetailedBatchCompleted;

        /// <summary>
        /// GetDetailedBatches2 takes the same three arguments as GetDetailedBatches but calls a
        /// distinct operation name on the channel.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetDetailedBatches2(int projectId, int userId, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetDetailedBatches2(projectId, userId, onlyPrivateBatches, callback, asyncState);
        }
        /// <summary>
        /// Returns the same detailedBatches type as GetDetailedBatches.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        detailedBatches WelleLiaWebServiceSoap.EndGetDetailedBatches2(System.IAsyncResult result) {
            return base.Channel.EndGetDetailedBatches2(result);
        }

        /// <summary>
        /// Wrapper-based Begin for GetDetailedBatch2.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetDetailedBatch2(GetDetailedBatch2Request request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetDetailedBatch2(request, callback, asyncState);
        }
        /// <summary>
        /// Returns GetDetailedBatch2Response, which the private End below opens.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetDetailedBatch2Response WelleLiaWebServiceSoap.EndGetDetailedBatch2(System.IAsyncResult result) {
            return base.Channel.EndGetDetailedBatch2(result);
        }
        /// <summary>
        /// Builds a GetDetailedBatch2Request from batchId. The request type differs from
        /// GetDetailedBatch's, so the two cannot share a builder.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetDetailedBatch2(int batchId, System.AsyncCallback callback, object asyncState) {
            GetDetailedBatch2Request inValue = new GetDetailedBatch2Request();
            inValue.Body = new GetDetailedBatch2RequestBody();
            inValue.Body.batchId = batchId;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetDetailedBatch2(inValue, callback, asyncState);
        }
        /// <summary>
        /// Unwraps a DetailedBatch2, a different type from the DetailedBatch that GetDetailedBatch
        /// yields.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private DetailedBatch2 EndGetDetailedBatch2(System.IAsyncResult result) {
            GetDetailedBatch2Response retVal = ((WelleLiaWebServiceSoap)(this)).EndGetDetailedBatch2(result);
            return retVal.Body.@return;
        }
        /// <summary>
        /// Begin delegate for GetDetailedBatch2Async; batchId sits at index 0.
        /// </summary>
        private System.IAsyncResult OnBeginGetDetailedBatch2(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int batchId = ((int)(inValues[0]));
            return this.BeginGetDetailedBatch2(batchId, callback, asyncState);
        }
        /// <summary>
        /// Packs the DetailedBatch2 result at index 0 for the typed completed args.
        /// </summary>
        private object[] OnEndGetDetailedBatch2(System.IAsyncResult result) {
            DetailedBatch2 retVal = this.EndGetDetailedBatch2(result);
            return new object[] {
                    retVal};
        }
        /// <summary>
        /// Completion callback for GetDetailedBatch2Async.
        /// </summary>
        private void OnGetDetailedBatch2Completed(object state) {
            if ((this.GetDetailedBatch2Completed != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetDetailedBatch2Completed(this, new GetDetailedBatch2CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void GetDetailedBatch2Async(int batchId) {
            this.GetDetailedBatch2Async(batchId, null);
        }

        /// <summary>
        /// Event-based GetDetailedBatch2; GetDetailedBatch2Completed carries the DetailedBatch2 or
        /// the error.
        /// </summary>
        public void GetDetailedBatch2Async(int batchId, object userState) {
            if ((this.onBeginGetDetailedBatch2Delegate == null)) {
                this.onBeginGetDetailedBatch2Delegate = new BeginOperationDelegate(this.OnBeginGetDetailedBatch2);
            }
            if ((this.onEndGetDetailedBatch2Delegate == null)) {
                this.onEndGetDetailedBatch2Delegate = new EndOperationDelegate(this.OnEndGetDetailedBatch2);
            }
            if ((this.onGetDetailedBatch2CompletedDelegate == null)) {
                this.onGetDetailedBatch2CompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetDetailedBatch2Completed);
            }
            base.InvokeAsync(this.onBeginGetDetailedBatch2Delegate, new object[] {
                        batchId}, this.onEndGetDetailedBatch2Delegate, this.onGetDetailedBatch2CompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginGetDetailedBatch2Delegate;

        private EndOperationDelegate onEndGetDetailedBatch2Delegate;

        private System.Threading.SendOrPostCallback onGetDetailedBatch2CompletedDelegate;
        /// <summary>
        /// Raised when GetDetailedBatch2Async completes.
        /// </summary>
        public event System.EventHandler<GetDetailedBatch2CompletedEventArgs> GetDetailedBatch2Completed;

        /// <summary>
        /// Wrapper-based Begin for UpdateBatch; the private overload below builds the request from
        /// a sessionId and a Batch.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginUpdateBatch(UpdateBatchRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginUpdateBatch(request, callback, asyncState);
        }
        /// <summary>
        /// Returns the UpdateBatchResponse wrapper.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        UpdateBatchResponse WelleLiaWebServiceSoap.EndUpdateBatch(System.IAsyncResult result) {
            return base.Channel.EndUpdateBatch(result);
        }
        /// <summary>
        /// Builds UpdateBatchRequest from sessionId and the Batch object to send.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginUpdateBatch(int sessionId, Batch batch, System.AsyncCallback callback, object asyncState) {
            UpdateBatchRequest inValue = new UpdateBatchRequest();
            inValue.Body = new UpdateBatchRequestBody();
            inValue.Body.sessionId = sessionId;
            // The Batch reference is stored, not copied. Changes the caller makes to that object
            // before the channel serializes it would affect what is sent.
            inValue.Body.batch = batch;
            return ((WelleLiaWebServiceSoap)(this)).BeginUpdateBatch(inValue, callback, asyncState);
        }
        /// <summary>
        /// Private End for UpdateBatch. It has no result to return, but it still completes the
        /// exchange so that faults surface.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private void EndUpdateBatch(System.IAsyncResult result) {
            // The response object is not passed on. Calling End is what matters here: it finishes
            // the call and throws if the service reported a fault.
            UpdateBatchResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndUpdateBatch(result);
        }
        /// <summary>
        /// Begin delegate for UpdateBatchAsync: index 0 is the sessionId and index 1 is the Batch.
        /// </summary>
        private System.IAsyncResult OnBeginUpdateBatch(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            // A reference-type cast: a null element passes through as null, while a non-Batch
            // object would throw InvalidCastException.
            Batch batch = ((Batch)(inValues[1]));
            return this.BeginUpdateBatch(sessionId, batch, callback, asyncState);
        }
        /// <summary>
        /// End delegate for a void-result operation. It completes the call through the private End.
        /// </summary>
        private object[] OnEndUpdateBatch(System.IAsyncResult result) {
            this.EndUpdateBatch(result);
            // Null results match the plain AsyncCompletedEventArgs used in OnUpdateBatchCompleted.
            return null;
        }
        /// <summary>
        /// Completion callback for UpdateBatchAsync, on the captured context.
        /// </summary>
        private void OnUpdateBatchCompleted(object state) {
            if ((this.UpdateBatchCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                // Only Error, Cancelled and UserState reach the handler; UpdateBatch has no result
                // value.
                this.UpdateBatchCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void UpdateBatchAsync(int sessionId, Batch batch) {
            this.UpdateBatchAsync(sessionId, batch, null);
        }

        /// <summary>
        /// Event-based UpdateBatch. It returns at once, and UpdateBatchCompleted reports success or
        /// e.Error.
        /// </summary>
        public void UpdateBatchAsync(int sessionId, Batch batch, object userState) {
            if ((this.onBeginUpdateBatchDelegate == null)) {
                this.onBeginUpdateBatchDelegate = new BeginOperationDelegate(this.OnBeginUpdateBatch);
            }
            if ((this.onEndUpdateBatchDelegate == null)) {
                this.onEndUpdateBatchDelegate = new EndOperationDelegate(this.OnEndUpdateBatch);
            }
            if ((this.onUpdateBatchCompletedDelegate == null)) {
                this.onUpdateBatchCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnUpdateBatchCompleted);
            }
            // sessionId and the Batch reference are placed in the array in that order, matching
            // OnBeginUpdateBatch.
            base.InvokeAsync(this.onBeginUpdateBatchDelegate, new object[] {
                        sessionId,
                        batch}, this.onEndUpdateBatchDelegate, this.onUpdateBatchCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginUpdateBatchDelegate;

        private EndOperationDelegate onEndUpdateBatchDelegate;

        private System.Threading.SendOrPostCallback onUpdateBatchCompletedDelegate;
        /// <summary>
        /// Raised when UpdateBatchAsync completes. Without a handler, a failed update goes
        /// unreported.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> UpdateBatchCompleted;

        /// <summary>
        /// OpenBatch sends sessionId then batchId.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginOpenBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginOpenBatch(sessionId, batchId, callback, asyncState);
        }
        /// <summary>
        /// Returns the bool reply for OpenBatch.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        bool WelleLiaWebServiceSoap.EndOpenBatch(System.IAsyncResult result) {
            return base.Channel.EndOpenBatch(result);
        }

        /// <summary>
        /// CloseBatch sends sessionId then batchId and has no result.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginCloseBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginCloseBatch(sessionId, batchId, callback, asyncState);
        }
        /// <summary>
        /// A void End for CloseBatch; the channel side is EndCloseBatch in the nested channel
        /// class.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void WelleLiaWebServiceSoap.EndCloseBatch(System.IAsyncResult result) {
            base.Channel.EndCloseBatch(result);
        }

        /// <summary>
        /// GetDocument forwards the caller's GetDocumentRequest.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetDocument(GetDocumentRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetDocument(request, callback, asyncState);
        }
        /// <summary>
        /// Returns the GetDocumentResponse wrapper.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetDocumentResponse WelleLiaWebServiceSoap.EndGetDocument(System.IAsyncResult result) {
            return base.Channel.EndGetDocument(result);
        }

        /// <summary>
        /// Wrapper-based Begin for GetDocument2; the private overload below builds the request from
        /// batchId and documentId.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetDocument2(GetDocument2Request request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetDocument2(request, callback, asyncState);
        }
        /// <summary>
        /// Returns GetDocument2Response for the private End to open.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetDocument2Response WelleLiaWebServiceSoap.EndGetDocument2(System.IAsyncResult result) {
            return base.Channel.EndGetDocument2(result);
        }
        /// <summary>
        /// Builds GetDocument2Request from batchId and documentId.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetDocument2(int batchId, int documentId, System.AsyncCallback callback, object asyncState) {
            GetDocument2Request inValue = new GetDocument2Request();
            inValue.Body = new GetDocument2RequestBody();
            inValue.Body.batchId = batchId;
            // Both ids go into the body by field name, so their positions in the message are fixed
            // by the body type, not by the order of these assignments.
            inValue.Body.documentId = documentId;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetDocument2(inValue, callback, asyncState);
        }
        /// <summary>
        /// Unwraps the Document2 from the response body.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private Document2 EndGetDocument2(System.IAsyncResult result) {
            GetDocument2Response retVal = ((WelleLiaWebServiceSoap)(this)).EndGetDocument2(result);
            return retVal.Body.@return;
        }
        /// <summary>
        /// Begin delegate for GetDocument2Async. Index 0 is batchId and index 1 is documentId:
        /// GetDocument2Async(7, 90) requests documentId 90 in batchId 7.
        /// </summary>
        private System.IAsyncResult OnBeginGetDocument2(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int batchId = ((int)(inValues[0]));
            int documentId = ((int)(inValues[1]));
            return this.BeginGetDocument2(batchId, documentId, callback, asyncState);
        }
        /// <summary>
        /// Packs the unwrapped Document2 at index 0.
        /// </summary>
        private object[] OnEndGetDocument2(System.IAsyncResult result) {
            Document2 retVal = this.EndGetDocument2(result);
            return new object[] {
                    retVal};
        }
        /// <summary>
        /// Completion callback for GetDocument2Async.
        /// </summary>
        private void OnGetDocument2Completed(object state) {
            if ((this.GetDocument2Completed != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetDocument2Completed(this, new GetDocument2CompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void GetDocument2Async(int batchId, int documentId) {
            this.GetDocument2Async(batchId, documentId, null);
        }

        /// <summary>
        /// Event-based GetDocument2; GetDocument2Completed carries the Document2 or the error.
        /// </summary>
        public void GetDocument2Async(int batchId, int documentId, object userState) {
            if ((this.onBeginGetDocument2Delegate == null)) {
                this.onBeginGetDocument2Delegate = new BeginOperationDelegate(this.OnBeginGetDocument2);
            }
            if ((this.onEndGetDocument2Delegate == null)) {
                this.onEndGetDocument2Delegate = new EndOperationDelegate(this.OnEndGetDocument2);
            }
            if ((this.onGetDocument2CompletedDelegate == null)) {
                this.onGetDocument2CompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetDocument2Completed);
            }
            // batchId first and documentId second, the order OnBeginGetDocument2 expects.
            base.InvokeAsync(this.onBeginGetDocument2Delegate, new object[] {
                        batchId,
                        documentId}, this.onEndGetDocument2Delegate, this.onGetDocument2CompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginGetDocument2Delegate;

        private EndOperationDelegate onEndGetDocument2Delegate;

        private System.Threading.SendOrPostCallback onGetDocument2CompletedDelegate;
        /// <summary>
        /// Raised when GetDocument2Async completes.
        /// </summary>
        public event System.EventHandler<GetDocument2CompletedEventArgs> GetDocument2Completed;

        /// <summary>
        /// DeletePage sends four ints in the order sessionId, batchId, documentId, pageId.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginDeletePage(int sessionId, int batchId, int documentId, int pageId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginDeletePage(sessionId, batchId, documentId, pageId, callback, asyncState);
        }
        /// <summary>
        /// Returns the bool reply for DeletePage.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        bool WelleLiaWebServiceSoap.EndDeletePage(System.IAsyncResult result) {
            return base.Channel.EndDeletePage(result);
        }

        /// <summary>
        /// DeleteDocument sends sessionId, batchId and documentId.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginDeleteDocument(int sessionId, int batchId, int documentId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginDeleteDocument(sessionId, batchId, documentId, callback, asyncState);
        }
        /// <summary>
        /// Returns the bool reply for DeleteDocument.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        bool WelleLiaWebServiceSoap.EndDeleteDocument(System.IAsyncResult result) {
            return base.Channel.EndDeleteDocument(result);
        }

        /// <summary>
        /// AddNewDocumentEx forwards a caller-built request wrapper.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginAddNewDocumentEx(AddNewDocumentExRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginAddNewDocumentEx(request, callback, asyncState);
        }
        /// <summary>
        /// Returns the AddNewDocumentExResponse wrapper.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        AddNewDocumentExResponse WelleLiaWebServiceSoap.EndAddNewDocumentEx(System.IAsyncResult result) {
            return base.Channel.EndAddNewDocumentEx(result);
        }

        /// <summary>
        /// AddNewPageEx forwards a caller-built request wrapper.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginAddNewPageEx(AddNewPageExRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginAddNewPageEx(request, callback, asyncState);
        }
        /// <summary>
        /// Returns the AddNewPageExResponse wrapper.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        AddNewPageExResponse WelleLiaWebServiceSoap.EndAddNewPageEx(System.IAsyncResult result) {
            return base.Channel.EndAddNewPageEx(result);
        }

        /// <summary>
        /// ReplacePageImage forwards a caller-built request wrapper.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginReplacePageImage(ReplacePageImageRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginReplacePageImage(request, callback, asyncState);
        }
        /// <summary>
        /// Returns the ReplacePageImageResponse wrapper.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        ReplacePageImageResponse WelleLiaWebServiceSoap.EndReplacePageImage(System.IAsyncResult result) {
            return base.Channel.EndReplacePageImage(result);
        }

        /// <summary>
        /// SetDocumentProperties sends three ids and a properties object, which the channel
        /// serializes as the fourth argument.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginSetDocumentProperties(int sessionId, int batchId, int documentId, properties properties, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginSetDocumentProperties(sessionId, batchId, documentId, properties, callback, asyncState);
        }
        /// <summary>
        /// A void End for SetDocumentProperties; it surfaces any fault.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void WelleLiaWebServiceSoap.EndSetDocumentProperties(System.IAsyncResult result) {
            base.Channel.EndSetDocumentProperties(result);
        }
        /// <summary>
        /// Begin delegate for SetDocumentPropertiesAsync. Indices 0 to 2 are sessionId, batchId and
        /// documentId, and index 3 is the properties object.
        /// </summary>
        private System.IAsyncResult OnBeginSetDocumentProperties(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int batchId = ((int)(inValues[1]));
            int documentId = ((int)(inValues[2]));
            // A reference cast: null passes through, and the value goes to the service as given.
            properties properties = ((properties)(inValues[3]));
            return ((WelleLiaWebServiceSoap)(this)).BeginSetDocumentProperties(sessionId, batchId, documentId, properties, callback, asyncState);
        }
        /// <summary>
        /// Completes the void operation through the interface member.
        /// </summary>
        private object[] OnEndSetDocumentProperties(System.IAsyncResult result) {
            ((WelleLiaWebServiceSoap)(this)).EndSetDocumentProperties(result);
            // Null results go with the plain AsyncCompletedEventArgs used for this event.
            return null;
        }
        /// <summary>
        /// Completion callback for SetDocumentPropertiesAsync.
        /// </summary>
        private void OnSetDocumentPropertiesCompleted(object state) {
            if ((this.SetDocumentPropertiesCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                // Only Error, Cancelled and UserState are reported, as the operation returns
                // nothing.
                this.SetDocumentPropertiesCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void SetDocumentPropertiesAsync(int sessionId, int batchId, int documentId, properties properties) {
            this.SetDocumentPropertiesAsync(sessionId, batchId, documentId, properties, null);
        }

        /// <summary>
        /// Event-based SetDocumentProperties; SetDocumentPropertiesCompleted signals success or
        /// e.Error.
        /// </summary>
        public void SetDocumentPropertiesAsync(int sessionId, int batchId, int documentId, properties properties, object userState) {
            if ((this.onBeginSetDocumentPropertiesDelegate == null)) {
                this.onBeginSetDocumentPropertiesDelegate = new BeginOperationDelegate(this.OnBeginSetDocumentProperties);
            }
            if ((this.onEndSetDocumentPropertiesDelegate == null)) {
                this.onEndSetDocumentPropertiesDelegate = new EndOperationDelegate(this.OnEndSetDocumentProperties);
            }
            if ((this.onSetDocumentPropertiesCompletedDelegate == null)) {
                this.onSetDocumentPropertiesCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnSetDocumentPropertiesCompleted);
            }
            // The four values are boxed in parameter order, matching OnBeginSetDocumentProperties.
            base.InvokeAsync(this.onBeginSetDocumentPropertiesDelegate, new object[] {
                        sessionId,
                        batchId,
                        documentId,
                        properties}, this.onEndSetDocumentPropertiesDelegate, this.onSetDocumentPropertiesCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginSetDocumentPropertiesDelegate;

        private EndOperationDelegate onEndSetDocumentPropertiesDelegate;

        private System.Threading.SendOrPostCallback onSetDocumentPropertiesCompletedDelegate;
        /// <summary>
        /// Raised when SetDocumentPropertiesAsync completes.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SetDocumentPropertiesCompleted;

        /// <summary>
        /// LoadCustomFile forwards a caller-built request wrapper.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginLoadCustomFile(LoadCustomFileRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginLoadCustomFile(request, callback, asyncState);
        }
        /// <summary>
        /// Returns the LoadCustomFileResponse wrapper.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        LoadCustomFileResponse WelleLiaWebServiceSoap.EndLoadCustomFile(System.IAsyncResult result) {
            return base.Channel.EndLoadCustomFile(result);
        }

        /// <summary>
        /// SaveCustomFile forwards a caller-built request wrapper and returns its response through
        /// EndSaveCustomFile.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginSaveCustomFile(SaveCustomFileRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginSaveCustomFile(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        SaveCustomFileResponse WelleLiaWebServiceSoap.EndSaveCustomFile(System.IAsyncResult result) {
            return base.Channel.EndSaveCustomFile(result);
        }

        /// <summary>
        /// RemoveCustomFile forwards a caller-built request wrapper and returns its response
        /// through EndRemoveCustomFile.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginRemoveCustomFile(RemoveCustomFileRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginRemoveCustomFile(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        RemoveCustomFileResponse WelleLiaWebServiceSoap.EndRemoveCustomFile(System.IAsyncResult result) {
            return base.Channel.EndRemoveCustomFile(result);
        }

        /// <summary>
        /// GetCustomFileNames takes no operation arguments.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetCustomFileNames(System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetCustomFileNames(callback, asyncState);
        }
        /// <summary>
        /// Returns a fileNames object.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        fileNames WelleLiaWebServiceSoap.EndGetCustomFileNames(System.IAsyncResult result) {
            return base.Channel.EndGetCustomFileNames(result);
        }

        /// <summary>
        /// Wrapper-based Begin for LoadAttachment; the private overload below builds the request
        /// from six plain values.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginLoadAttachment(LoadAttachmentRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginLoadAttachment(request, callback, asyncState);
        }
        /// <summary>
        /// Returns LoadAttachmentResponse for the private End to open.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        LoadAttachmentResponse WelleLiaWebServiceSoap.EndLoadAttachment(System.IAsyncResult result) {
            return base.Channel.EndLoadAttachment(result);
        }
        /// <summary>
        /// Builds LoadAttachmentRequest from sessionId, type, objectId, batchId, projectId and
        /// fileName. The five ints are indistinguishable to the compiler, so argument order at call
        /// sites is the main risk when editing.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginLoadAttachment(int sessionId, int type, int objectId, int batchId, int projectId, string fileName, System.AsyncCallback callback, object asyncState) {
            LoadAttachmentRequest inValue = new LoadAttachmentRequest();
            inValue.Body = new LoadAttachmentRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.type = type;
            inValue.Body.objectId = objectId;
            inValue.Body.batchId = batchId;
            inValue.Body.projectId = projectId;
            // The fileName string is stored by reference; null is sent as null.
            inValue.Body.fileName = fileName;
            return ((WelleLiaWebServiceSoap)(this)).BeginLoadAttachment(inValue, callback, asyncState);
        }
        /// <summary>
        /// Unwraps the File payload from the response body. File here is the service's own type
        /// from this namespace, not System.IO.File.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private File EndLoadAttachment(System.IAsyncResult result) {
            LoadAttachmentResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndLoadAttachment(result);
            return retVal.Body.@return;
        }
        /// <summary>
        /// Begin delegate for LoadAttachmentAsync. It reads six slots: 0 sessionId, 1 type, 2
        /// objectId, 3 batchId, 4 projectId, 5 fileName.
        /// </summary>
        private System.IAsyncResult OnBeginLoadAttachment(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int type = ((int)(inValues[1]));
            int objectId = ((int)(inValues[2]));
            int batchId = ((int)(inValues[3]));
            int projectId = ((int)(inValues[4]));
            // The string cast tolerates null; the int casts above do not.
            string fileName = ((string)(inValues[5]));
            return this.BeginLoadAttachment(sessionId, type, objectId, batchId, projectId, fileName, callback, asyncState);
        }
        /// <summary>
        /// Packs the unwrapped File at index 0 for LoadAttachmentCompletedEventArgs.
        /// </summary>
        private object[] OnEndLoadAttachment(System.IAsyncResult result) {
            File retVal = this.EndLoadAttachment(result);
            return new object[] {
                    retVal};
        }
        /// <summary>
        /// Completion callback for LoadAttachmentAsync.
        /// </summary>
        private void OnLoadAttachmentCompleted(object state) {
            if ((this.LoadAttachmentCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.LoadAttachmentCompleted(this, new LoadAttachmentCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void LoadAttachmentAsync(int sessionId, int type, int objectId, int batchId, int projectId, string fileName) {
            this.LoadAttachmentAsync(sessionId, type, objectId, batchId, projectId, fileName, null);
        }

        /// <summary>
        /// Event-based LoadAttachment; LoadAttachmentCompleted carries the File or the error.
        /// </summary>
        public void LoadAttachmentAsync(int sessionId, int type, int objectId, int batchId, int projectId, string fileName, object userState) {
            if ((this.onBeginLoadAttachmentDelegate == null)) {
                this.onBeginLoadAttachmentDelegate = new BeginOperationDelegate(this.OnBeginLoadAttachment);
            }
            if ((this.onEndLoadAttachmentDelegate == null)) {
                this.onEndLoadAttachmentDelegate = new EndOperationDelegate(this.OnEndLoadAttachment);
            }
            if ((this.onLoadAttachmentCompletedDelegate == null)) {
                this.onLoadAttachmentCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnLoadAttachmentCompleted);
            }
            // Six values boxed in parameter order, matching the six indices OnBeginLoadAttachment
            // reads.
            base.InvokeAsync(this.onBeginLoadAttachmentDelegate, new object[] {
                        sessionId,
                        type,
                        objectId,
                        batchId,
                        projectId,
                        fileName}, this.onEndLoadAttachmentDelegate, this.onLoadAttachmentCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginLoadAttachmentDelegate;

        private EndOperationDelegate onEndLoadAttachmentDelegate;

        private System.Threading.SendOrPostCallback onLoadAttachmentCompletedDelegate;
        /// <summary>
        /// Raised when LoadAttachmentAsync completes.
        /// </summary>
        public event System.EventHandler<LoadAttachmentCompletedEventArgs> LoadAttachmentCompleted;

        /// <summary>
        /// Wrapper-based Begin for SaveAttachment; the private overload below builds the request.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginSaveAttachment(SaveAttachmentRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginSaveAttachment(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        SaveAttachmentResponse WelleLiaWebServiceSoap.EndSaveAttachment(System.IAsyncResult result) {
            return base.Channel.EndSaveAttachment(result);
        }
        /// <summary>
        /// Builds SaveAttachmentRequest with the same five ids as LoadAttachment plus the File to
        /// store.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginSaveAttachment(int sessionId, int type, int objectId, int batchId, int projectId, File file, System.AsyncCallback callback, object asyncState) {
            SaveAttachmentRequest inValue = new SaveAttachmentRequest();
            inValue.Body = new SaveAttachmentRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.type = type;
            inValue.Body.objectId = objectId;
            inValue.Body.batchId = batchId;
            inValue.Body.projectId = projectId;
            // The File reference is stored as given; later changes to that object before
            // serialization are reflected in what is sent.
            inValue.Body.file = file;
            return ((WelleLiaWebServiceSoap)(this)).BeginSaveAttachment(inValue, callback, asyncState);
        }
        /// <summary>
        /// Private End for SaveAttachment. It finishes the call without returning a value.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private void EndSaveAttachment(System.IAsyncResult result) {
            // The response is discarded after completion; calling End still raises any fault.
            SaveAttachmentResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndSaveAttachment(result);
        }
        /// <summary>
        /// Begin delegate for SaveAttachmentAsync; indices 0 to 4 are the ids and index 5 is the
        /// File.
        /// </summary>
        private System.IAsyncResult OnBeginSaveAttachment(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int type = ((int)(inValues[1]));
            int objectId = ((int)(inValues[2]));
            int batchId = ((int)(inValues[3]));
            int projectId = ((int)(inValues[4]));
            // A reference cast to the service's File type; null passes through.
            File file = ((File)(inValues[5]));
            return this.BeginSaveAttachment(sessionId, type, objectId, batchId, projectId, file, callback, asyncState);
        }
        /// <summary>
        /// Completes the save through the private End.
        /// </summary>
        private object[] OnEndSaveAttachment(System.IAsyncResult result) {
            this.EndSaveAttachment(result);
            return null;
        }
        /// <summary>
        /// Completion callback for SaveAttachmentAsync.
        /// </summary>
        private void OnSaveAttachmentCompleted(object state) {
            if ((this.SaveAttachmentCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.SaveAttachmentCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void SaveAttachmentAsync(int sessionId, int type, int objectId, int batchId, int projectId, File file) {
            this.SaveAttachmentAsync(sessionId, type, objectId, batchId, projectId, file, null);
        }

        /// <summary>
        /// Event-based SaveAttachment; SaveAttachmentCompleted signals success or e.Error.
        /// </summary>
        public void SaveAttachmentAsync(int sessionId, int type, int objectId, int batchId, int projectId, File file, object userState) {
            if ((this.onBeginSaveAttachmentDelegate == null)) {
                this.onBeginSaveAttachmentDelegate = new BeginOperationDelegate(this.OnBeginSaveAttachment);
            }
            if ((this.onEndSaveAttachmentDelegate == null)) {
                this.onEndSaveAttachmentDelegate = new EndOperationDelegate(this.OnEndSaveAttachment);
            }
            if ((this.onSaveAttachmentCompletedDelegate == null)) {
                this.onSaveAttachmentCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnSaveAttachmentCompleted);
            }
            // The File is placed at index 5, after the five ids, as OnBeginSaveAttachment expects.
            base.InvokeAsync(this.onBeginSaveAttachmentDelegate, new object[] {
                        sessionId,
                        type,
                        objectId,
                        batchId,
                        projectId,
                        file}, this.onEndSaveAttachmentDelegate, this.onSaveAttachmentCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginSaveAttachmentDelegate;

        private EndOperationDelegate onEndSaveAttachmentDelegate;

        private System.Threading.SendOrPostCallback onSaveAttachmentCompletedDelegate;
        /// <summary>
        /// Raised when SaveAttachmentAsync completes; there is no result beyond success or error.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SaveAttachmentCompleted;

        /// <summary>
        /// Wrapper-based Begin for RemoveAttachment.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginRemoveAttachment(RemoveAttachmentRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginRemoveAttachment(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        RemoveAttachmentResponse WelleLiaWebServiceSoap.EndRemoveAttachment(System.IAsyncResult result) {
            return base.Channel.EndRemoveAttachment(result);
        }
        /// <summary>
        /// Builds RemoveAttachmentRequest from the same six plain values as LoadAttachment, ending
        /// with fileName.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginRemoveAttachment(int sessionId, int type, int objectId, int batchId, int projectId, string fileName, System.AsyncCallback callback, object asyncState) {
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
        /// Private End that completes RemoveAttachment without returning the response.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private void EndRemoveAttachment(System.IAsyncResult result) {
            RemoveAttachmentResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndRemoveAttachment(result);
        }
        /// <summary>
        /// Begin delegate for RemoveAttachmentAsync, with the same index layout as
        /// OnBeginLoadAttachment.
        /// </summary>
        private System.IAsyncResult OnBeginRemoveAttachment(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int type = ((int)(inValues[1]));
            int objectId = ((int)(inValues[2]));
            int batchId = ((int)(inValues[3]));
            int projectId = ((int)(inValues[4]));
            string fileName = ((string)(inValues[5]));
            return this.BeginRemoveAttachment(sessionId, type, objectId, batchId, projectId, fileName, callback, asyncState);
        }
        /// <summary>
        /// Completes the removal and returns null, as the event reports no result.
        /// </summary>
        private object[] OnEndRemoveAttachment(System.IAsyncResult result) {
            this.EndRemoveAttachment(result);
            return null;
        }
        /// <summary>
        /// Completion callback for RemoveAttachmentAsync.
        /// </summary>
        private void OnRemoveAttachmentCompleted(object state) {
            if ((this.RemoveAttachmentCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.RemoveAttachmentCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void RemoveAttachmentAsync(int sessionId, int type, int objectId, int batchId, int projectId, string fileName) {
            this.RemoveAttachmentAsync(sessionId, type, objectId, batchId, projectId, fileName, null);
        }

        /// <summary>
        /// Event-based RemoveAttachment; RemoveAttachmentCompleted signals success or e.Error.
        /// </summary>
        public void RemoveAttachmentAsync(int sessionId, int type, int objectId, int batchId, int projectId, string fileName, object userState) {
            if ((this.onBeginRemoveAttachmentDelegate == null)) {
                this.onBeginRemoveAttachmentDelegate = new BeginOperationDelegate(this.OnBeginRemoveAttachment);
            }
            if ((this.onEndRemoveAttachmentDelegate == null)) {
                this.onEndRemoveAttachmentDelegate = new EndOperationDelegate(this.OnEndRemoveAttachment);
            }
            if ((this.onRemoveAttachmentCompletedDelegate == null)) {
                this.onRemoveAttachmentCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnRemoveAttachmentCompleted);
            }
            // Six values in parameter order, matching OnBeginRemoveAttachment.
            base.InvokeAsync(this.onBeginRemoveAttachmentDelegate, new object[] {
                        sessionId,
                        type,
                        objectId,
                        batchId,
                        projectId,
                        fileName}, this.onEndRemoveAttachmentDelegate, this.onRemoveAttachmentCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginRemoveAttachmentDelegate;

        private EndOperationDelegate onEndRemoveAttachmentDelegate;

        private System.Threading.SendOrPostCallback onRemoveAttachmentCompletedDelegate;
        /// <summary>
        /// Raised when RemoveAttachmentAsync completes.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> RemoveAttachmentCompleted;

        /// <summary>
        /// GetAttachmentNames sends type, objectId, batchId and projectId, without the sessionId
        /// the other attachment calls carry.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetAttachmentNames(int type, int objectId, int batchId, int projectId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetAttachmentNames(type, objectId, batchId, projectId, callback, asyncState);
        }
        /// <summary>
        /// Returns a fileNames object.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        fileNames WelleLiaWebServiceSoap.EndGetAttachmentNames(System.IAsyncResult result) {
            return base.Channel.EndGetAttachmentNames(result);
        }
        /// <summary>
        /// Begin delegate for GetAttachmentNamesAsync. Index 0 is type, 1 objectId, 2 batchId and 3
        /// projectId; this layout differs from the attachment calls above, which start with
        /// sessionId.
        /// </summary>
        private System.IAsyncResult OnBeginGetAttachmentNames(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int type = ((int)(inValues[0]));
            int objectId = ((int)(inValues[1]));
            int batchId = ((int)(inValues[2]));
            int projectId = ((int)(inValues[3]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetAttachmentNames(type, objectId, batchId, projectId, callback, asyncState);
        }
        /// <summary>
        /// Boxes the fileNames result at index 0.
        /// </summary>
        private object[] OnEndGetAttachmentNames(System.IAsyncResult result) {
            fileNames retVal = ((WelleLiaWebServiceSoap)(this)).EndGetAttachmentNames(result);
            return new object[] {
                    retVal};
        }
        /// <summary>
        /// Completion callback for GetAttachmentNamesAsync.
        /// </summary>
        private void OnGetAttachmentNamesCompleted(object state) {
            if ((this.GetAttachmentNamesCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetAttachmentNamesCompleted(this, new GetAttachmentNamesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void GetAttachmentNamesAsync(int type, int objectId, int batchId, int projectId) {
            this.GetAttachmentNamesAsync(type, objectId, batchId, projectId, null);
        }

        /// <summary>
        /// Event-based GetAttachmentNames; GetAttachmentNamesCompleted carries the fileNames or the
        /// error.
        /// </summary>
        public void GetAttachmentNamesAsync(int type, int objectId, int batchId, int projectId, object userState) {
            if ((this.onBeginGetAttachmentNamesDelegate == null)) {
                this.onBeginGetAttachmentNamesDelegate = new BeginOperationDelegate(this.OnBeginGetAttachmentNames);
            }
            if ((this.onEndGetAttachmentNamesDelegate == null)) {
                this.onEndGetAttachmentNamesDelegate = new EndOperationDelegate(this.OnEndGetAttachmentNames);
            }
            if ((this.onGetAttachmentNamesCompletedDelegate == null)) {
                this.onGetAttachmentNamesCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetAttachmentNamesCompleted);
            }
            // Four values boxed in parameter order.
            base.InvokeAsync(this.onBeginGetAttachmentNamesDelegate, new object[] {
                        type,
                        objectId,
                        batchId,
                        projectId}, this.onEndGetAttachmentNamesDelegate, this.onGetAttachmentNamesCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginGetAttachmentNamesDelegate;

        private EndOperationDelegate onEndGetAttachmentNamesDelegate;

        private System.Threading.SendOrPostCallback onGetAttachmentNamesCompletedDelegate;
        /// <summary>
        /// Raised when GetAttachmentNamesAsync completes.
        /// </summary>
        public event System.EventHandler<GetAttachmentNamesCompletedEventArgs> GetAttachmentNamesCompleted;

        /// <summary>
        /// WriteToLog sends a long clientTime and a records object. The long is passed through
        /// without conversion; what time base it uses is set by the caller.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginWriteToLog(long clientTime, records records, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginWriteToLog(clientTime, records, callback, asyncState);
        }
        /// <summary>
        /// A void End for WriteToLog.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void WelleLiaWebServiceSoap.EndWriteToLog(System.IAsyncResult result) {
            base.Channel.EndWriteToLog(result);
        }

        /// <summary>
        /// GetAvailableTasks forwards a caller-built request wrapper.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetAvailableTasks(GetAvailableTasksRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetAvailableTasks(request, callback, asyncState);
        }
        /// <summary>
        /// Returns the GetAvailableTasksResponse wrapper.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetAvailableTasksResponse WelleLiaWebServiceSoap.EndGetAvailableTasks(System.IAsyncResult result) {
            return base.Channel.EndGetAvailableTasks(result);
        }

        /// <summary>
        /// GetAvailableTasksByStageId forwards a caller-built request wrapper and returns its
        /// response through EndGetAvailableTasksByStageId.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetAvailableTasksByStageId(GetAvailableTasksByStageIdRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetAvailableTasksByStageId(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetAvailableTasksByStageIdResponse WelleLiaWebServiceSoap.EndGetAvailableTasksByStageId(System.IAsyncResult result) {
            return base.Channel.EndGetAvailableTasksByStageId(result);
        }

        /// <summary>
        /// GetTaskInfo forwards a caller-built request wrapper and returns its response through
        /// EndGetTaskInfo.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetTaskInfo(GetTaskInfoRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetTaskInfo(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetTaskInfoResponse WelleLiaWebServiceSoap.EndGetTaskInfo(System.IAsyncResult result) {
            return base.Channel.EndGetTaskInfo(result);
        }

        /// <summary>
        /// Wrapper-based Begin for GetTaskInfoExt; the private overload below builds it from a
        /// taskId.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetTaskInfoExt(GetTaskInfoExtRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetTaskInfoExt(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetTaskInfoExtResponse WelleLiaWebServiceSoap.EndGetTaskInfoExt(System.IAsyncResult result) {
            return base.Channel.EndGetTaskInfoExt(result);
        }
        /// <summary>
        /// Builds GetTaskInfoExtRequest from a single taskId.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetTaskInfoExt(int taskId, System.AsyncCallback callback, object asyncState) {
            GetTaskInfoExtRequest inValue = new GetTaskInfoExtRequest();
            inValue.Body = new GetTaskInfoExtRequestBody();
            inValue.Body.taskId = taskId;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetTaskInfoExt(inValue, callback, asyncState);
        }
        /// <summary>
        /// Unwraps the TaskExt payload from the response body.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private TaskExt EndGetTaskInfoExt(System.IAsyncResult result) {
            GetTaskInfoExtResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetTaskInfoExt(result);
            return retVal.Body.@return;
        }
        /// <summary>
        /// Begin delegate for GetTaskInfoExtAsync; taskId is at index 0.
        /// </summary>
        private System.IAsyncResult OnBeginGetTaskInfoExt(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int taskId = ((int)(inValues[0]));
            return this.BeginGetTaskInfoExt(taskId, callback, asyncState);
        }
        /// <summary>
        /// Packs the TaskExt at index 0.
        /// </summary>
        private object[] OnEndGetTaskInfoExt(System.IAsyncResult result) {
            TaskExt retVal = this.EndGetTaskInfoExt(result);
            return new object[] {
                    retVal};
        }
        /// <summary>
        /// Completion callback for GetTaskInfoExtAsync.
        /// </summary>
        private void OnGetTaskInfoExtCompleted(object state) {
            if ((this.GetTaskInfoExtCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetTaskInfoExtCompleted(this, new GetTaskInfoExtCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void GetTaskInfoExtAsync(int taskId) {
            this.GetTaskInfoExtAsync(taskId, null);
        }

        /// <summary>
        /// Event-based GetTaskInfoExt; GetTaskInfoExtCompleted carries the TaskExt or the error.
        /// </summary>
        public void GetTaskInfoExtAsync(int taskId, object userState) {
            if ((this.onBeginGetTaskInfoExtDelegate == null)) {
                this.onBeginGetTaskInfoExtDelegate = new BeginOperationDelegate(this.OnBeginGetTaskInfoExt);
            }
            if ((this.onEndGetTaskInfoExtDelegate == null)) {
                this.onEndGetTaskInfoExtDelegate = new EndOperationDelegate(this.OnEndGetTaskInfoExt);
            }
            if ((this.onGetTaskInfoExtCompletedDelegate == null)) {
                this.onGetTaskInfoExtCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetTaskInfoExtCompleted);
            }
            base.InvokeAsync(this.onBeginGetTaskInfoExtDelegate, new object[] {
                        taskId}, this.onEndGetTaskInfoExtDelegate, this.onGetTaskInfoExtCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginGetTaskInfoExtDelegate;

        private EndOperationDelegate onEndGetTaskInfoExtDelegate;

        private System.Threading.SendOrPostCallback onGetTaskInfoExtCompletedDelegate;
        /// <summary>
        /// Raised when GetTaskInfoExtAsync completes.
        /// </summary>
        public event System.EventHandler<GetTaskInfoExtCompletedEventArgs> GetTaskInfoExtCompleted;

        /// <summary>
        /// Wrapper-based Begin for CreateTask; the private overload below builds the request from
        /// seven values.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginCreateTask(CreateTaskRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginCreateTask(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        CreateTaskResponse WelleLiaWebServiceSoap.EndCreateTask(System.IAsyncResult result) {
            return base.Channel.EndCreateTask(result);
        }
        /// <summary>
        /// Builds CreateTaskRequest from sessionId, stageExternalId, priority, comment, userId,
        /// docIds and setAsCurrentTask. Four of these are int, so their order at call sites is not
        /// checked by the compiler.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginCreateTask(int sessionId, int stageExternalId, int priority, string comment, int userId, docIds docIds, bool setAsCurrentTask, System.AsyncCallback callback, object asyncState) {
            CreateTaskRequest inValue = new CreateTaskRequest();
            inValue.Body = new CreateTaskRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.stageExternalId = stageExternalId;
            inValue.Body.priority = priority;
            // comment is stored as given; null is sent as null.
            inValue.Body.comment = comment;
            inValue.Body.userId = userId;
            // The docIds object reference is stored, not copied.
            inValue.Body.docIds = docIds;
            // The bool flag goes into the body as is.
            inValue.Body.setAsCurrentTask = setAsCurrentTask;
            return ((WelleLiaWebServiceSoap)(this)).BeginCreateTask(inValue, callback, asyncState);
        }
        /// <summary>
        /// Unwraps the int result of CreateTask from the response body.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private int EndCreateTask(System.IAsyncResult result) {
            CreateTaskResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndCreateTask(result);
            // Returns the body's return field; its meaning is set by the service.
            return retVal.Body.@return;
        }
        /// <summary>
        /// Begin delegate for CreateTaskAsync. It reads seven slots: 0 sessionId, 1
        /// stageExternalId, 2 priority, 3 comment, 4 userId, 5 docIds, 6 setAsCurrentTask.
        /// </summary>
        private System.IAsyncResult OnBeginCreateTask(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int stageExternalId = ((int)(inValues[1]));
            int priority = ((int)(inValues[2]));
            string comment = ((string)(inValues[3]));
            int userId = ((int)(inValues[4]));
            // A reference cast for docIds; null passes through.
            docIds docIds = ((docIds)(inValues[5]));
            // Unboxes the flag. The element must have been boxed from a bool, which
            // CreateTaskAsync guarantees by its parameter type.
            bool setAsCurrentTask = ((bool)(inValues[6]));
            return this.BeginCreateTask(sessionId, stageExternalId, priority, comment, userId, docIds, setAsCurrentTask, callback, asyncState);
        }
        /// <summary>
        /// Boxes the int result at index 0 for CreateTaskCompletedEventArgs.
        /// </summary>
        private object[] OnEndCreateTask(System.IAsyncResult result) {
            int retVal = this.EndCreateTask(result);
            return new object[] {
                    retVal};
        }
        /// <summary>
        /// Completion callback for CreateTaskAsync.
        /// </summary>
        private void OnCreateTaskCompleted(object state) {
            if ((this.CreateTaskCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.CreateTaskCompleted(this, new CreateTaskCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void CreateTaskAsync(int sessionId, int stageExternalId, int priority, string comment, int userId, docIds docIds, bool setAsCurrentTask) {
            this.CreateTaskAsync(sessionId, stageExternalId, priority, comment, userId, docIds, setAsCurrentTask, null);
        }

        /// <summary>
        /// Event-based CreateTask; CreateTaskCompleted carries the int result or the error.
        /// </summary>
        public void CreateTaskAsync(int sessionId, int stageExternalId, int priority, string comment, int userId, docIds docIds, bool setAsCurrentTask, object userState) {
            if ((this.onBeginCreateTaskDelegate == null)) {
                this.onBeginCreateTaskDelegate = new BeginOperationDelegate(this.OnBeginCreateTask);
            }
            if ((this.onEndCreateTaskDelegate == null)) {
                this.onEndCreateTaskDelegate = new EndOperationDelegate(this.OnEndCreateTask);
            }
            if ((this.onCreateTaskCompletedDelegate == null)) {
                this.onCreateTaskCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnCreateTaskCompleted);
            }
            // Seven values boxed in parameter order; OnBeginCreateTask reads them back by the same
            // indices 0 to 6.
            base.InvokeAsync(this.onBeginCreateTaskDelegate, new object[] {
                        sessionId,
                        stageExternalId,
                        priority,
                        comment,
                        userId,
                        docIds,
                        setAsCurrentTask}, this.onEndCreateTaskDelegate, this.onCreateTaskCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginCreateTaskDelegate;

        private EndOperationDelegate onEndCreateTaskDelegate;

        private System.Threading.SendOrPostCallback onCreateTaskCompletedDelegate;
        /// <summary>
        /// Raised when CreateTaskAsync completes.
        /// </summary>
        public event System.EventHandler<CreateTaskCompletedEventArgs> CreateTaskCompleted;

        /// <summary>
        /// OpenTask sends sessionId then taskId.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginOpenTask(int sessionId, int taskId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginOpenTask(sessionId, taskId, callback, asyncState);
        }
        /// <summary>
        /// Returns the bool reply for OpenTask.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        bool WelleLiaWebServiceSoap.EndOpenTask(System.IAsyncResult result) {
            return base.Channel.EndOpenTask(result);
        }
        /// <summary>
        /// Begin delegate for OpenTaskAsync: index 0 is sessionId and index 1 is taskId.
        /// </summary>
        private System.IAsyncResult OnBeginOpenTask(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int taskId = ((int)(inValues[1]));
            return ((WelleLiaWebServiceSoap)(this)).BeginOpenTask(sessionId, taskId, callback, asyncState);
        }
        /// <summary>
        /// Boxes the bool result at index 0.
        /// </summary>
        private object[] OnEndOpenTask(System.IAsyncResult result) {
            bool retVal = ((WelleLiaWebServiceSoap)(this)).EndOpenTask(result);
            return new object[] {
                    retVal};
        }
        /// <summary>
        /// Completion callback for OpenTaskAsync.
        /// </summary>
        private void OnOpenTaskCompleted(object state) {
            if ((this.OpenTaskCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.OpenTaskCompleted(this, new OpenTaskCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void OpenTaskAsync(int sessionId, int taskId) {
            this.OpenTaskAsync(sessionId, taskId, null);
        }

        /// <summary>
        /// Event-based OpenTask; OpenTaskCompleted carries the bool or the error.
        /// </summary>
        public void OpenTaskAsync(int sessionId, int taskId, object userState) {
            if ((this.onBeginOpenTaskDelegate == null)) {
                this.onBeginOpenTaskDelegate = new BeginOperationDelegate(this.OnBeginOpenTask);
            }
            if ((this.onEndOpenTaskDelegate == null)) {
                this.onEndOpenTaskDelegate = new EndOperationDelegate(this.OnEndOpenTask);
            }
            if ((this.onOpenTaskCompletedDelegate == null)) {
                this.onOpenTaskCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnOpenTaskCompleted);
            }
            // sessionId then taskId, the order OnBeginOpenTask reads.
            base.InvokeAsync(this.onBeginOpenTaskDelegate, new object[] {
                        sessionId,
                        taskId}, this.onEndOpenTaskDelegate, this.onOpenTaskCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginOpenTaskDelegate;

        private EndOperationDelegate onEndOpenTaskDelegate;

        private System.Threading.SendOrPostCallback onOpenTaskCompletedDelegate;
        /// <summary>
        /// Raised when OpenTaskAsync completes.
        /// </summary>
        public event System.EventHandler<OpenTaskCompletedEventArgs> OpenTaskCompleted;

        /// <summary>
        /// GetTask sends sessionId, projectId, stageType and the onlyPreprocessedTasks flag.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetTask(int sessionId, int projectId, int stageType, bool onlyPreprocessedTasks, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetTask(sessionId, projectId, stageType, onlyPreprocessedTasks, callback, asyncState);
        }
        /// <summary>
        /// Returns the int reply of GetTask.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        int WelleLiaWebServiceSoap.EndGetTask(System.IAsyncResult result) {
            return base.Channel.EndGetTask(result);
        }

        /// <summary>
        /// GetTaskByStageId replaces the stageType int with a stageIds object and otherwise mirrors
        /// GetTask.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetTaskByStageId(int sessionId, int projectId, stageIds stageIds, bool onlyPreprocessedTasks, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetTaskByStageId(sessionId, projectId, stageIds, onlyPreprocessedTasks, callback, asyncState);
        }
        /// <summary>
        /// Returns the int reply of GetTaskByStageId.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        int WelleLiaWebServiceSoap.EndGetTaskByStageId(System.IAsyncResult result) {
            return base.Channel.EndGetTaskByStageId(result);
        }

        /// <summary>
        /// GetCurrentTask takes only a sessionId.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetCurrentTask(int sessionId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetCurrentTask(sessionId, callback, asyncState);
        }
        /// <summary>
        /// Returns the int reply of GetCurrentTask.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        int WelleLiaWebServiceSoap.EndGetCurrentTask(System.IAsyncResult result) {
            return base.Channel.EndGetCurrentTask(result);
        }

        /// <summary>
        /// Wrapper-based Begin for GetTaskDocuments; the private overload below builds it from a
        /// taskId.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetTaskDocuments(GetTaskDocumentsRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetTaskDocuments(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetTaskDocumentsResponse WelleLiaWebServiceSoap.EndGetTaskDocuments(System.IAsyncResult result) {
            return base.Channel.EndGetTaskDocuments(result);
        }
        /// <summary>
        /// Builds GetTaskDocumentsRequest from a taskId.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetTaskDocuments(int taskId, System.AsyncCallback callback, object asyncState) {
            GetTaskDocumentsRequest inValue = new GetTaskDocumentsRequest();
            inValue.Body = new GetTaskDocumentsRequestBody();
            inValue.Body.taskId = taskId;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetTaskDocuments(inValue, callback, asyncState);
        }
        /// <summary>
        /// Unwraps the TaskDocumentList from the response body.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private TaskDocumentList EndGetTaskDocuments(System.IAsyncResult result) {
            GetTaskDocumentsResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetTaskDocuments(result);
            return retVal.Body.@return;
        }
        /// <summary>
        /// Begin delegate for GetTaskDocumentsAsync; taskId is at index 0.
        /// </summary>
        private System.IAsyncResult OnBeginGetTaskDocuments(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int taskId = ((int)(inValues[0]));
            return this.BeginGetTaskDocuments(taskId, callback, asyncState);
        }
        /// <summary>
        /// Packs the TaskDocumentList at index 0.
        /// </summary>
        private object[] OnEndGetTaskDocuments(System.IAsyncResult result) {
            TaskDocumentList retVal = this.EndGetTaskDocuments(result);
            return new object[] {
                    retVal};
        }
        /// <summary>
        /// Completion callback for GetTaskDocumentsAsync.
        /// </summary>
        private void OnGetTaskDocumentsCompleted(object state) {
            if ((this.GetTaskDocumentsCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetTaskDocumentsCompleted(this, new GetTaskDocumentsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void GetTaskDocumentsAsync(int taskId) {
            this.GetTaskDocumentsAsync(taskId, null);
        }

        /// <summary>
        /// Event-based GetTaskDocuments; GetTaskDocumentsCompleted carries the list or the error.
        /// </summary>
        public void GetTaskDocumentsAsync(int taskId, object userState) {
            if ((this.onBeginGetTaskDocumentsDelegate == null)) {
                this.onBeginGetTaskDocumentsDelegate = new BeginOperationDelegate(this.OnBeginGetTaskDocuments);
            }
            if ((this.onEndGetTaskDocumentsDelegate == null)) {
                this.onEndGetTaskDocumentsDelegate = new EndOperationDelegate(this.OnEndGetTaskDocuments);
            }
            if ((this.onGetTaskDocumentsCompletedDelegate == null)) {
                this.onGetTaskDocumentsCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetTaskDocumentsCompleted);
            }
            base.InvokeAsync(this.onBeginGetTaskDocumentsDelegate, new object[] {
                        taskId}, this.onEndGetTaskDocumentsDelegate, this.onGetTaskDocumentsCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginGetTaskDocumentsDelegate;

        private EndOperationDelegate onEndGetTaskDocumentsDelegate;

        private System.Threading.SendOrPostCallback onGetTaskDocumentsCompletedDelegate;
        /// <summary>
        /// Raised when GetTaskDocumentsAsync completes.
        /// </summary>
        public event System.EventHandler<GetTaskDocumentsCompletedEventArgs> GetTaskDocumentsCompleted;

        /// <summary>
        /// CloseTask sends sessionId then taskId and returns nothing.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginCloseTask(int sessionId, int taskId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginCloseTask(sessionId, taskId, callback, asyncState);
        }
        /// <summary>
        /// A void End for CloseTask.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void WelleLiaWebServiceSoap.EndCloseTask(System.IAsyncResult result) {
            base.Channel.EndCloseTask(result);
        }

        /// <summary>
        /// CloseTaskEx adds a stageType int after sessionId and taskId.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginCloseTaskEx(int sessionId, int taskId, int stageType, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginCloseTaskEx(sessionId, taskId, stageType, callback, asyncState);
        }
        /// <summary>
        /// A void End for CloseTaskEx.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void WelleLiaWebServiceSoap.EndCloseTaskEx(System.IAsyncResult result) {
            base.Channel.EndCloseTaskEx(result);
        }
        /// <summary>
        /// Begin delegate for CloseTaskExAsync. Indices 0, 1 and 2 are sessionId, taskId and
        /// stageType.
        /// </summary>
        private System.IAsyncResult OnBeginCloseTaskEx(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int taskId = ((int)(inValues[1]));
            int stageType = ((int)(inValues[2]));
            return ((WelleLiaWebServiceSoap)(this)).BeginCloseTaskEx(sessionId, taskId, stageType, callback, asyncState);
        }
        /// <summary>
        /// Completes CloseTaskEx through the interface member.
        /// </summary>
        private object[] OnEndCloseTaskEx(System.IAsyncResult result) {
            ((WelleLiaWebServiceSoap)(this)).EndCloseTaskEx(result);
            // A null result, matching the plain AsyncCompletedEventArgs for this event.
            return null;
        }
        /// <summary>
        /// Completion callback for CloseTaskExAsync.
        /// </summary>
        private void OnCloseTaskExCompleted(object state) {
            if ((this.CloseTaskExCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.CloseTaskExCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void CloseTaskExAsync(int sessionId, int taskId, int stageType) {
            this.CloseTaskExAsync(sessionId, taskId, stageType, null);
        }

        /// <summary>
        /// Event-based CloseTaskEx; CloseTaskExCompleted signals success or e.Error.
        /// </summary>
        public void CloseTaskExAsync(int sessionId, int taskId, int stageType, object userState) {
            if ((this.onBeginCloseTaskExDelegate == null)) {
                this.onBeginCloseTaskExDelegate = new BeginOperationDelegate(this.OnBeginCloseTaskEx);
            }
            if ((this.onEndCloseTaskExDelegate == null)) {
                this.onEndCloseTaskExDelegate = new EndOperationDelegate(this.OnEndCloseTaskEx);
            }
            if ((this.onCloseTaskExCompletedDelegate == null)) {
                this.onCloseTaskExCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnCloseTaskExCompleted);
            }
            // Three ints boxed in parameter order.
            base.InvokeAsync(this.onBeginCloseTaskExDelegate, new object[] {
                        sessionId,
                        taskId,
                        stageType}, this.onEndCloseTaskExDelegate, this.onCloseTaskExCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginCloseTaskExDelegate;

        private EndOperationDelegate onEndCloseTaskExDelegate;

        private System.Threading.SendOrPostCallback onCloseTaskExCompletedDelegate;
        /// <summary>
        /// Raised when CloseTaskExAsync completes.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CloseTaskExCompleted;

        /// <summary>
        /// CancelTask sends sessionId then taskId and returns nothing.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginCancelTask(int sessionId, int taskId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginCancelTask(sessionId, taskId, callback, asyncState);
        }
        /// <summary>
        /// A void End for CancelTask.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void WelleLiaWebServiceSoap.EndCancelTask(System.IAsyncResult result) {
            base.Channel.EndCancelTask(result);
        }
        /// <summary>
        /// Begin delegate for CancelTaskAsync: index 0 is sessionId and index 1 is taskId.
        /// </summary>
        private System.IAsyncResult OnBeginCancelTask(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int taskId = ((int)(inValues[1]));
            return ((WelleLiaWebServiceSoap)(this)).BeginCancelTask(sessionId, taskId, callback, asyncState);
        }
        /// <summary>
        /// Completes CancelTask and returns null for the plain completed args.
        /// </summary>
        private object[] OnEndCancelTask(System.IAsyncResult result) {
            ((WelleLiaWebServiceSoap)(this)).EndCancelTask(result);
            return null;
        }
        /// <summary>
        /// Completion callback for CancelTaskAsync.
        /// </summary>
        private void OnCancelTaskCompleted(object state) {
            if ((this.CancelTaskCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.CancelTaskCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void CancelTaskAsync(int sessionId, int taskId) {
            this.CancelTaskAsync(sessionId, taskId, null);
        }

        /// <summary>
        /// Event-based CancelTask; CancelTaskCompleted signals success or e.Error.
        /// </summary>
        public void CancelTaskAsync(int sessionId, int taskId, object userState) {
            if ((this.onBeginCancelTaskDelegate == null)) {
                this.onBeginCancelTaskDelegate = new BeginOperationDelegate(this.OnBeginCancelTask);
            }
            if ((this.onEndCancelTaskDelegate == null)) {
                this.onEndCancelTaskDelegate = new EndOperationDelegate(this.OnEndCancelTask);
            }
            if ((this.onCancelTaskCompletedDelegate == null)) {
                this.onCancelTaskCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnCancelTaskCompleted);
            }
            base.InvokeAsync(this.onBeginCancelTaskDelegate, new object[] {
                        sessionId,
                        taskId}, this.onEndCancelTaskDelegate, this.onCancelTaskCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginCancelTaskDelegate;

        private EndOperationDelegate onEndCancelTaskDelegate;

        private System.Threading.SendOrPostCallback onCancelTaskCompletedDelegate;
        /// <summary>
        /// Raised when CancelTaskAsync completes.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CancelTaskCompleted;

        /// <summary>
        /// Wrapper-based Begin for PostponeTask; the private overload below builds it from
        /// sessionId, taskId and comment.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginPostponeTask(PostponeTaskRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginPostponeTask(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        PostponeTaskResponse WelleLiaWebServiceSoap.EndPostponeTask(System.IAsyncResult result) {
            return base.Channel.EndPostponeTask(result);
        }
        /// <summary>
        /// Builds PostponeTaskRequest from the three plain values.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginPostponeTask(int sessionId, int taskId, string comment, System.AsyncCallback callback, object asyncState) {
            PostponeTaskRequest inValue = new PostponeTaskRequest();
            inValue.Body = new PostponeTaskRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.taskId = taskId;
            // comment is stored as given; null is sent as null.
            inValue.Body.comment = comment;
            return ((WelleLiaWebServiceSoap)(this)).BeginPostponeTask(inValue, callback, asyncState);
        }
        /// <summary>
        /// Private End for PostponeTask. It completes the call and returns nothing.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private void EndPostponeTask(System.IAsyncResult result) {
            // The response is not used further; calling End still raises any fault.
            PostponeTaskResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndPostponeTask(result);
        }
        /// <summary>
        /// Begin delegate for PostponeTaskAsync: 0 sessionId, 1 taskId, 2 comment.
        /// </summary>
        private System.IAsyncResult OnBeginPostponeTask(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int taskId = ((int)(inValues[1]));
            // The string cast accepts a null element.
            string comment = ((string)(inValues[2]));
            return this.BeginPostponeTask(sessionId, taskId, comment, callback, asyncState);
        }
        /// <summary>
        /// Completes the call and returns null for the plain completed args.
        /// </summary>
        private object[] OnEndPostponeTask(System.IAsyncResult result) {
            this.EndPostponeTask(result);
            return null;
        }
        /// <summary>
        /// Completion callback for PostponeTaskAsync.
        /// </summary>
        private void OnPostponeTaskCompleted(object state) {
            if ((this.PostponeTaskCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.PostponeTaskCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void PostponeTaskAsync(int sessionId, int taskId, string comment) {
            this.PostponeTaskAsync(sessionId, taskId, comment, null);
        }

        /// <summary>
        /// Event-based PostponeTask; PostponeTaskCompleted signals success or e.Error.
        /// </summary>
        public void PostponeTaskAsync(int sessionId, int taskId, string comment, object userState) {
            if ((this.onBeginPostponeTaskDelegate == null)) {
                this.onBeginPostponeTaskDelegate = new BeginOperationDelegate(this.OnBeginPostponeTask);
            }
            if ((this.onEndPostponeTaskDelegate == null)) {
                this.onEndPostponeTaskDelegate = new EndOperationDelegate(this.OnEndPostponeTask);
            }
            if ((this.onPostponeTaskCompletedDelegate == null)) {
                this.onPostponeTaskCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnPostponeTaskCompleted);
            }
            // Three values boxed in parameter order.
            base.InvokeAsync(this.onBeginPostponeTaskDelegate, new object[] {
                        sessionId,
                        taskId,
                        comment}, this.onEndPostponeTaskDelegate, this.onPostponeTaskCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginPostponeTaskDelegate;

        private EndOperationDelegate onEndPostponeTaskDelegate;

        private System.Threading.SendOrPostCallback onPostponeTaskCompletedDelegate;
        /// <summary>
        /// Raised when PostponeTaskAsync completes.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> PostponeTaskCompleted;

        /// <summary>
        /// GetPostponedTasks forwards a caller-built request wrapper and returns its response
        /// through EndGetPostponedTasks.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetPostponedTasks(GetPostponedTasksRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetPostponedTasks(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetPostponedTasksResponse WelleLiaWebServiceSoap.EndGetPostponedTasks(System.IAsyncResult result) {
            return base.Channel.EndGetPostponedTasks(result);
        }

        /// <summary>
        /// SendTaskToException forwards a caller-built request wrapper and returns its response
        /// through EndSendTaskToException.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginSendTaskToException(SendTaskToExceptionRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginSendTaskToException(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        SendTaskToExceptionResponse WelleLiaWebServiceSoap.EndSendTaskToException(System.IAsyncResult result) {
            return base.Channel.EndSendTaskToException(result);
        }

        /// <summary>
        /// SendTask forwards a caller-built request wrapper and returns its response through
        /// EndSendTask.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginSendTask(SendTaskRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginSendTask(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        SendTaskResponse WelleLiaWebServiceSoap.EndSendTask(System.IAsyncResult result) {
            return base.Channel.EndSendTask(result);
        }

        /// <summary>
        /// Wrapper-based Begin for GetNewTicket; the private overload below builds it from
        /// sessionId and stationType.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetNewTicket(GetNewTicketRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetNewTicket(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetNewTicketResponse WelleLiaWebServiceSoap.EndGetNewTicket(System.IAsyncResult result) {
            return base.Channel.EndGetNewTicket(result);
        }
        /// <summary>
        /// Builds GetNewTicketRequest from sessionId and stationType.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetNewTicket(int sessionId, int stationType, System.AsyncCallback callback, object asyncState) {
            GetNewTicketRequest inValue = new GetNewTicketRequest();
            inValue.Body = new GetNewTicketRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.stationType = stationType;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetNewTicket(inValue, callback, asyncState);
        }
        /// <summary>
        /// Private End that splits the response body into two results: the bool return value and a
        /// TicketInfo passed back through the out parameter.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private bool EndGetNewTicket(System.IAsyncResult result, out TicketInfo ticketInfo) {
            // Completes the exchange; a fault is thrown before either value is read.
            GetNewTicketResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetNewTicket(result);
            // The out parameter is assigned from the body before the return, so the caller gets
            // both values from one reply.
            ticketInfo = retVal.Body.ticketInfo;
            // The bool comes from the body's return field.
            return retVal.Body.@return;
        }
        /// <summary>
        /// Begin delegate for GetNewTicketAsync: index 0 is sessionId and index 1 is stationType.
        /// </summary>
        private System.IAsyncResult OnBeginGetNewTicket(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int stationType = ((int)(inValues[1]));
            return this.BeginGetNewTicket(sessionId, stationType, callback, asyncState);
        }
        /// <summary>
        /// End delegate that collects both outputs into one results array.
        /// </summary>
        private object[] OnEndGetNewTicket(System.IAsyncResult result) {
            // The local receives the out value; C# requires the End call to assign it before use.
            TicketInfo ticketInfo;
            // Returns the bool while filling ticketInfo through out.
            bool retVal = this.EndGetNewTicket(result, out ticketInfo);
            // The order is fixed: index 0 is ticketInfo and index 1 is the bool.
            // GetNewTicketCompletedEventArgs receives this array unchanged as its results.
            return new object[] {
                    ticketInfo, retVal};
        }
        /// <summary>
        /// Completion callback for GetNewTicketAsync.
        /// </summary>
        private void OnGetNewTicketCompleted(object state) {
            if ((this.GetNewTicketCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetNewTicketCompleted(this, new GetNewTicketCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void GetNewTicketAsync(int sessionId, int stationType) {
            this.GetNewTicketAsync(sessionId, stationType, null);
        }

        /// <summary>
        /// Event-based GetNewTicket; GetNewTicketCompleted carries the TicketInfo and bool pair or
        /// the error.
        /// </summary>
        public void GetNewTicketAsync(int sessionId, int stationType, object userState) {
            if ((this.onBeginGetNewTicketDelegate == null)) {
                this.onBeginGetNewTicketDelegate = new BeginOperationDelegate(this.OnBeginGetNewTicket);
            }
            if ((this.onEndGetNewTicketDelegate == null)) {
                this.onEndGetNewTicketDelegate = new EndOperationDelegate(this.OnEndGetNewTicket);
            }
            if ((this.onGetNewTicketCompletedDelegate == null)) {
                this.onGetNewTicketCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetNewTicketCompleted);
            }
            // sessionId then stationType, the order OnBeginGetNewTicket reads.
            base.InvokeAsync(this.onBeginGetNewTicketDelegate, new object[] {
                        sessionId,
                        stationType}, this.onEndGetNewTicketDelegate, this.onGetNewTicketCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginGetNewTicketDelegate;

        private EndOperationDelegate onEndGetNewTicketDelegate;

        private System.Threading.SendOrPostCallback onGetNewTicketCompletedDelegate;
        /// <summary>
        /// Raised when GetNewTicketAsync completes.
        /// </summary>
        public event System.EventHandler<GetNewTicketCompletedEventArgs> GetNewTicketCompleted;

        /// <summary>
        /// Wrapper-based Begin for UpdateTicket; the private overload below builds it from
        /// sessionId and ticketId.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginUpdateTicket(UpdateTicketRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginUpdateTicket(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        UpdateTicketResponse WelleLiaWebServiceSoap.EndUpdateTicket(System.IAsyncResult result) {
            return base.Channel.EndUpdateTicket(result);
        }
        /// <summary>
        /// Builds UpdateTicketRequest from sessionId and ticketId.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginUpdateTicket(int sessionId, int ticketId, System.AsyncCallback callback, object asyncState) {
            UpdateTicketRequest inValue = new UpdateTicketRequest();
            inValue.Body = new UpdateTicketRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.ticketId = ticketId;
            return ((WelleLiaWebServiceSoap)(this)).BeginUpdateTicket(inValue, callback, asyncState);
        }
        /// <summary>
        /// Same split as EndGetNewTicket: a bool return and a TicketInfo out value from one
        /// response body.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private bool EndUpdateTicket(System.IAsyncResult result, out TicketInfo ticketInfo) {
            UpdateTicketResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndUpdateTicket(result);
            ticketInfo = retVal.Body.ticketInfo;
            return retVal.Body.@return;
        }
        /// <summary>
        /// Begin delegate for UpdateTicketAsync: index 0 is sessionId and index 1 is ticketId.
        /// </summary>
        private System.IAsyncResult OnBeginUpdateTicket(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int ticketId = ((int)(inValues[1]));
            return this.BeginUpdateTicket(sessionId, ticketId, callback, asyncState);
        }
        /// <summary>
        /// Collects the TicketInfo and the bool into one results array.
        /// </summary>
        private object[] OnEndUpdateTicket(System.IAsyncResult result) {
            TicketInfo ticketInfo;
            bool retVal = this.EndUpdateTicket(result, out ticketInfo);
            // ticketInfo at index 0 and the bool at index 1, the same layout as GetNewTicket.
            return new object[] {
                    ticketInfo, retVal};
        }
        /// <summary>
        /// Completion callback for UpdateTicketAsync.
        /// </summary>
        private void OnUpdateTicketCompleted(object state) {
            if ((this.UpdateTicketCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.UpdateTicketCompleted(this, new UpdateTicketCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void UpdateTicketAsync(int sessionId, int ticketId) {
            this.UpdateTicketAsync(sessionId, ticketId, null);
        }

        /// <summary>
        /// Event-based UpdateTicket; UpdateTicketCompleted carries both outputs or the error.
        /// </summary>
        public void UpdateTicketAsync(int sessionId, int ticketId, object userState) {
            if ((this.onBeginUpdateTicketDelegate == null)) {
                this.onBeginUpdateTicketDelegate = new BeginOperationDelegate(this.OnBeginUpdateTicket);
            }
            if ((this.onEndUpdateTicketDelegate == null)) {
                this.onEndUpdateTicketDelegate = new EndOperationDelegate(this.OnEndUpdateTicket);
            }
            if ((this.onUpdateTicketCompletedDelegate == null)) {
                this.onUpdateTicketCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnUpdateTicketCompleted);
            }
            base.InvokeAsync(this.onBeginUpdateTicketDelegate, new object[] {
                        sessionId,
                        ticketId}, this.onEndUpdateTicketDelegate, this.onUpdateTicketCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginUpdateTicketDelegate;

        private EndOperationDelegate onEndUpdateTicketDelegate;

        private System.Threading.SendOrPostCallback onUpdateTicketCompletedDelegate;
        /// <summary>
        /// Raised when UpdateTicketAsync completes.
        /// </summary>
        public event System.EventHandler<UpdateTicketCompletedEventArgs> UpdateTicketCompleted;

        /// <summary>
        /// ReleaseTicket sends sessionId then ticketId and returns nothing.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginReleaseTicket(int sessionId, int ticketId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginReleaseTicket(sessionId, ticketId, callback, asyncState);
        }
        /// <summary>
        /// A void End for ReleaseTicket.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void WelleLiaWebServiceSoap.EndReleaseTicket(System.IAsyncResult result) {
            base.Channel.EndReleaseTicket(result);
        }

        /// <summary>
        /// HasRightsForBatchType sends four ints: sessionId, projectId, batchTypeId and roleType.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginHasRightsForBatchType(int sessionId, int projectId, int batchTypeId, int roleType, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginHasRightsForBatchType(sessionId, projectId, batchTypeId, roleType, callback, asyncState);
        }
        /// <summary>
        /// Returns the bool reply. A communication failure throws instead of producing false.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        bool WelleLiaWebServiceSoap.EndHasRightsForBatchType(System.IAsyncResult result) {
            return base.Channel.EndHasRightsForBatchType(result);
        }

        /// <summary>
        /// Wrapper-based Begin for GetSettingValue; the private overload below builds it from four
        /// values.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetSettingValue(GetSettingValueRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetSettingValue(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetSettingValueResponse WelleLiaWebServiceSoap.EndGetSettingValue(System.IAsyncResult result) {
            return base.Channel.EndGetSettingValue(result);
        }
        /// <summary>
        /// Builds GetSettingValueRequest from userId, projectId, batchTypeId and settingName.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetSettingValue(int userId, int projectId, int batchTypeId, string settingName, System.AsyncCallback callback, object asyncState) {
            GetSettingValueRequest inValue = new GetSettingValueRequest();
            inValue.Body = new GetSettingValueRequestBody();
            inValue.Body.userId = userId;
            inValue.Body.projectId = projectId;
            inValue.Body.batchTypeId = batchTypeId;
            // settingName is stored as given; null is sent as null.
            inValue.Body.settingName = settingName;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetSettingValue(inValue, callback, asyncState);
        }
        /// <summary>
        /// Unwraps the string setting value from the response body.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private string EndGetSettingValue(System.IAsyncResult result) {
            GetSettingValueResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetSettingValue(result);
            // The string is returned as received and may be null if the reply carries none.
            return retVal.Body.@return;
        }
        /// <summary>
        /// Begin delegate for GetSettingValueAsync: 0 userId, 1 projectId, 2 batchTypeId, 3
        /// settingName.
        /// </summary>
        private System.IAsyncResult OnBeginGetSettingValue(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int userId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            int batchTypeId = ((int)(inValues[2]));
            string settingName = ((string)(inValues[3]));
            return this.BeginGetSettingValue(userId, projectId, batchTypeId, settingName, callback, asyncState);
        }
        /// <summary>
        /// Packs the string result at index 0.
        /// </summary>
        private object[] OnEndGetSettingValue(System.IAsyncResult result) {
            string retVal = this.EndGetSettingValue(result);
            return new object[] {
                    retVal};
        }
        /// <summary>
        /// Completion callback for GetSettingValueAsync.
        /// </summary>
        private void OnGetSettingValueCompleted(object state) {
            if ((this.GetSettingValueCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetSettingValueCompleted(this, new GetSettingValueCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void GetSettingValueAsync(int userId, int projectId, int batchTypeId, string settingName) {
            this.GetSettingValueAsync(userId, projectId, batchTypeId, settingName, null);
        }

        /// <summary>
        /// Event-based GetSettingValue; GetSettingValueCompleted carries the string or the error.
        /// </summary>
        public void GetSettingValueAsync(int userId, int projectId, int batchTypeId, string settingName, object userState) {
            if ((this.onBeginGetSettingValueDelegate == null)) {
                this.onBeginGetSettingValueDelegate = new BeginOperationDelegate(this.OnBeginGetSettingValue);
            }
            if ((this.onEndGetSettingValueDelegate == null)) {
                this.onEndGetSettingValueDelegate = new EndOperationDelegate(this.OnEndGetSettingValue);
            }
            if ((this.onGetSettingValueCompletedDelegate == null)) {
                this.onGetSettingValueCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetSettingValueCompleted);
            }
            // Four values boxed in parameter order.
            base.InvokeAsync(this.onBeginGetSettingValueDelegate, new object[] {
                        userId,
                        projectId,
                        batchTypeId,
                        settingName}, this.onEndGetSettingValueDelegate, this.onGetSettingValueCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginGetSettingValueDelegate;

        private EndOperationDelegate onEndGetSettingValueDelegate;

        private System.Threading.SendOrPostCallback onGetSettingValueCompletedDelegate;
        /// <summary>
        /// Raised when GetSettingValueAsync completes.
        /// </summary>
        public event System.EventHandler<GetSettingValueCompletedEventArgs> GetSettingValueCompleted;

        /// <summary>
        /// Wrapper-based Begin for SetSettingValue; the private overload below builds it from five
        /// values.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginSetSettingValue(SetSettingValueRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginSetSettingValue(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        SetSettingValueResponse WelleLiaWebServiceSoap.EndSetSettingValue(System.IAsyncResult result) {
            return base.Channel.EndSetSettingValue(result);
        }
        /// <summary>
        /// Builds SetSettingValueRequest with the same keys as GetSettingValue plus the
        /// settingValue to store.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginSetSettingValue(int userId, int projectId, int batchTypeId, string settingName, string settingValue, System.AsyncCallback callback, object asyncState) {
            SetSettingValueRequest inValue = new SetSettingValueRequest();
            inValue.Body = new SetSettingValueRequestBody();
            inValue.Body.userId = userId;
            inValue.Body.projectId = projectId;
            inValue.Body.batchTypeId = batchTypeId;
            inValue.Body.settingName = settingName;
            // settingValue is stored as given; a null value is sent as null.
            inValue.Body.settingValue = settingValue;
            return ((WelleLiaWebServiceSoap)(this)).BeginSetSettingValue(inValue, callback, asyncState);
        }
        /// <summary>
        /// Private End for SetSettingValue. It completes the call without returning a value.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private void EndSetSettingValue(System.IAsyncResult result) {
            // The response is not used; calling End still raises any fault.
            SetSettingValueResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndSetSettingValue(result);
        }
        /// <summary>
        /// Begin delegate for SetSettingValueAsync: indices 0 to 2 are ids, 3 is settingName and 4
        /// is settingValue.
        /// </summary>
        private System.IAsyncResult OnBeginSetSettingValue(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int userId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            int batchTypeId = ((int)(inValues[2]));
            string settingName = ((string)(inValues[3]));
            // Both strings come from adjacent slots, so swapping them in the array would not fail
            // a cast and would send the name as the value.
            string settingValue = ((string)(inValues[4]));
            return this.BeginSetSettingValue(userId, projectId, batchTypeId, settingName, settingValue, callback, asyncState);
        }
        /// <summary>
        /// Completes the call and returns null for the plain completed args.
        /// </summary>
        private object[] OnEndSetSettingValue(System.IAsyncResult result) {
            this.EndSetSettingValue(result);
            return null;
        }
        /// <summary>
        /// Completion callback for SetSettingValueAsync.
        /// </summary>
        private void OnSetSettingValueCompleted(object state) {
            if ((this.SetSettingValueCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.SetSettingValueCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        /// <summary>
        /// Overload with null userState.
        /// </summary>
        public void SetSettingValueAsync(int userId, int projectId, int batchTypeId, string settingName, string settingValue) {
            this.SetSettingValueAsync(userId, projectId, batchTypeId, settingName, settingValue, null);
        }

        /// <summary>
        /// Event-based SetSettingValue; SetSettingValueCompleted signals success or e.Error.
        /// </summary>
        public void SetSettingValueAsync(int userId, int projectId, int batchTypeId, string settingName, string settingValue, object userState) {
            if ((this.onBeginSetSettingValueDelegate == null)) {
                this.onBeginSetSettingValueDelegate = new BeginOperationDelegate(this.OnBeginSetSettingValue);
            }
            if ((this.onEndSetSettingValueDelegate == null)) {
                this.onEndSetSettingValueDelegate = new EndOperationDelegate(this.OnEndSetSettingValue);
            }
            if ((this.onSetSettingValueCompletedDelegate == null)) {
                this.onSetSettingValueCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnSetSettingValueCompleted);
            }
            // Five values boxed in parameter order, with settingName before settingValue.
            base.InvokeAsync(this.onBeginSetSettingValueDelegate, new object[] {
                        userId,
                        projectId,
                        batchTypeId,
                        settingName,
                        settingValue}, this.onEndSetSettingValueDelegate, this.onSetSettingValueCompletedDelegate, userState);
        }
        private BeginOperationDelegate onBeginSetSettingValueDelegate;

        private EndOperationDelegate onEndSetSettingValueDelegate;

        private System.Threading.SendOrPostCallback onSetSettingValueCompletedDelegate;
        /// <summary>
        /// Raised when SetSettingValueAsync completes.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SetSettingValueCompleted;

        /// <summary>
        /// FindUser forwards a caller-built request wrapper and returns its response through
        /// EndFindUser.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginFindUser(FindUserRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginFindUser(request, callback, asyncState);
        }
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        FindUserResponse WelleLiaWebServiceSoap.EndFindUser(System.IAsyncResult result) {
            return base.Channel.EndFindUser(result);
        }

        /// <summary>
        /// AddUserIfNotExist takes no operation arguments.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginAddUserIfNotExist(System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginAddUserIfNotExist(callback, asyncState);
        }
        /// <summary>
        /// Returns the int reply of AddUserIfNotExist.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        int WelleLiaWebServiceSoap.EndAddUserIfNotExist(System.IAsyncResult result) {
            return base.Channel.EndAddUserIfNotExist(result);
        }
        /// <summary>
        /// Begin delegate shape for AddUserIfNotExist; inValues is not read, because the operation
        /// has no arguments.
        /// </summary>
        private System.IAsyncResult OnBeginAddUserIfNotExist(object[] inValues, System.AsyncCallback callback, object asyncState) {
            return ((WelleLiaWebServiceSoap)(this)).BeginAddUserIfNotExist(callback, asyncState);
        }
        /// <summary>
        /// Boxes the int result at index 0.
        /// </summary>
        private object[] OnEndAddUserIfNotExist(System.IAsyncResult result) {
            int retVal = ((WelleLiaWebServiceSoap)(this)).EndAddUserIfNotExist(result);
            return new object[] {
                    retVal};
        }
        private BeginOperationDelegate onBeginAddUserIfNotExistDelegate;

        private EndOperationDelegate onEndAddUserIfNotExistDelegate;

        private System.Threading.SendOrPostCallback onAddUserIfNotExistCompletedDelegate;
        public event System.EventHandler<AddUserIfNotExistCompletedEventArgs> AddUserIfNotExistCompleted;

        private BeginOperationDelegate onBeginGetUserDelegate;

        private EndOperationDelegate onEndGetUserDelegate;

        private System.Threading.SendOrPostCallback onGetUserCompletedDelegate;
        public event System.EventHandler<GetUserCompletedEventArgs> GetUserCompleted;

        private BeginOperationDelegate onBeginGetUsersDelegate;

        private EndOperationDelegate onEndGetUsersDelegate;

        private System.Threading.SendOrPostCallback onGetUsersCompletedDelegate;
        public event System.EventHandler<GetUsersCompletedEventArgs> GetUsersCompleted;

        private BeginOperationDelegate onBeginGetAvailableUsersDelegate;

        private EndOperationDelegate onEndGetAvailableUsersDelegate;

        private System.Threading.SendOrPostCallback onGetAvailableUsersCompletedDelegate;
        public event System.EventHandler<GetAvailableUsersCompletedEventArgs> GetAvailableUsersCompleted;

        private BeginOperationDelegate onBeginCreateRequestDelegate;

        private EndOperationDelegate onEndCreateRequestDelegate;

        private System.Threading.SendOrPostCallback onCreateRequestCompletedDelegate;
        public event System.EventHandler<CreateRequestCompletedEventArgs> CreateRequestCompleted;

        private BeginOperationDelegate onBeginDeleteRequestDelegate;

        private EndOperationDelegate onEndDeleteRequestDelegate;

        private System.Threading.SendOrPostCallback onDeleteRequestCompletedDelegate;
        /// <summary>
        /// The event uses plain AsyncCompletedEventArgs, which matches the void EndDeleteRequest in
        /// the channel class below.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> DeleteRequestCompleted;

        private BeginOperationDelegate onBeginGetRequestStatusDelegate;

        private EndOperationDelegate onEndGetRequestStatusDelegate;

        private System.Threading.SendOrPostCallback onGetRequestStatusCompletedDelegate;
        /// <summary>
        /// The typed args go with an operation whose channel End returns an int status.
        /// </summary>
        public event System.EventHandler<GetRequestStatusCompletedEventArgs> GetRequestStatusCompleted;

        private BeginOperationDelegate onBeginSetRequestStatusDelegate;

        private EndOperationDelegate onEndSetRequestStatusDelegate;

        private System.Threading.SendOrPostCallback onSetRequestStatusCompletedDelegate;
        /// <summary>
        /// Plain AsyncCompletedEventArgs, which matches the void EndSetRequestStatus in the channel
        /// class.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SetRequestStatusCompleted;

        private BeginOperationDelegate onBeginGetRequestsDelegate;

        private EndOperationDelegate onEndGetRequestsDelegate;

        private System.Threading.SendOrPostCallback onGetRequestsCompletedDelegate;
        public event System.EventHandler<GetRequestsCompletedEventArgs> GetRequestsCompleted;

        private BeginOperationDelegate onBeginGetAvailableQueuesDelegate;

        private EndOperationDelegate onEndGetAvailableQueuesDelegate;

        private System.Threading.SendOrPostCallback onGetAvailableQueuesCompletedDelegate;
        public event System.EventHandler<GetAvailableQueuesCompletedEventArgs> GetAvailableQueuesCompleted;

        private BeginOperationDelegate onBeginAddNewBatchExtDelegate;

        private EndOperationDelegate onEndAddNewBatchExtDelegate;

        private System.Threading.SendOrPostCallback onAddNewBatchExtCompletedDelegate;
        public event System.EventHandler<AddNewBatchExtCompletedEventArgs> AddNewBatchExtCompleted;

        private BeginOperationDelegate onBeginGetBatchesExtDelegate;

        private EndOperationDelegate onEndGetBatchesExtDelegate;

        private System.Threading.SendOrPostCallback onGetBatchesExtCompletedDelegate;
        public event System.EventHandler<GetBatchesExtCompletedEventArgs> GetBatchesExtCompleted;

        private BeginOperationDelegate onBeginGetTaskExtDelegate;

        private EndOperationDelegate onEndGetTaskExtDelegate;

        private System.Threading.SendOrPostCallback onGetTaskExtCompletedDelegate;
        public event System.EventHandler<GetTaskExtCompletedEventArgs> GetTaskExtCompleted;

        private BeginOperationDelegate onBeginGetTaskByStageIdExtDelegate;

        private EndOperationDelegate onEndGetTaskByStageIdExtDelegate;

        private System.Threading.SendOrPostCallback onGetTaskByStageIdExtCompletedDelegate;
        public event System.EventHandler<GetTaskByStageIdExtCompletedEventArgs> GetTaskByStageIdExtCompleted;

        private BeginOperationDelegate onBeginGetAvailableTasksExtDelegate;

        private EndOperationDelegate onEndGetAvailableTasksExtDelegate;

        private System.Threading.SendOrPostCallback onGetAvailableTasksExtCompletedDelegate;
        public event System.EventHandler<GetAvailableTasksExtCompletedEventArgs> GetAvailableTasksExtCompleted;

        private BeginOperationDelegate onBeginGetAvailableTasksByStageIdExtDelegate;

        private EndOperationDelegate onEndGetAvailableTasksByStageIdExtDelegate;

        private System.Threading.SendOrPostCallback onGetAvailableTasksByStageIdExtCompletedDelegate;
        public event System.EventHandler<GetAvailableTasksByStageIdExtCompletedEventArgs> GetAvailableTasksByStageIdExtCompleted;

        private BeginOperationDelegate onBeginGetUserStatisticsDelegate;

        private EndOperationDelegate onEndGetUserStatisticsDelegate;

        private System.Threading.SendOrPostCallback onGetUserStatisticsCompletedDelegate;
        public event System.EventHandler<GetUserStatisticsCompletedEventArgs> GetUserStatisticsCompleted;

        private BeginOperationDelegate onBeginGetRolesDelegate;

        private EndOperationDelegate onEndGetRolesDelegate;

        private System.Threading.SendOrPostCallback onGetRolesCompletedDelegate;
        public event System.EventHandler<GetRolesCompletedEventArgs> GetRolesCompleted;

        private BeginOperationDelegate onBeginGetUserRolesDelegate;

        private EndOperationDelegate onEndGetUserRolesDelegate;

        private System.Threading.SendOrPostCallback onGetUserRolesCompletedDelegate;
        public event System.EventHandler<GetUserRolesCompletedEventArgs> GetUserRolesCompleted;

        private BeginOperationDelegate onBeginSetTaskPriorityDelegate;

        private EndOperationDelegate onEndSetTaskPriorityDelegate;

        private System.Threading.SendOrPostCallback onSetTaskPriorityCompletedDelegate;
        /// <summary>
        /// Plain AsyncCompletedEventArgs: SetTaskPriority reports no result through this event.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SetTaskPriorityCompleted;

        private BeginOperationDelegate onBeginSetDocumentPriorityDelegate;

        private EndOperationDelegate onEndSetDocumentPriorityDelegate;

        private System.Threading.SendOrPostCallback onSetDocumentPriorityCompletedDelegate;
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SetDocumentPriorityCompleted;

        private partial class WelleLiaWebServiceSoapClientChannel {




































            /// <summary>
            /// Channel-side End for CloseBatch. ChannelBase.EndInvoke waits for the exchange and
            /// throws on failure. The empty array means the operation has no out or ref values to
            /// copy back, and a void operation has no return to read.
            /// </summary>
            public void EndCloseBatch(System.IAsyncResult result) {
                object[] _args = new object[0];
                // The operation name must match the one BeginInvoke used; a name that matches no
                // contract operation fails at run time, not at compile time.
                base.EndInvoke("CloseBatch", _args, result);
            }

            /// <summary>
            /// Sends the GetDocumentRequest wrapper as the single argument of the "GetDocument"
            /// operation.
            /// </summary>
            public System.IAsyncResult BeginGetDocument(GetDocumentRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                // The request occupies slot 0, matching the one parameter of the contract
                // operation.
                _args[0] = request;
                // ChannelBase.BeginInvoke starts the exchange and invokes callback with asyncState
                // when it completes.
                System.IAsyncResult _result = base.BeginInvoke("GetDocument", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Finishes GetDocument and casts the returned object to the response wrapper type.
            /// </summary>
            public GetDocumentResponse EndGetDocument(System.IAsyncResult result) {
                object[] _args = new object[0];
                // The cast assumes EndInvoke returns a GetDocumentResponse; another type would
                // throw InvalidCastException.
                GetDocumentResponse _result = ((GetDocumentResponse)(base.EndInvoke("GetDocument", _args, result)));
                return _result;
            }

            /// <summary>
            /// Same shape as BeginGetDocument, but for the distinct "GetDocument2" operation.
            /// </summary>
            public System.IAsyncResult BeginGetDocument2(GetDocument2Request request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetDocument2", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the EndInvoke result to GetDocument2Response.
            /// </summary>
            public GetDocument2Response EndGetDocument2(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetDocument2Response _result = ((GetDocument2Response)(base.EndInvoke("GetDocument2", _args, result)));
                return _result;
            }

            /// <summary>
            /// DeletePage passes four ints in contract order: sessionId, batchId, documentId,
            /// pageId.
            /// </summary>
            public System.IAsyncResult BeginDeletePage(int sessionId, int batchId, int documentId, int pageId, System.AsyncCallback callback, object asyncState) {
                // The array size matches the four operation parameters; callback and state are not
                // part of it.
                object[] _args = new object[4];
                _args[0] = sessionId;
                _args[1] = batchId;
                _args[2] = documentId;
                _args[3] = pageId;
                System.IAsyncResult _result = base.BeginInvoke("DeletePage", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Unboxes the bool reply; EndInvoke has to return a boxed bool for this cast to
            /// succeed.
            /// </summary>
            public bool EndDeletePage(System.IAsyncResult result) {
                object[] _args = new object[0];
                // The unboxing happens here, after the exchange is complete.
                bool _result = ((bool)(base.EndInvoke("DeletePage", _args, result)));
                return _result;
            }

            /// <summary>
            /// DeleteDocument passes sessionId, batchId and documentId at indices 0 to 2.
            /// </summary>
            public System.IAsyncResult BeginDeleteDocument(int sessionId, int batchId, int documentId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[3];
                _args[0] = sessionId;
                _args[1] = batchId;
                _args[2] = documentId;
                System.IAsyncResult _result = base.BeginInvoke("DeleteDocument", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Unboxes the bool reply for DeleteDocument.
            /// </summary>
            public bool EndDeleteDocument(System.IAsyncResult result) {
                object[] _args = new object[0];
                bool _result = ((bool)(base.EndInvoke("DeleteDocument", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the AddNewDocumentEx wrapper as the sole argument.
            /// </summary>
            public System.IAsyncResult BeginAddNewDocumentEx(AddNewDocumentExRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("AddNewDocumentEx", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to AddNewDocumentExResponse.
            /// </summary>
            public AddNewDocumentExResponse EndAddNewDocumentEx(System.IAsyncResult result) {
                object[] _args = new object[0];
                AddNewDocumentExResponse _result = ((AddNewDocumentExResponse)(base.EndInvoke("AddNewDocumentEx", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the AddNewPageEx wrapper as the sole argument.
            /// </summary>
            public System.IAsyncResult BeginAddNewPageEx(AddNewPageExRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("AddNewPageEx", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to AddNewPageExResponse.
            /// </summary>
            public AddNewPageExResponse EndAddNewPageEx(System.IAsyncResult result) {
                object[] _args = new object[0];
                AddNewPageExResponse _result = ((AddNewPageExResponse)(base.EndInvoke("AddNewPageEx", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the ReplacePageImage wrapper as the sole argument.
            /// </summary>
            public System.IAsyncResult BeginReplacePageImage(ReplacePageImageRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("ReplacePageImage", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to ReplacePageImageResponse.
            /// </summary>
            public ReplacePageImageResponse EndReplacePageImage(System.IAsyncResult result) {
                object[] _args = new object[0];
                ReplacePageImageResponse _result = ((ReplacePageImageResponse)(base.EndInvoke("ReplacePageImage", _args, result)));
                return _result;
            }

            /// <summary>
            /// SetDocumentProperties passes three ids and the properties object, four slots in
            /// contract order.
            /// </summary>
            public System.IAsyncResult BeginSetDocumentProperties(int sessionId, int batchId, int documentId, properties properties, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[4];
                _args[0] = sessionId;
                _args[1] = batchId;
                _args[2] = documentId;
                // The properties reference goes into slot 3 and is serialized when the request is
                // sent.
                _args[3] = properties;
                System.IAsyncResult _result = base.BeginInvoke("SetDocumentProperties", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// A void End: the EndInvoke return value is ignored.
            /// </summary>
            public void EndSetDocumentProperties(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("SetDocumentProperties", _args, result);
            }

            /// <summary>
            /// Sends the LoadCustomFile wrapper.
            /// </summary>
            public System.IAsyncResult BeginLoadCustomFile(LoadCustomFileRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("LoadCustomFile", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to LoadCustomFileResponse.
            /// </summary>
            public LoadCustomFileResponse EndLoadCustomFile(System.IAsyncResult result) {
                object[] _args = new object[0];
                LoadCustomFileResponse _result = ((LoadCustomFileResponse)(base.EndInvoke("LoadCustomFile", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the SaveCustomFile wrapper.
            /// </summary>
            public System.IAsyncResult BeginSaveCustomFile(SaveCustomFileRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("SaveCustomFile", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to SaveCustomFileResponse.
            /// </summary>
            public SaveCustomFileResponse EndSaveCustomFile(System.IAsyncResult result) {
                object[] _args = new object[0];
                SaveCustomFileResponse _result = ((SaveCustomFileResponse)(base.EndInvoke("SaveCustomFile", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the RemoveCustomFile wrapper.
            /// </summary>
            public System.IAsyncResult BeginRemoveCustomFile(RemoveCustomFileRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("RemoveCustomFile", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to RemoveCustomFileResponse.
            /// </summary>
            public RemoveCustomFileResponse EndRemoveCustomFile(System.IAsyncResult result) {
                object[] _args = new object[0];
                RemoveCustomFileResponse _result = ((RemoveCustomFileResponse)(base.EndInvoke("RemoveCustomFile", _args, result)));
                return _result;
            }

            /// <summary>
            /// GetCustomFileNames has no parameters, so the argument array is empty.
            /// </summary>
            public System.IAsyncResult BeginGetCustomFileNames(System.AsyncCallback callback, object asyncState) {
                // An empty array, not null, is passed to BeginInvoke for a parameterless
                // operation.
                object[] _args = new object[0];
                System.IAsyncResult _result = base.BeginInvoke("GetCustomFileNames", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to fileNames.
            /// </summary>
            public fileNames EndGetCustomFileNames(System.IAsyncResult result) {
                object[] _args = new object[0];
                fileNames _result = ((fileNames)(base.EndInvoke("GetCustomFileNames", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the LoadAttachment wrapper.
            /// </summary>
            public System.IAsyncResult BeginLoadAttachment(LoadAttachmentRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("LoadAttachment", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to LoadAttachmentResponse.
            /// </summary>
            public LoadAttachmentResponse EndLoadAttachment(System.IAsyncResult result) {
                object[] _args = new object[0];
                LoadAttachmentResponse _result = ((LoadAttachmentResponse)(base.EndInvoke("LoadAttachment", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the SaveAttachment wrapper.
            /// </summary>
            public System.IAsyncResult BeginSaveAttachment(SaveAttachmentRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("SaveAttachment", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to SaveAttachmentResponse.
            /// </summary>
            public SaveAttachmentResponse EndSaveAttachment(System.IAsyncResult result) {
                object[] _args = new object[0];
                SaveAttachmentResponse _result = ((SaveAttachmentResponse)(base.EndInvoke("SaveAttachment", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the RemoveAttachment wrapper.
            /// </summary>
            public System.IAsyncResult BeginRemoveAttachment(RemoveAttachmentRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("RemoveAttachment", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to RemoveAttachmentResponse.
            /// </summary>
            public RemoveAttachmentResponse EndRemoveAttachment(System.IAsyncResult result) {
                object[] _args = new object[0];
                RemoveAttachmentResponse _result = ((RemoveAttachmentResponse)(base.EndInvoke("RemoveAttachment", _args, result)));
                return _result;
            }

            /// <summary>
            /// GetAttachmentNames passes type, objectId, batchId and projectId in that order.
            /// </summary>
            public System.IAsyncResult BeginGetAttachmentNames(int type, int objectId, int batchId, int projectId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[4];
                _args[0] = type;
                _args[1] = objectId;
                _args[2] = batchId;
                _args[3] = projectId;
                System.IAsyncResult _result = base.BeginInvoke("GetAttachmentNames", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to fileNames.
            /// </summary>
            public fileNames EndGetAttachmentNames(System.IAsyncResult result) {
                object[] _args = new object[0];
                fileNames _result = ((fileNames)(base.EndInvoke("GetAttachmentNames", _args, result)));
                return _result;
            }

            /// <summary>
            /// WriteToLog passes the long clientTime and the records object.
            /// </summary>
            public System.IAsyncResult BeginWriteToLog(long clientTime, records records, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                // The long is boxed as long; the contract operation's parameter type has to match
                // it for the call to be built.
                _args[0] = clientTime;
                _args[1] = records;
                System.IAsyncResult _result = base.BeginInvoke("WriteToLog", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// A void End for WriteToLog.
            /// </summary>
            public void EndWriteToLog(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("WriteToLog", _args, result);
            }

            /// <summary>
            /// Sends the GetAvailableTasks wrapper.
            /// </summary>
            public System.IAsyncResult BeginGetAvailableTasks(GetAvailableTasksRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetAvailableTasks", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to GetAvailableTasksResponse.
            /// </summary>
            public GetAvailableTasksResponse EndGetAvailableTasks(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetAvailableTasksResponse _result = ((GetAvailableTasksResponse)(base.EndInvoke("GetAvailableTasks", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the GetAvailableTasksByStageId wrapper.
            /// </summary>
            public System.IAsyncResult BeginGetAvailableTasksByStageId(GetAvailableTasksByStageIdRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetAvailableTasksByStageId", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to GetAvailableTasksByStageIdResponse.
            /// </summary>
            public GetAvailableTasksByStageIdResponse EndGetAvailableTasksByStageId(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetAvailableTasksByStageIdResponse _result = ((GetAvailableTasksByStageIdResponse)(base.EndInvoke("GetAvailableTasksByStageId", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the GetTaskInfo wrapper.
            /// </summary>
            public System.IAsyncResult BeginGetTaskInfo(GetTaskInfoRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetTaskInfo", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to GetTaskInfoResponse.
            /// </summary>
            public GetTaskInfoResponse EndGetTaskInfo(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetTaskInfoResponse _result = ((GetTaskInfoResponse)(base.EndInvoke("GetTaskInfo", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the GetTaskInfoExt wrapper built by the client's private overload.
            /// </summary>
            public System.IAsyncResult BeginGetTaskInfoExt(GetTaskInfoExtRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetTaskInfoExt", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to GetTaskInfoExtResponse, which the client then unwraps to TaskExt.
            /// </summary>
            public GetTaskInfoExtResponse EndGetTaskInfoExt(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetTaskInfoExtResponse _result = ((GetTaskInfoExtResponse)(base.EndInvoke("GetTaskInfoExt", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the CreateTask wrapper.
            /// </summary>
            public System.IAsyncResult BeginCreateTask(CreateTaskRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("CreateTask", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to CreateTaskResponse; the client's private End reads its int.
            /// </summary>
            public CreateTaskResponse EndCreateTask(System.IAsyncResult result) {
                object[] _args = new object[0];
                CreateTaskResponse _result = ((CreateTaskResponse)(base.EndInvoke("CreateTask", _args, result)));
                return _result;
            }

            /// <summary>
            /// OpenTask passes sessionId then taskId.
            /// </summary>
            public System.IAsyncResult BeginOpenTask(int sessionId, int taskId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = sessionId;
                _args[1] = taskId;
                System.IAsyncResult _result = base.BeginInvoke("OpenTask", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Unboxes the bool reply for OpenTask.
            /// </summary>
            public bool EndOpenTask(System.IAsyncResult result) {
                object[] _args = new object[0];
                bool _result = ((bool)(base.EndInvoke("OpenTask", _args, result)));
                return _result;
            }

            /// <summary>
            /// GetTask passes sessionId, projectId, stageType and the flag at indices 0 to 3.
            /// </summary>
            public System.IAsyncResult BeginGetTask(int sessionId, int projectId, int stageType, bool onlyPreprocessedTasks, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[4];
                _args[0] = sessionId;
                _args[1] = projectId;
                _args[2] = stageType;
                // The bool is boxed into slot 3 alongside the ints.
                _args[3] = onlyPreprocessedTasks;
                System.IAsyncResult _result = base.BeginInvoke("GetTask", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Unboxes the int reply for GetTask.
            /// </summary>
            public int EndGetTask(System.IAsyncResult result) {
                object[] _args = new object[0];
                int _result = ((int)(base.EndInvoke("GetTask", _args, result)));
                return _result;
            }

            /// <summary>
            /// GetTaskByStageId puts the stageIds object in slot 2 where GetTask has stageType.
            /// </summary>
            public System.IAsyncResult BeginGetTaskByStageId(int sessionId, int projectId, stageIds stageIds, bool onlyPreprocessedTasks, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[4];
                _args[0] = sessionId;
                _args[1] = projectId;
                // The stageIds reference is sent as given.
                _args[2] = stageIds;
                _args[3] = onlyPreprocessedTasks;
                System.IAsyncResult _result = base.BeginInvoke("GetTaskByStageId", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Unboxes the int reply for GetTaskByStageId.
            /// </summary>
            public int EndGetTaskByStageId(System.IAsyncResult result) {
                object[] _args = new object[0];
                int _result = ((int)(base.EndInvoke("GetTaskByStageId", _args, result)));
                return _result;
            }

            /// <summary>
            /// GetCurrentTask passes only the sessionId.
            /// </summary>
            public System.IAsyncResult BeginGetCurrentTask(int sessionId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = sessionId;
                System.IAsyncResult _result = base.BeginInvoke("GetCurrentTask", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Unboxes the int reply for GetCurrentTask.
            /// </summary>
            public int EndGetCurrentTask(System.IAsyncResult result) {
                object[] _args = new object[0];
                int _result = ((int)(base.EndInvoke("GetCurrentTask", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the GetTaskDocuments wrapper.
            /// </summary>
            public System.IAsyncResult BeginGetTaskDocuments(GetTaskDocumentsRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetTaskDocuments", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to GetTaskDocumentsResponse.
            /// </summary>
            public GetTaskDocumentsResponse EndGetTaskDocuments(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetTaskDocumentsResponse _result = ((GetTaskDocumentsResponse)(base.EndInvoke("GetTaskDocuments", _args, result)));
                return _result;
            }

            /// <summary>
            /// CloseTask passes sessionId then taskId.
            /// </summary>
            public System.IAsyncResult BeginCloseTask(int sessionId, int taskId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = sessionId;
                _args[1] = taskId;
                System.IAsyncResult _result = base.BeginInvoke("CloseTask", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// A void End for CloseTask.
            /// </summary>
            public void EndCloseTask(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("CloseTask", _args, result);
            }

            /// <summary>
            /// CloseTaskEx passes sessionId, taskId and stageType.
            /// </summary>
            public System.IAsyncResult BeginCloseTaskEx(int sessionId, int taskId, int stageType, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[3];
                _args[0] = sessionId;
                _args[1] = taskId;
                _args[2] = stageType;
                System.IAsyncResult _result = base.BeginInvoke("CloseTaskEx", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// A void End for CloseTaskEx.
            /// </summary>
            public void EndCloseTaskEx(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("CloseTaskEx", _args, result);
            }

            /// <summary>
            /// CancelTask passes sessionId then taskId.
            /// </summary>
            public System.IAsyncResult BeginCancelTask(int sessionId, int taskId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = sessionId;
                _args[1] = taskId;
                System.IAsyncResult _result = base.BeginInvoke("CancelTask", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// A void End for CancelTask.
            /// </summary>
            public void EndCancelTask(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("CancelTask", _args, result);
            }

            /// <summary>
            /// Sends the PostponeTask wrapper.
            /// </summary>
            public System.IAsyncResult BeginPostponeTask(PostponeTaskRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("PostponeTask", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to PostponeTaskResponse.
            /// </summary>
            public PostponeTaskResponse EndPostponeTask(System.IAsyncResult result) {
                object[] _args = new object[0];
                PostponeTaskResponse _result = ((PostponeTaskResponse)(base.EndInvoke("PostponeTask", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the GetPostponedTasks wrapper.
            /// </summary>
            public System.IAsyncResult BeginGetPostponedTasks(GetPostponedTasksRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetPostponedTasks", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to GetPostponedTasksResponse.
            /// </summary>
            public GetPostponedTasksResponse EndGetPostponedTasks(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetPostponedTasksResponse _result = ((GetPostponedTasksResponse)(base.EndInvoke("GetPostponedTasks", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the SendTaskToException wrapper.
            /// </summary>
            public System.IAsyncResult BeginSendTaskToException(SendTaskToExceptionRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("SendTaskToException", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to SendTaskToExceptionResponse.
            /// </summary>
            public SendTaskToExceptionResponse EndSendTaskToException(System.IAsyncResult result) {
                object[] _args = new object[0];
                SendTaskToExceptionResponse _result = ((SendTaskToExceptionResponse)(base.EndInvoke("SendTaskToException", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the SendTask wrapper.
            /// </summary>
            public System.IAsyncResult BeginSendTask(SendTaskRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("SendTask", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to SendTaskResponse.
            /// </summary>
            public SendTaskResponse EndSendTask(System.IAsyncResult result) {
                object[] _args = new object[0];
                SendTaskResponse _result = ((SendTaskResponse)(base.EndInvoke("SendTask", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the GetNewTicket wrapper. Both the bool and the TicketInfo come back inside
            /// the response body, so EndInvoke needs no out slots.
            /// </summary>
            public System.IAsyncResult BeginGetNewTicket(GetNewTicketRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetNewTicket", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to GetNewTicketResponse; the client splits its body into the two
            /// results.
            /// </summary>
            public GetNewTicketResponse EndGetNewTicket(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetNewTicketResponse _result = ((GetNewTicketResponse)(base.EndInvoke("GetNewTicket", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the UpdateTicket wrapper.
            /// </summary>
            public System.IAsyncResult BeginUpdateTicket(UpdateTicketRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("UpdateTicket", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to UpdateTicketResponse.
            /// </summary>
            public UpdateTicketResponse EndUpdateTicket(System.IAsyncResult result) {
                object[] _args = new object[0];
                UpdateTicketResponse _result = ((UpdateTicketResponse)(base.EndInvoke("UpdateTicket", _args, result)));
                return _result;
            }

            /// <summary>
            /// ReleaseTicket passes sessionId then ticketId.
            /// </summary>
            public System.IAsyncResult BeginReleaseTicket(int sessionId, int ticketId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = sessionId;
                _args[1] = ticketId;
                System.IAsyncResult _result = base.BeginInvoke("ReleaseTicket", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// A void End for ReleaseTicket.
            /// </summary>
            public void EndReleaseTicket(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("ReleaseTicket", _args, result);
            }

            /// <summary>
            /// HasRightsForBatchType passes four ints in contract order.
            /// </summary>
            public System.IAsyncResult BeginHasRightsForBatchType(int sessionId, int projectId, int batchTypeId, int roleType, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[4];
                _args[0] = sessionId;
                _args[1] = projectId;
                _args[2] = batchTypeId;
                _args[3] = roleType;
                System.IAsyncResult _result = base.BeginInvoke("HasRightsForBatchType", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Unboxes the bool reply for HasRightsForBatchType.
            /// </summary>
            public bool EndHasRightsForBatchType(System.IAsyncResult result) {
                object[] _args = new object[0];
                bool _result = ((bool)(base.EndInvoke("HasRightsForBatchType", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the GetSettingValue wrapper.
            /// </summary>
            public System.IAsyncResult BeginGetSettingValue(GetSettingValueRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetSettingValue", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to GetSettingValueResponse.
            /// </summary>
            public GetSettingValueResponse EndGetSettingValue(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetSettingValueResponse _result = ((GetSettingValueResponse)(base.EndInvoke("GetSettingValue", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the SetSettingValue wrapper.
            /// </summary>
            public System.IAsyncResult BeginSetSettingValue(SetSettingValueRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("SetSettingValue", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to SetSettingValueResponse.
            /// </summary>
            public SetSettingValueResponse EndSetSettingValue(System.IAsyncResult result) {
                object[] _args = new object[0];
                SetSettingValueResponse _result = ((SetSettingValueResponse)(base.EndInvoke("SetSettingValue", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the FindUser wrapper.
            /// </summary>
            public System.IAsyncResult BeginFindUser(FindUserRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("FindUser", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to FindUserResponse.
            /// </summary>
            public FindUserResponse EndFindUser(System.IAsyncResult result) {
                object[] _args = new object[0];
                FindUserResponse _result = ((FindUserResponse)(base.EndInvoke("FindUser", _args, result)));
                return _result;
            }

            /// <summary>
            /// AddUserIfNotExist has no parameters.
            /// </summary>
            public System.IAsyncResult BeginAddUserIfNotExist(System.AsyncCallback callback, object asyncState) {
                // An empty argument array for the parameterless operation.
                object[] _args = new object[0];
                System.IAsyncResult _result = base.BeginInvoke("AddUserIfNotExist", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Unboxes the int reply for AddUserIfNotExist.
            /// </summary>
            public int EndAddUserIfNotExist(System.IAsyncResult result) {
                object[] _args = new object[0];
                int _result = ((int)(base.EndInvoke("AddUserIfNotExist", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the GetUser wrapper.
            /// </summary>
            public System.IAsyncResult BeginGetUser(GetUserRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetUser", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to GetUserResponse.
            /// </summary>
            public GetUserResponse EndGetUser(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetUserResponse _result = ((GetUserResponse)(base.EndInvoke("GetUser", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the GetUsers wrapper.
            /// </summary>
            public System.IAsyncResult BeginGetUsers(GetUsersRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetUsers", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to GetUsersResponse.
            /// </summary>
            public GetUsersResponse EndGetUsers(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetUsersResponse _result = ((GetUsersResponse)(base.EndInvoke("GetUsers", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the GetAvailableUsers wrapper.
            /// </summary>
            public System.IAsyncResult BeginGetAvailableUsers(GetAvailableUsersRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetAvailableUsers", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to GetAvailableUsersResponse.
            /// </summary>
            public GetAvailableUsersResponse EndGetAvailableUsers(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetAvailableUsersResponse _result = ((GetAvailableUsersResponse)(base.EndInvoke("GetAvailableUsers", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the CreateRequest wrapper.
            /// </summary>
            public System.IAsyncResult BeginCreateRequest(CreateRequestRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("CreateRequest", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to CreateRequestResponse.
            /// </summary>
            public CreateRequestResponse EndCreateRequest(System.IAsyncResult result) {
                object[] _args = new object[0];
                CreateRequestResponse _result = ((CreateRequestResponse)(base.EndInvoke("CreateRequest", _args, result)));
                return _result;
            }

            /// <summary>
            /// DeleteRequest puts requestId first and sessionId second, the reverse of the
            /// sessionId-first order most operations here use.
            /// </summary>
            public System.IAsyncResult BeginDeleteRequest(int requestId, int sessionId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                // requestId occupies slot 0, as the contract parameter order requires.
                _args[0] = requestId;
                _args[1] = sessionId;
                System.IAsyncResult _result = base.BeginInvoke("DeleteRequest", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// A void End for DeleteRequest.
            /// </summary>
            public void EndDeleteRequest(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("DeleteRequest", _args, result);
            }

            /// <summary>
            /// GetRequestStatus passes only a requestId.
            /// </summary>
            public System.IAsyncResult BeginGetRequestStatus(int requestId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = requestId;
                System.IAsyncResult _result = base.BeginInvoke("GetRequestStatus", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Unboxes the int status reply.
            /// </summary>
            public int EndGetRequestStatus(System.IAsyncResult result) {
                object[] _args = new object[0];
                int _result = ((int)(base.EndInvoke("GetRequestStatus", _args, result)));
                return _result;
            }

            /// <summary>
            /// SetRequestStatus passes requestId then the new status int.
            /// </summary>
            public System.IAsyncResult BeginSetRequestStatus(int requestId, int status, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = requestId;
                _args[1] = status;
                System.IAsyncResult _result = base.BeginInvoke("SetRequestStatus", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// A void End for SetRequestStatus.
            /// </summary>
            public void EndSetRequestStatus(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("SetRequestStatus", _args, result);
            }

            /// <summary>
            /// GetRequests passes batchId, taskId and then sessionId, with the session last.
            /// </summary>
            public System.IAsyncResult BeginGetRequests(int batchId, int taskId, int sessionId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[3];
                _args[0] = batchId;
                _args[1] = taskId;
                _args[2] = sessionId;
                System.IAsyncResult _result = base.BeginInvoke("GetRequests", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to requests.
            /// </summary>
            public requests EndGetRequests(System.IAsyncResult result) {
                object[] _args = new object[0];
                requests _result = ((requests)(base.EndInvoke("GetRequests", _args, result)));
                return _result;
            }

            /// <summary>
            /// GetAvailableQueues passes sessionId then projectId.
            /// </summary>
            public System.IAsyncResult BeginGetAvailableQueues(int sessionId, int projectId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = sessionId;
                _args[1] = projectId;
                System.IAsyncResult _result = base.BeginInvoke("GetAvailableQueues", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to queueInfo.
            /// </summary>
            public queueInfo EndGetAvailableQueues(System.IAsyncResult result) {
                object[] _args = new object[0];
                queueInfo _result = ((queueInfo)(base.EndInvoke("GetAvailableQueues", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the AddNewBatchExt wrapper.
            /// </summary>
            public System.IAsyncResult BeginAddNewBatchExt(AddNewBatchExtRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("AddNewBatchExt", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to AddNewBatchExtResponse.
            /// </summary>
            public AddNewBatchExtResponse EndAddNewBatchExt(System.IAsyncResult result) {
                object[] _args = new object[0];
                AddNewBatchExtResponse _result = ((AddNewBatchExtResponse)(base.EndInvoke("AddNewBatchExt", _args, result)));
                return _result;
            }

            /// <summary>
            /// GetBatchesExt passes projectId before sessionId, followed by the onlyPrivateBatches
            /// flag.
            /// </summary>
            public System.IAsyncResult BeginGetBatchesExt(int projectId, int sessionId, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[3];
                _args[0] = projectId;
                // sessionId sits in slot 1 here, unlike the calls where it comes first.
                _args[1] = sessionId;
                _args[2] = onlyPrivateBatches;
                System.IAsyncResult _result = base.BeginInvoke("GetBatchesExt", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Casts the reply to batches, the same type GetBatches returns.
            /// </summary>
            public batches EndGetBatchesExt(System.IAsyncResult result) {
                object[] _args = new object[0];
                batches _result = ((batches)(base.EndInvoke("GetBatchesExt", _args, result)));
                return _result;
            }

            /// <summary>
            /// GetTaskExt extends GetTask's four arguments with the onlyPrivateBatches flag in slot
            /// 4.
            /// </summary>
            public System.IAsyncResult BeginGetTaskExt(int sessionId, int projectId, int stageType, bool onlyPreprocessedTasks, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[5];
                _args[0] = sessionId;
                _args[1] = projectId;
                _args[2] = stageType;
                _args[3] = onlyPreprocessedTasks;
                // The second bool follows onlyPreprocessedTasks; the two flags are distinguished
                // only by position.
                _args[4] = onlyPrivateBatches;
                System.IAsyncResult _result = base.BeginInvoke("GetTaskExt", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Unboxes the int reply for GetTaskExt.
            /// </summary>
            public int EndGetTaskExt(System.IAsyncResult result) {
                object[] _args = new object[0];
                int _result = ((int)(base.EndInvoke("GetTaskExt", _args, result)));
                return _result;
            }

            /// <summary>
            /// GetTaskByStageIdExt mirrors GetTaskExt but carries stageIds in slot 2.
            /// </summary>
            public System.IAsyncResult BeginGetTaskByStageIdExt(int sessionId, int projectId, stageIds stageIds, bool onlyPreprocessedTasks, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[5];
                _args[0] = sessionId;
                _args[1] = projectId;
                _args[2] = stageIds;
                _args[3] = onlyPreprocessedTasks;
                _args[4] = onlyPrivateBatches;
                System.IAsyncResult _result = base.BeginInvoke("GetTaskByStageIdExt", _args, callback, asyncState);
                return _result;
            }
            /// <summary>
            /// Unboxes the int reply for GetTaskByStageIdExt.
            /// </summary>
            public int EndGetTaskByStageIdExt(System.IAsyncResult result) {
                object[] _args = new object[0];
                int _result = ((int)(base.EndInvoke("GetTaskByStageIdExt", _args, result)));
                return _result;
            }

            /// <summary>
            /// Sends the GetAvailableTasksExt wrapper as the single argument.
            /// </summary>
            public System.IAsyncResult BeginGetAvailableTasksExt(GetAvailableTasksExtRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetAvailableTasksExt", _args, callback, asyncState);
                return _result;
            }






        }
    }
}
