/*
 * Exposes the service's session, project, processing-stage and template operations as event-based
 * asynchronous methods on a WCF ClientBase client. Each public XxxAsync method lazily creates and
 * caches three delegates, then hands them to ClientBase.InvokeAsync together with the arguments
 * boxed into an object array. The begin delegate unboxes those arguments by position and starts
 * the channel call through the explicit interface member. The end delegate finishes the call and
 * boxes its result into an object array, and the completed callback wraps that array in typed
 * event args and raises the matching Completed event. Operations whose contract takes wrapped
 * request and response messages go through private overloads that fill the request Body and pull
 * the single value out of the response Body, and the argument order packed in each XxxAsync must
 * match the indexes read in its OnBeginXxx.
 */
namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    public partial class WelleLiaWebServiceSoapClient : System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {
        
        /// <summary>
        /// Starts the session-open call, which takes no arguments; userState is passed back
        /// unchanged on the completed event args, so a caller running several calls at once can
        /// tell their completions apart.
        /// </summary>
        public void OpenSessionAsync(object userState) {
            // Each of the three delegates is built only when its field is still null and is then
            // reused, so repeated calls on one client allocate no new delegates; a null field is
            // the only sign of first use.
            if ((this.onBeginOpenSessionDelegate == null)) {
                this.onBeginOpenSessionDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginOpenSession);
            }
            if ((this.onEndOpenSessionDelegate == null)) {
                this.onEndOpenSessionDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndOpenSession);
            }
            if ((this.onOpenSessionCompletedDelegate == null)) {
                this.onOpenSessionCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnOpenSessionCompleted);
            }
            // The argument array is null because the operation has no parameters, so the begin
            // delegate receives null in place of an argument array.
            base.InvokeAsync(this.onBeginOpenSessionDelegate, null, this.onEndOpenSessionDelegate, this.onOpenSessionCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Explicit interface member, reachable only through a WelleLiaWebServiceSoap cast; it
        /// forwards straight to the channel proxy, whose IAsyncResult must later be handed to
        /// EndOpenSessionEx. EditorBrowsable Advanced hides it from the default editor member
        /// lists.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginOpenSessionEx(int roleType, int stationType, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginOpenSessionEx(roleType, stationType, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        int WelleLiaWebServiceSoap.EndOpenSessionEx(System.IAsyncResult result) {
            return base.Channel.EndOpenSessionEx(result);
        }
        
        /// <summary>
        /// Begin delegate for InvokeAsync: reads roleType from index 0 and stationType from index
        /// 1, the order OpenSessionExAsync packs them in; unboxing to int throws
        /// InvalidCastException if a value of another type sits at either index.
        /// </summary>
        private System.IAsyncResult OnBeginOpenSessionEx(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int roleType = ((int)(inValues[0]));
            int stationType = ((int)(inValues[1]));
            return ((WelleLiaWebServiceSoap)(this)).BeginOpenSessionEx(roleType, stationType, callback, asyncState);
        }
        
        /// <summary>
        /// End delegate: boxes the int result as the single element of the array that the completed
        /// event args later read as their first result.
        /// </summary>
        private object[] OnEndOpenSessionEx(System.IAsyncResult result) {
            int retVal = ((WelleLiaWebServiceSoap)(this)).EndOpenSessionEx(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Completion callback that InvokeAsync posts after the end delegate has run; when no
        /// handler is attached, the result and any error are discarded. Otherwise the generic
        /// InvokeAsyncCompletedEventArgs is rewrapped so handlers receive a typed result together
        /// with the error, cancel flag and userState.
        /// </summary>
        private void OnOpenSessionExCompleted(object state) {
            if ((this.OpenSessionExCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.OpenSessionExCompleted(this, new OpenSessionExCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }

        /// <summary>
        /// Convenience overload that passes a null userState.
        /// </summary>
        public void OpenSessionExAsync(int roleType, int stationType) {
            this.OpenSessionExAsync(roleType, stationType, null);
        }
        
        /// <summary>
        /// Same lazy delegate setup as OpenSessionAsync, but with two boxed arguments: a call with
        /// (2, 5) builds new object[] { 2, 5 }, and OnBeginOpenSessionEx then reads 2 as roleType
        /// and 5 as stationType.
        /// </summary>
        public void OpenSessionExAsync(int roleType, int stationType, object userState) {
            if ((this.onBeginOpenSessionExDelegate == null)) {
                this.onBeginOpenSessionExDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginOpenSessionEx);
            }
            if ((this.onEndOpenSessionExDelegate == null)) {
                this.onEndOpenSessionExDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndOpenSessionEx);
            }
            if ((this.onOpenSessionExCompletedDelegate == null)) {
                this.onOpenSessionExCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnOpenSessionExCompleted);
            }
            base.InvokeAsync(this.onBeginOpenSessionExDelegate, new object[] {
                        roleType,
                        stationType}, this.onEndOpenSessionExDelegate, this.onOpenSessionExCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Takes no service arguments, so only the callback and the async state travel to the
        /// channel.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetProjects(System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetProjects(callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        projects WelleLiaWebServiceSoap.EndGetProjects(System.IAsyncResult result) {
            return base.Channel.EndGetProjects(result);
        }
        
        /// <summary>
        /// Ignores inValues entirely, which matches GetProjectsAsync passing null for the argument
        /// array.
        /// </summary>
        private System.IAsyncResult OnBeginGetProjects(object[] inValues, System.AsyncCallback callback, object asyncState) {
            return ((WelleLiaWebServiceSoap)(this)).BeginGetProjects(callback, asyncState);
        }
        
        /// <summary>
        /// The projects result is boxed as the sole element of the results array read by
        /// GetProjectsCompletedEventArgs.
        /// </summary>
        private object[] OnEndGetProjects(System.IAsyncResult result) {
            projects retVal = ((WelleLiaWebServiceSoap)(this)).EndGetProjects(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises GetProjectsCompleted only when a handler is attached; the cast is valid because
        /// InvokeAsync always delivers InvokeAsyncCompletedEventArgs to its completion callback.
        /// </summary>
        private void OnGetProjectsCompleted(object state) {
            if ((this.GetProjectsCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetProjectsCompleted(this, new GetProjectsCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetProjectsAsync() {
            this.GetProjectsAsync(null);
        }
        
        /// <summary>
        /// The argument array is null here as well, consistent with OnBeginGetProjects never
        /// reading it.
        /// </summary>
        public void GetProjectsAsync(object userState) {
            if ((this.onBeginGetProjectsDelegate == null)) {
                this.onBeginGetProjectsDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetProjects);
            }
            if ((this.onEndGetProjectsDelegate == null)) {
                this.onEndGetProjectsDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetProjects);
            }
            if ((this.onGetProjectsCompletedDelegate == null)) {
                this.onGetProjectsCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetProjectsCompleted);
            }
            base.InvokeAsync(this.onBeginGetProjectsDelegate, null, this.onEndGetProjectsDelegate, this.onGetProjectsCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Forwards userId and roleType to the channel unchanged; unlike the stage calls, this
        /// operation takes loose parameters rather than a wrapped request message.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetProjectsForUser(int userId, int roleType, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetProjectsForUser(userId, roleType, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        projects WelleLiaWebServiceSoap.EndGetProjectsForUser(System.IAsyncResult result) {
            return base.Channel.EndGetProjectsForUser(result);
        }
        
        /// <summary>
        /// userId comes from index 0 and roleType from index 1; because both are int, swapping the
        /// order in GetProjectsForUserAsync would still unbox without error but would send each
        /// value in the other's slot.
        /// </summary>
        private System.IAsyncResult OnBeginGetProjectsForUser(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int userId = ((int)(inValues[0]));
            int roleType = ((int)(inValues[1]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetProjectsForUser(userId, roleType, callback, asyncState);
        }
        
        /// <summary>
        /// The projects result of the per-user query is boxed as the only element of the results
        /// array.
        /// </summary>
        private object[] OnEndGetProjectsForUser(System.IAsyncResult result) {
            projects retVal = ((WelleLiaWebServiceSoap)(this)).EndGetProjectsForUser(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetProjectsForUserCompleted(object state) {
            if ((this.GetProjectsForUserCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetProjectsForUserCompleted(this, new GetProjectsForUserCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetProjectsForUserAsync(int userId, int roleType) {
            this.GetProjectsForUserAsync(userId, roleType, null);
        }
        
        /// <summary>
        /// Packs userId before roleType, the order OnBeginGetProjectsForUser relies on when it
        /// unboxes them.
        /// </summary>
        public void GetProjectsForUserAsync(int userId, int roleType, object userState) {
            if ((this.onBeginGetProjectsForUserDelegate == null)) {
                this.onBeginGetProjectsForUserDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetProjectsForUser);
            }
            if ((this.onEndGetProjectsForUserDelegate == null)) {
                this.onEndGetProjectsForUserDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetProjectsForUser);
            }
            if ((this.onGetProjectsForUserCompletedDelegate == null)) {
                this.onGetProjectsForUserCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetProjectsForUserCompleted);
            }
            base.InvokeAsync(this.onBeginGetProjectsForUserDelegate, new object[] {
                        userId,
                        roleType}, this.onEndGetProjectsForUserDelegate, this.onGetProjectsForUserCompletedDelegate, userState);
        }
        
        /// <summary>
        /// The contract for this operation takes a whole request message, so this member accepts
        /// the wrapped GetProcessingStagesRequest rather than the four loose values.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetProcessingStages(GetProcessingStagesRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetProcessingStages(request, callback, asyncState);
        }
        
        /// <summary>
        /// Private overload with the same name that builds the request message: a fresh Body
        /// receives each parameter, then the interface member is called through a cast, because an
        /// explicit interface member cannot be reached through this directly.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetProcessingStages(int projectId, int batchTypeId, int stageType, string stageName, System.AsyncCallback callback, object asyncState) {
            GetProcessingStagesRequest inValue = new GetProcessingStagesRequest();
            inValue.Body = new GetProcessingStagesRequestBody();
            inValue.Body.projectId = projectId;
            inValue.Body.batchTypeId = batchTypeId;
            inValue.Body.stageType = stageType;
            // stageName is copied as given, null included; no check on its content happens on this
            // side.
            inValue.Body.stageName = stageName;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetProcessingStages(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetProcessingStagesResponse WelleLiaWebServiceSoap.EndGetProcessingStages(System.IAsyncResult result) {
            return base.Channel.EndGetProcessingStages(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private stages EndGetProcessingStages(System.IAsyncResult result) {
            GetProcessingStagesResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetProcessingStages(result);
            return retVal.Body.stages;
        }
        
        /// <summary>
        /// Reads four values by position: projectId, batchTypeId and stageType as int, and
        /// stageName as string, where a null entry casts cleanly to a null string. It then calls
        /// the private overload rather than the interface member, so the request message is built
        /// there.
        /// </summary>
        private System.IAsyncResult OnBeginGetProcessingStages(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int projectId = ((int)(inValues[0]));
            int batchTypeId = ((int)(inValues[1]));
            int stageType = ((int)(inValues[2]));
            string stageName = ((string)(inValues[3]));
            return this.BeginGetProcessingStages(projectId, batchTypeId, stageType, stageName, callback, asyncState);
        }
        
        /// <summary>
        /// Goes through the private unwrapping EndGetProcessingStages, so the first result holds
        /// the stages value rather than the whole response message.
        /// </summary>
        private object[] OnEndGetProcessingStages(System.IAsyncResult result) {
            stages retVal = this.EndGetProcessingStages(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises GetProcessingStagesCompleted with typed args built from the generic completion
        /// data; nothing happens when no handler is attached.
        /// </summary>
        private void OnGetProcessingStagesCompleted(object state) {
            if ((this.GetProcessingStagesCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetProcessingStagesCompleted(this, new GetProcessingStagesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetProcessingStagesAsync(int projectId, int batchTypeId, int stageType, string stageName) {
            this.GetProcessingStagesAsync(projectId, batchTypeId, stageType, stageName, null);
        }
        
        /// <summary>
        /// Packs arguments in the order OnBeginGetProcessingStages reads them: a call with (7, 3,
        /// 1, "S1") gives index 0 = 7 as projectId, 1 = 3 as batchTypeId, 2 = 1 as stageType and 3
        /// = "S1" as stageName.
        /// </summary>
        public void GetProcessingStagesAsync(int projectId, int batchTypeId, int stageType, string stageName, object userState) {
            if ((this.onBeginGetProcessingStagesDelegate == null)) {
                this.onBeginGetProcessingStagesDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetProcessingStages);
            }
            if ((this.onEndGetProcessingStagesDelegate == null)) {
                this.onEndGetProcessingStagesDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetProcessingStages);
            }
            if ((this.onGetProcessingStagesCompletedDelegate == null)) {
                this.onGetProcessingStagesCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetProcessingStagesCompleted);
            }
            base.InvokeAsync(this.onBeginGetProcessingStagesDelegate, new object[] {
                        projectId,
                        batchTypeId,
                        stageType,
                        stageName}, this.onEndGetProcessingStagesDelegate, this.onGetProcessingStagesCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Same wrapped-message shape as GetProcessingStages, but with its own request and response
        /// types, so the two paths share no message objects.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetProcessingStagesExt(GetProcessingStagesExtRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetProcessingStagesExt(request, callback, asyncState);
        }
        
        /// <summary>
        /// Builds a GetProcessingStagesExtRequest with the same four Body fields as the plain
        /// variant, then calls the interface member through the cast for the same reason as
        /// BeginGetProcessingStages.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetProcessingStagesExt(int projectId, int batchTypeId, int stageType, string stageName, System.AsyncCallback callback, object asyncState) {
            GetProcessingStagesExtRequest inValue = new GetProcessingStagesExtRequest();
            inValue.Body = new GetProcessingStagesExtRequestBody();
            inValue.Body.projectId = projectId;
            inValue.Body.batchTypeId = batchTypeId;
            inValue.Body.stageType = stageType;
            inValue.Body.stageName = stageName;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetProcessingStagesExt(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetProcessingStagesExtResponse WelleLiaWebServiceSoap.EndGetProcessingStagesExt(System.IAsyncResult result) {
            return base.Channel.EndGetProcessingStagesExt(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private stagesExt EndGetProcessingStagesExt(System.IAsyncResult result) {
            GetProcessingStagesExtResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetProcessingStagesExt(result);
            return retVal.Body.stagesExt;
        }
        
        /// <summary>
        /// Uses the same four-slot layout as OnBeginGetProcessingStages, so both variants can be
        /// fed identical arguments from their Async methods.
        /// </summary>
        private System.IAsyncResult OnBeginGetProcessingStagesExt(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int projectId = ((int)(inValues[0]));
            int batchTypeId = ((int)(inValues[1]));
            int stageType = ((int)(inValues[2]));
            string stageName = ((string)(inValues[3]));
            return this.BeginGetProcessingStagesExt(projectId, batchTypeId, stageType, stageName, callback, asyncState);
        }
        
        /// <summary>
        /// Calls the private unwrapping overload, so the first result holds the stagesExt value.
        /// </summary>
        private object[] OnEndGetProcessingStagesExt(System.IAsyncResult result) {
            stagesExt retVal = this.EndGetProcessingStagesExt(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetProcessingStagesExtCompleted(object state) {
            if ((this.GetProcessingStagesExtCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetProcessingStagesExtCompleted(this, new GetProcessingStagesExtCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetProcessingStagesExtAsync(int projectId, int batchTypeId, int stageType, string stageName) {
            this.GetProcessingStagesExtAsync(projectId, batchTypeId, stageType, stageName, null);
        }
        
        /// <summary>
        /// Argument order here must stay aligned with OnBeginGetProcessingStagesExt, exactly as for
        /// the plain stage query.
        /// </summary>
        public void GetProcessingStagesExtAsync(int projectId, int batchTypeId, int stageType, string stageName, object userState) {
            if ((this.onBeginGetProcessingStagesExtDelegate == null)) {
                this.onBeginGetProcessingStagesExtDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetProcessingStagesExt);
            }
            if ((this.onEndGetProcessingStagesExtDelegate == null)) {
                this.onEndGetProcessingStagesExtDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetProcessingStagesExt);
            }
            if ((this.onGetProcessingStagesExtCompletedDelegate == null)) {
                this.onGetProcessingStagesExtCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetProcessingStagesExtCompleted);
            }
            base.InvokeAsync(this.onBeginGetProcessingStagesExtDelegate, new object[] {
                        projectId,
                        batchTypeId,
                        stageType,
                        stageName}, this.onEndGetProcessingStagesExtDelegate, this.onGetProcessingStagesExtCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Forwards the single projectId unchanged; the templates result comes back unwrapped from
        /// the channel.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetTemplates(int projectId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetTemplates(projectId, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        templates WelleLiaWebServiceSoap.EndGetTemplates(System.IAsyncResult result) {
            return base.Channel.EndGetTemplates(result);
        }
        
        /// <summary>
        /// The argument array has one element, and index 0 is unboxed as projectId.
        /// </summary>
        private System.IAsyncResult OnBeginGetTemplates(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int projectId = ((int)(inValues[0]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetTemplates(projectId, callback, asyncState);
        }
        
        /// <summary>
        /// The templates value is boxed as the only element of the results array.
        /// </summary>
        private object[] OnEndGetTemplates(System.IAsyncResult result) {
            templates retVal = ((WelleLiaWebServiceSoap)(this)).EndGetTemplates(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetTemplatesCompleted(object state) {
            if ((this.GetTemplatesCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetTemplatesCompleted(this, new GetTemplatesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetTemplatesAsync(int projectId) {
            this.GetTemplatesAsync(projectId, null);
        }
        
        /// <summary>
        /// Even a single argument is wrapped in an array, because InvokeAsync passes arguments to
        /// the begin delegate only as object[].
        /// </summary>
        public void GetTemplatesAsync(int projectId, object userState) {
            if ((this.onBeginGetTemplatesDelegate == null)) {
                this.onBeginGetTemplatesDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetTemplates);
            }
            if ((this.onEndGetTemplatesDelegate == null)) {
                this.onEndGetTemplatesDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetTemplates);
            }
            if ((this.onGetTemplatesCompletedDelegate == null)) {
                this.onGetTemplatesCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetTemplatesCompleted);
            }
            base.InvokeAsync(this.onBeginGetTemplatesDelegate, new object[] {
                        projectId}, this.onEndGetTemplatesDelegate, this.onGetTemplatesCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Takes a project id and a batch type id and returns a templateIds value rather than full
        /// templates.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetBatchTypeTemplates(int projectId, int batchTypeId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetBatchTypeTemplates(projectId, batchTypeId, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        templateIds WelleLiaWebServiceSoap.EndGetBatchTypeTemplates(System.IAsyncResult result) {
            return base.Channel.EndGetBatchTypeTemplates(result);
        }
        
        /// <summary>
        /// projectId is read from index 0 and batchTypeId from index 1, matching the packing order
        /// in GetBatchTypeTemplatesAsync.
        /// </summary>
        private System.IAsyncResult OnBeginGetBatchTypeTemplates(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int projectId = ((int)(inValues[0]));
            int batchTypeId = ((int)(inValues[1]));
            return ((WelleLiaWebServiceSoap)(this)).BeginGetBatchTypeTemplates(projectId, batchTypeId, callback, asyncState);
        }
        
        /// <summary>
        /// The templateIds result is boxed as the single element of the results array read by
        /// GetBatchTypeTemplatesCompletedEventArgs.
        /// </summary>
        private object[] OnEndGetBatchTypeTemplates(System.IAsyncResult result) {
            templateIds retVal = ((WelleLiaWebServiceSoap)(this)).EndGetBatchTypeTemplates(result);
            return new object[] {
                    retVal};
        }
        
        private void OnGetBatchTypeTemplatesCompleted(object state) {
            if ((this.GetBatchTypeTemplatesCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetBatchTypeTemplatesCompleted(this, new GetBatchTypeTemplatesCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetBatchTypeTemplatesAsync(int projectId, int batchTypeId) {
            this.GetBatchTypeTemplatesAsync(projectId, batchTypeId, null);
        }
        
        /// <summary>
        /// Packs projectId then batchTypeId; both are int, so a swapped order would go unnoticed at
        /// unboxing time.
        /// </summary>
        public void GetBatchTypeTemplatesAsync(int projectId, int batchTypeId, object userState) {
            if ((this.onBeginGetBatchTypeTemplatesDelegate == null)) {
                this.onBeginGetBatchTypeTemplatesDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginGetBatchTypeTemplates);
            }
            if ((this.onEndGetBatchTypeTemplatesDelegate == null)) {
                this.onEndGetBatchTypeTemplatesDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndGetBatchTypeTemplates);
            }
            if ((this.onGetBatchTypeTemplatesCompletedDelegate == null)) {
                this.onGetBatchTypeTemplatesCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnGetBatchTypeTemplatesCompleted);
            }
            base.InvokeAsync(this.onBeginGetBatchTypeTemplatesDelegate, new object[] {
                        projectId,
                        batchTypeId}, this.onEndGetBatchTypeTemplatesDelegate, this.onGetBatchTypeTemplatesCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Ends the session identified by sessionId; the operation has no result, so the End side
        /// returns void.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginCloseSession(int sessionId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginCloseSession(sessionId, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void WelleLiaWebServiceSoap.EndCloseSession(System.IAsyncResult result) {
            base.Channel.EndCloseSession(result);
        }
        
        /// <summary>
        /// sessionId is the only argument and sits at index 0.
        /// </summary>
        private System.IAsyncResult OnBeginCloseSession(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            return ((WelleLiaWebServiceSoap)(this)).BeginCloseSession(sessionId, callback, asyncState);
        }
        
        /// <summary>
        /// The End call returns nothing, so it runs only to complete the call and raise any fault;
        /// returning null leaves no results, which is why the completed handler reads none.
        /// </summary>
        private object[] OnEndCloseSession(System.IAsyncResult result) {
            ((WelleLiaWebServiceSoap)(this)).EndCloseSession(result);
            return null;
        }
        
        /// <summary>
        /// Uses the plain AsyncCompletedEventArgs, which carries only error, cancel flag and
        /// userState, because there is no result to expose.
        /// </summary>
        private void OnCloseSessionCompleted(object state) {
            if ((this.CloseSessionCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.CloseSessionCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void CloseSessionAsync(int sessionId) {
            this.CloseSessionAsync(sessionId, null);
        }
        
        /// <summary>
        /// Same lazy delegate setup as the other calls, with sessionId boxed as the only element of
        /// the argument array.
        /// </summary>
        public void CloseSessionAsync(int sessionId, object userState) {
            if ((this.onBeginCloseSessionDelegate == null)) {
                this.onBeginCloseSessionDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginCloseSession);
            }
            if ((this.onEndCloseSessionDelegate == null)) {
                this.onEndCloseSessionDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndCloseSession);
            }
            if ((this.onCloseSessionCompletedDelegate == null)) {
                this.onCloseSessionCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnCloseSessionCompleted);
            }
            base.InvokeAsync(this.onBeginCloseSessionDelegate, new object[] {
                        sessionId}, this.onEndCloseSessionDelegate, this.onCloseSessionCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Takes a wrapped OpenProjectRequest, so callers on the event path go through the private
        /// overload below to build it.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginOpenProject(OpenProjectRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginOpenProject(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginOpenProject(int sessionId, string projectNameOrGuid, System.AsyncCallback callback, object asyncState) {
            OpenProjectRequest inValue = new OpenProjectRequest();
            inValue.Body = new OpenProjectRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.projectNameOrGuid = projectNameOrGuid;
            return ((WelleLiaWebServiceSoap)(this)).BeginOpenProject(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        OpenProjectResponse WelleLiaWebServiceSoap.EndOpenProject(System.IAsyncResult result) {
            return base.Channel.EndOpenProject(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private int EndOpenProject(System.IAsyncResult result) {
            OpenProjectResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndOpenProject(result);
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// sessionId comes from index 0 as int and projectNameOrGuid from index 1 as string, where
        /// a null entry casts to a null string.
        /// </summary>
        private System.IAsyncResult OnBeginOpenProject(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            string projectNameOrGuid = ((string)(inValues[1]));
            return this.BeginOpenProject(sessionId, projectNameOrGuid, callback, asyncState);
        }
        
        /// <summary>
        /// Uses the private unwrapping EndOpenProject, so the first result is the bare int rather
        /// than the response message.
        /// </summary>
        private object[] OnEndOpenProject(System.IAsyncResult result) {
            int retVal = this.EndOpenProject(result);
            return new object[] {
                    retVal};
        }
        
        private void OnOpenProjectCompleted(object state) {
            if ((this.OpenProjectCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.OpenProjectCompleted(this, new OpenProjectCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void OpenProjectAsync(int sessionId, string projectNameOrGuid) {
            this.OpenProjectAsync(sessionId, projectNameOrGuid, null);
        }
        
        /// <summary>
        /// Packs sessionId before projectNameOrGuid; a mismatch with OnBeginOpenProject would fail
        /// at the int unboxing step, since the two values have different types.
        /// </summary>
        public void OpenProjectAsync(int sessionId, string projectNameOrGuid, object userState) {
            if ((this.onBeginOpenProjectDelegate == null)) {
                this.onBeginOpenProjectDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.BeginOperationDelegate(this.OnBeginOpenProject);
            }
            if ((this.onEndOpenProjectDelegate == null)) {
                this.onEndOpenProjectDelegate = new System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.EndOperationDelegate(this.OnEndOpenProject);
            }
            if ((this.onOpenProjectCompletedDelegate == null)) {
                this.onOpenProjectCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnOpenProjectCompleted);
            }
            base.InvokeAsync(this.onBeginOpenProjectDelegate, new object[] {
                        sessionId,
                        projectNameOrGuid}, this.onEndOpenProjectDelegate, this.onOpenProjectCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Forwards sessionId and projectId straight to the channel; like CloseSession, this
        /// operation returns no value.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginCloseProject(int sessionId, int projectId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginCloseProject(sessionId, projectId, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void WelleLiaWebServiceSoap.EndCloseProject(System.IAsyncResult result) {
            base.Channel.EndCloseProject(result);
        }
        
        /// <summary>
        /// sessionId is read from index 0 and projectId from index 1; both are int, so the order
        /// used when packing the arguments is the only thing that keeps them apart.
        /// </summary>
        private System.IAsyncResult OnBeginCloseProject(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            return ((WelleLiaWebServiceSoap)(this)).BeginCloseProject(sessionId, projectId, callback, asyncState);
        }
    }
}
