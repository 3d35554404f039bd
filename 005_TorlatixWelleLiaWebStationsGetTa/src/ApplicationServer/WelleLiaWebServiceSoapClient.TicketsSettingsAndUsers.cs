/*
 * Gives the SOAP service client an event-based asynchronous form of its task, ticket, rights,
 * setting and user operations, built on ClientBase.InvokeAsync. Each public XAsync method packs
 * its arguments into an object array and hands InvokeAsync three cached delegates: OnBeginX
 * unpacks the array by position and starts the call, OnEndX finishes it and packs any results into
 * a new array, and OnXCompleted, posted back through the caller's synchronization context, wraps
 * the outcome in event arguments and raises XCompleted. Some operations go through request and
 * response wrapper messages, built and unpacked by private BeginX and EndX overloads, while others
 * pass plain values straight to the channel. For every operation, the positions used to pack an
 * array must match the positions used to unpack it.
 */
namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    public partial class WelleLiaWebServiceSoapClient : System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {
        
        /// <summary>
        /// Finishes a SendTask call through the explicit interface member. The cast is required
        /// because this private method has the same name and parameter list, so an uncast call
        /// would bind back to this method and recurse forever.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private void EndSendTask(System.IAsyncResult result) {
            ((WelleLiaWebServiceSoap)(this)).EndSendTask(result);
        }
        
        /// <summary>
        /// Runs as the begin delegate inside InvokeAsync and reads the values back in the order
        /// SendTaskAsync stored them. For example, SendTaskAsync(7, 42, 3, "done") gives sessionId
        /// 7, taskId 42, stageId 3 and comment "done". Reordering either side would cause an
        /// InvalidCastException or swap ids silently.
        /// </summary>
        private System.IAsyncResult OnBeginSendTask(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int taskId = ((int)(inValues[1]));
            int stageId = ((int)(inValues[2]));
            string comment = ((string)(inValues[3]));
            return this.BeginSendTask(sessionId, taskId, stageId, comment, callback, asyncState);
        }
        
        /// <summary>
        /// SendTask produces no values, so the results array is null and the completed handler
        /// builds plain AsyncCompletedEventArgs. An exception thrown by EndSendTask is caught by
        /// InvokeAsync and arrives in the Error property, not at the caller of SendTaskAsync.
        /// </summary>
        private object[] OnEndSendTask(System.IAsyncResult result) {
            this.EndSendTask(result);
            return null;
        }
        
        /// <summary>
        /// The state is the InvokeAsyncCompletedEventArgs that InvokeAsync posts once the call
        /// ends. If nothing is subscribed to SendTaskCompleted, the outcome, including any Error,
        /// is dropped without a trace.
        /// </summary>
        private void OnSendTaskCompleted(object state) {
            if ((this.SendTaskCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.SendTaskCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Passes a null userState, so handlers cannot use UserState to tell this call apart from
        /// other SendTask calls made with this overload.
        /// </summary>
        public void SendTaskAsync(int sessionId, int taskId, int stageId, string comment) {
            this.SendTaskAsync(sessionId, taskId, stageId, comment, null);
        }
        
        /// <summary>
        /// The three delegates are created on first use and kept in instance fields, so later calls
        /// on the same client reuse them and do not allocate new ones. userState goes to
        /// InvokeAsync unchanged and comes back as e.UserState in the completed event.
        /// </summary>
        public void SendTaskAsync(int sessionId, int taskId, int stageId, string comment, object userState) {
            if ((this.onBeginSendTaskDelegate == null)) {
                this.onBeginSendTaskDelegate = new BeginOperationDelegate(this.OnBeginSendTask);
            }
            if ((this.onEndSendTaskDelegate == null)) {
                this.onEndSendTaskDelegate = new EndOperationDelegate(this.OnEndSendTask);
            }
            if ((this.onSendTaskCompletedDelegate == null)) {
                this.onSendTaskCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnSendTaskCompleted);
            }
            // The order of this array defines positions 0 to 3, which OnBeginSendTask reads back.
            base.InvokeAsync(this.onBeginSendTaskDelegate, new object[] {
                        sessionId,
                        taskId,
                        stageId,
                        comment}, this.onEndSendTaskDelegate, this.onSendTaskCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Forwards the wrapped GetNewTicket request unchanged to the channel proxy. The
        /// EditorBrowsable Advanced attribute hides this member from the default IntelliSense list;
        /// it has no effect at run time.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetNewTicket(GetNewTicketRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetNewTicket(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetNewTicket(int sessionId, int stationType, System.AsyncCallback callback, object asyncState) {
            GetNewTicketRequest inValue = new GetNewTicketRequest();
            inValue.Body = new GetNewTicketRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.stationType = stationType;
            // The cast selects the explicit interface member shown above; calling
            // BeginGetNewTicket without it would resolve to this private overload.
            return ((WelleLiaWebServiceSoap)(this)).BeginGetNewTicket(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetNewTicketResponse WelleLiaWebServiceSoap.EndGetNewTicket(System.IAsyncResult result) {
            return base.Channel.EndGetNewTicket(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private bool EndGetNewTicket(System.IAsyncResult result, out TicketInfo ticketInfo) {
            GetNewTicketResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetNewTicket(result);
            ticketInfo = retVal.Body.ticketInfo;
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Position 0 holds sessionId and position 1 holds stationType, matching the array built in
        /// GetNewTicketAsync(sessionId, stationType, userState).
        /// </summary>
        private System.IAsyncResult OnBeginGetNewTicket(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int stationType = ((int)(inValues[1]));
            return this.BeginGetNewTicket(sessionId, stationType, callback, asyncState);
        }
        
        /// <summary>
        /// The results array puts ticketInfo at index 0 and the bool result at index 1. This array
        /// becomes e.Results for GetNewTicketCompletedEventArgs, so any reordering shifts what that
        /// class receives.
        /// </summary>
        private object[] OnEndGetNewTicket(System.IAsyncResult result) {
            TicketInfo ticketInfo;
            bool retVal = this.EndGetNewTicket(result, out ticketInfo);
            return new object[] {
                    ticketInfo,
                    retVal};
        }
        
        /// <summary>
        /// Unlike the void operations, this handler passes e.Results along, so subscribers can read
        /// the ticket and flag through GetNewTicketCompletedEventArgs. If the call failed, Error is
        /// set on the event arguments.
        /// </summary>
        private void OnGetNewTicketCompleted(object state) {
            if ((this.GetNewTicketCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetNewTicketCompleted(this, new GetNewTicketCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        /// <summary>
        /// Same as the three-argument overload with a null userState.
        /// </summary>
        public void GetNewTicketAsync(int sessionId, int stationType) {
            this.GetNewTicketAsync(sessionId, stationType, null);
        }
        
        /// <summary>
        /// Delegates are cached per client instance, as in SendTaskAsync. Only sessionId and
        /// stationType go into the argument array; userState travels separately.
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
            base.InvokeAsync(this.onBeginGetNewTicketDelegate, new object[] {
                        sessionId,
                        stationType}, this.onEndGetNewTicketDelegate, this.onGetNewTicketCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Forwards the wrapped UpdateTicket request to the channel without changes.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginUpdateTicket(UpdateTicketRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginUpdateTicket(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginUpdateTicket(int sessionId, int ticketId, System.AsyncCallback callback, object asyncState) {
            UpdateTicketRequest inValue = new UpdateTicketRequest();
            inValue.Body = new UpdateTicketRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.ticketId = ticketId;
            return ((WelleLiaWebServiceSoap)(this)).BeginUpdateTicket(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        UpdateTicketResponse WelleLiaWebServiceSoap.EndUpdateTicket(System.IAsyncResult result) {
            return base.Channel.EndUpdateTicket(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private bool EndUpdateTicket(System.IAsyncResult result, out TicketInfo ticketInfo) {
            UpdateTicketResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndUpdateTicket(result);
            ticketInfo = retVal.Body.ticketInfo;
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Reads sessionId from position 0 and ticketId from position 1, in the order
        /// UpdateTicketAsync packed them.
        /// </summary>
        private System.IAsyncResult OnBeginUpdateTicket(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int ticketId = ((int)(inValues[1]));
            return this.BeginUpdateTicket(sessionId, ticketId, callback, asyncState);
        }
        
        /// <summary>
        /// Packs ticketInfo at index 0 and the bool at index 1, the same layout as the GetNewTicket
        /// results, for UpdateTicketCompletedEventArgs.
        /// </summary>
        private object[] OnEndUpdateTicket(System.IAsyncResult result) {
            TicketInfo ticketInfo;
            bool retVal = this.EndUpdateTicket(result, out ticketInfo);
            return new object[] {
                    ticketInfo,
                    retVal};
        }
        
        /// <summary>
        /// Raises UpdateTicketCompleted with the results array; with no subscriber the outcome is
        /// discarded.
        /// </summary>
        private void OnUpdateTicketCompleted(object state) {
            if ((this.UpdateTicketCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.UpdateTicketCompleted(this, new UpdateTicketCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void UpdateTicketAsync(int sessionId, int ticketId) {
            this.UpdateTicketAsync(sessionId, ticketId, null);
        }
        
        /// <summary>
        /// Lazily creates and caches the UpdateTicket delegates, then starts the call with a
        /// two-element array: sessionId, then ticketId.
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
        
        /// <summary>
        /// ReleaseTicket uses no wrapper message: sessionId and ticketId go straight to the
        /// channel's begin method as plain parameters.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginReleaseTicket(int sessionId, int ticketId, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginReleaseTicket(sessionId, ticketId, callback, asyncState);
        }
        
        /// <summary>
        /// Returns nothing, so a completed ReleaseTicket yields only success or an Error.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        void WelleLiaWebServiceSoap.EndReleaseTicket(System.IAsyncResult result) {
            base.Channel.EndReleaseTicket(result);
        }
        
        /// <summary>
        /// There is no private typed overload for ReleaseTicket, so this calls the explicit
        /// interface member directly after unpacking positions 0 and 1.
        /// </summary>
        private System.IAsyncResult OnBeginReleaseTicket(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int ticketId = ((int)(inValues[1]));
            return ((WelleLiaWebServiceSoap)(this)).BeginReleaseTicket(sessionId, ticketId, callback, asyncState);
        }
        
        /// <summary>
        /// Returns null because ReleaseTicket has no results; any exception from the end call
        /// reaches subscribers as e.Error.
        /// </summary>
        private object[] OnEndReleaseTicket(System.IAsyncResult result) {
            ((WelleLiaWebServiceSoap)(this)).EndReleaseTicket(result);
            return null;
        }
        
        /// <summary>
        /// Uses plain AsyncCompletedEventArgs because there are no results to expose.
        /// </summary>
        private void OnReleaseTicketCompleted(object state) {
            if ((this.ReleaseTicketCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.ReleaseTicketCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void ReleaseTicketAsync(int sessionId, int ticketId) {
            this.ReleaseTicketAsync(sessionId, ticketId, null);
        }
        
        /// <summary>
        /// Packs sessionId then ticketId; OnBeginReleaseTicket relies on that order.
        /// </summary>
        public void ReleaseTicketAsync(int sessionId, int ticketId, object userState) {
            if ((this.onBeginReleaseTicketDelegate == null)) {
                this.onBeginReleaseTicketDelegate = new BeginOperationDelegate(this.OnBeginReleaseTicket);
            }
            if ((this.onEndReleaseTicketDelegate == null)) {
                this.onEndReleaseTicketDelegate = new EndOperationDelegate(this.OnEndReleaseTicket);
            }
            if ((this.onReleaseTicketCompletedDelegate == null)) {
                this.onReleaseTicketCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnReleaseTicketCompleted);
            }
            base.InvokeAsync(this.onBeginReleaseTicketDelegate, new object[] {
                        sessionId,
                        ticketId}, this.onEndReleaseTicketDelegate, this.onReleaseTicketCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Passes the four ids straight to the channel without a wrapper message.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginHasRightsForBatchType(int sessionId, int projectId, int batchTypeId, int roleType, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginHasRightsForBatchType(sessionId, projectId, batchTypeId, roleType, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        bool WelleLiaWebServiceSoap.EndHasRightsForBatchType(System.IAsyncResult result) {
            return base.Channel.EndHasRightsForBatchType(result);
        }
        
        /// <summary>
        /// Positions 0 to 3 hold sessionId, projectId, batchTypeId and roleType, in the order
        /// HasRightsForBatchTypeAsync stores them. All four are ints, so a reordering would not
        /// throw and would silently ask about the wrong ids.
        /// </summary>
        private System.IAsyncResult OnBeginHasRightsForBatchType(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int sessionId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            int batchTypeId = ((int)(inValues[2]));
            int roleType = ((int)(inValues[3]));
            return ((WelleLiaWebServiceSoap)(this)).BeginHasRightsForBatchType(sessionId, projectId, batchTypeId, roleType, callback, asyncState);
        }
        
        /// <summary>
        /// Boxes the single bool at index 0 of the results array for
        /// HasRightsForBatchTypeCompletedEventArgs.
        /// </summary>
        private object[] OnEndHasRightsForBatchType(System.IAsyncResult result) {
            bool retVal = ((WelleLiaWebServiceSoap)(this)).EndHasRightsForBatchType(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises HasRightsForBatchTypeCompleted only when a handler is attached; otherwise the
        /// answer and any error are lost.
        /// </summary>
        private void OnHasRightsForBatchTypeCompleted(object state) {
            if ((this.HasRightsForBatchTypeCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.HasRightsForBatchTypeCompleted(this, new HasRightsForBatchTypeCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void HasRightsForBatchTypeAsync(int sessionId, int projectId, int batchTypeId, int roleType) {
            this.HasRightsForBatchTypeAsync(sessionId, projectId, batchTypeId, roleType, null);
        }
        
        /// <summary>
        /// The argument array must keep sessionId, projectId, batchTypeId, roleType in this order,
        /// since each is read back only by index.
        /// </summary>
        public void HasRightsForBatchTypeAsync(int sessionId, int projectId, int batchTypeId, int roleType, object userState) {
            if ((this.onBeginHasRightsForBatchTypeDelegate == null)) {
                this.onBeginHasRightsForBatchTypeDelegate = new BeginOperationDelegate(this.OnBeginHasRightsForBatchType);
            }
            if ((this.onEndHasRightsForBatchTypeDelegate == null)) {
                this.onEndHasRightsForBatchTypeDelegate = new EndOperationDelegate(this.OnEndHasRightsForBatchType);
            }
            if ((this.onHasRightsForBatchTypeCompletedDelegate == null)) {
                this.onHasRightsForBatchTypeCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnHasRightsForBatchTypeCompleted);
            }
            base.InvokeAsync(this.onBeginHasRightsForBatchTypeDelegate, new object[] {
                        sessionId,
                        projectId,
                        batchTypeId,
                        roleType}, this.onEndHasRightsForBatchTypeDelegate, this.onHasRightsForBatchTypeCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Forwards the wrapped GetSettingValue request unchanged to the channel.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetSettingValue(GetSettingValueRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetSettingValue(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginGetSettingValue(int userId, int projectId, int batchTypeId, string settingName, System.AsyncCallback callback, object asyncState) {
            GetSettingValueRequest inValue = new GetSettingValueRequest();
            inValue.Body = new GetSettingValueRequestBody();
            inValue.Body.userId = userId;
            inValue.Body.projectId = projectId;
            inValue.Body.batchTypeId = batchTypeId;
            inValue.Body.settingName = settingName;
            return ((WelleLiaWebServiceSoap)(this)).BeginGetSettingValue(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        GetSettingValueResponse WelleLiaWebServiceSoap.EndGetSettingValue(System.IAsyncResult result) {
            return base.Channel.EndGetSettingValue(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private string EndGetSettingValue(System.IAsyncResult result) {
            GetSettingValueResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndGetSettingValue(result);
            return retVal.Body.@return;
        }
        
        /// <summary>
        /// Reads three ints from positions 0 to 2 and the setting name from position 3. For
        /// example, GetSettingValueAsync(5, 12, 3, "Zoom") gives userId 5, projectId 12,
        /// batchTypeId 3 and settingName "Zoom".
        /// </summary>
        private System.IAsyncResult OnBeginGetSettingValue(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int userId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            int batchTypeId = ((int)(inValues[2]));
            string settingName = ((string)(inValues[3]));
            return this.BeginGetSettingValue(userId, projectId, batchTypeId, settingName, callback, asyncState);
        }
        
        /// <summary>
        /// Places the string at index 0 of the results array. A null string from the service is
        /// stored as null at that index.
        /// </summary>
        private object[] OnEndGetSettingValue(System.IAsyncResult result) {
            string retVal = this.EndGetSettingValue(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises GetSettingValueCompleted with the results array so that handlers can read the
        /// value.
        /// </summary>
        private void OnGetSettingValueCompleted(object state) {
            if ((this.GetSettingValueCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.GetSettingValueCompleted(this, new GetSettingValueCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void GetSettingValueAsync(int userId, int projectId, int batchTypeId, string settingName) {
            this.GetSettingValueAsync(userId, projectId, batchTypeId, settingName, null);
        }
        
        /// <summary>
        /// Caches the three GetSettingValue delegates on first use and packs the four arguments in
        /// the order OnBeginGetSettingValue reads them.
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
            base.InvokeAsync(this.onBeginGetSettingValueDelegate, new object[] {
                        userId,
                        projectId,
                        batchTypeId,
                        settingName}, this.onEndGetSettingValueDelegate, this.onGetSettingValueCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Forwards the wrapped SetSettingValue request to the channel.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginSetSettingValue(SetSettingValueRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginSetSettingValue(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginSetSettingValue(int userId, int projectId, int batchTypeId, string settingName, string settingValue, System.AsyncCallback callback, object asyncState) {
            SetSettingValueRequest inValue = new SetSettingValueRequest();
            inValue.Body = new SetSettingValueRequestBody();
            inValue.Body.userId = userId;
            inValue.Body.projectId = projectId;
            inValue.Body.batchTypeId = batchTypeId;
            inValue.Body.settingName = settingName;
            inValue.Body.settingValue = settingValue;
            return ((WelleLiaWebServiceSoap)(this)).BeginSetSettingValue(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        SetSettingValueResponse WelleLiaWebServiceSoap.EndSetSettingValue(System.IAsyncResult result) {
            return base.Channel.EndSetSettingValue(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private void EndSetSettingValue(System.IAsyncResult result) {
            ((WelleLiaWebServiceSoap)(this)).EndSetSettingValue(result);
        }
        
        /// <summary>
        /// Position 4 holds settingValue and position 3 holds settingName. Both are strings, so
        /// swapping them in the array would not throw; it would write the wrong setting.
        /// </summary>
        private System.IAsyncResult OnBeginSetSettingValue(object[] inValues, System.AsyncCallback callback, object asyncState) {
            int userId = ((int)(inValues[0]));
            int projectId = ((int)(inValues[1]));
            int batchTypeId = ((int)(inValues[2]));
            string settingName = ((string)(inValues[3]));
            string settingValue = ((string)(inValues[4]));
            return this.BeginSetSettingValue(userId, projectId, batchTypeId, settingName, settingValue, callback, asyncState);
        }
        
        /// <summary>
        /// Returns null because nothing from the response is exposed; failures still arrive as
        /// e.Error.
        /// </summary>
        private object[] OnEndSetSettingValue(System.IAsyncResult result) {
            this.EndSetSettingValue(result);
            return null;
        }
        
        /// <summary>
        /// Uses plain AsyncCompletedEventArgs because SetSettingValue has no results.
        /// </summary>
        private void OnSetSettingValueCompleted(object state) {
            if ((this.SetSettingValueCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.SetSettingValueCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void SetSettingValueAsync(int userId, int projectId, int batchTypeId, string settingName, string settingValue) {
            this.SetSettingValueAsync(userId, projectId, batchTypeId, settingName, settingValue, null);
        }
        
        /// <summary>
        /// Packs userId, projectId, batchTypeId, settingName and settingValue in the order that
        /// OnBeginSetSettingValue unpacks.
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
            base.InvokeAsync(this.onBeginSetSettingValueDelegate, new object[] {
                        userId,
                        projectId,
                        batchTypeId,
                        settingName,
                        settingValue}, this.onEndSetSettingValueDelegate, this.onSetSettingValueCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Forwards the wrapped FindUser request to the channel.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginFindUser(FindUserRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginFindUser(request, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginFindUser(string userLogin, System.AsyncCallback callback, object asyncState) {
            FindUserRequest inValue = new FindUserRequest();
            inValue.Body = new FindUserRequestBody();
            inValue.Body.userLogin = userLogin;
            return ((WelleLiaWebServiceSoap)(this)).BeginFindUser(inValue, callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        FindUserResponse WelleLiaWebServiceSoap.EndFindUser(System.IAsyncResult result) {
            return base.Channel.EndFindUser(result);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private int EndFindUser(System.IAsyncResult result) {
            FindUserResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndFindUser(result);
            return retVal.Body.userId;
        }
        
        /// <summary>
        /// Reads the login from position 0, the only element FindUserAsync packs.
        /// </summary>
        private System.IAsyncResult OnBeginFindUser(object[] inValues, System.AsyncCallback callback, object asyncState) {
            string userLogin = ((string)(inValues[0]));
            return this.BeginFindUser(userLogin, callback, asyncState);
        }
        
        /// <summary>
        /// Boxes the int user id at index 0 of the results array for FindUserCompletedEventArgs.
        /// </summary>
        private object[] OnEndFindUser(System.IAsyncResult result) {
            int retVal = this.EndFindUser(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises FindUserCompleted when a handler is attached; otherwise the id and any error are
        /// dropped.
        /// </summary>
        private void OnFindUserCompleted(object state) {
            if ((this.FindUserCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.FindUserCompleted(this, new FindUserCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void FindUserAsync(string userLogin) {
            this.FindUserAsync(userLogin, null);
        }
        
        /// <summary>
        /// Caches the FindUser delegates and starts the call with a one-element array holding
        /// userLogin.
        /// </summary>
        public void FindUserAsync(string userLogin, object userState) {
            if ((this.onBeginFindUserDelegate == null)) {
                this.onBeginFindUserDelegate = new BeginOperationDelegate(this.OnBeginFindUser);
            }
            if ((this.onEndFindUserDelegate == null)) {
                this.onEndFindUserDelegate = new EndOperationDelegate(this.OnEndFindUser);
            }
            if ((this.onFindUserCompletedDelegate == null)) {
                this.onFindUserCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnFindUserCompleted);
            }
            base.InvokeAsync(this.onBeginFindUserDelegate, new object[] {
                        userLogin}, this.onEndFindUserDelegate, this.onFindUserCompletedDelegate, userState);
        }
        
        /// <summary>
        /// AddUserIfNotExist takes no operation arguments, only the callback and state that the
        /// async pattern requires.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginAddUserIfNotExist(System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginAddUserIfNotExist(callback, asyncState);
        }
        
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        int WelleLiaWebServiceSoap.EndAddUserIfNotExist(System.IAsyncResult result) {
            return base.Channel.EndAddUserIfNotExist(result);
        }
        
        /// <summary>
        /// inValues is ignored here, which is why AddUserIfNotExistAsync can pass null in its
        /// place.
        /// </summary>
        private System.IAsyncResult OnBeginAddUserIfNotExist(object[] inValues, System.AsyncCallback callback, object asyncState) {
            return ((WelleLiaWebServiceSoap)(this)).BeginAddUserIfNotExist(callback, asyncState);
        }
        
        /// <summary>
        /// Boxes the int result at index 0 for AddUserIfNotExistCompletedEventArgs.
        /// </summary>
        private object[] OnEndAddUserIfNotExist(System.IAsyncResult result) {
            int retVal = ((WelleLiaWebServiceSoap)(this)).EndAddUserIfNotExist(result);
            return new object[] {
                    retVal};
        }
        
        /// <summary>
        /// Raises AddUserIfNotExistCompleted with the results array, or drops the outcome if
        /// nothing is subscribed.
        /// </summary>
        private void OnAddUserIfNotExistCompleted(object state) {
            if ((this.AddUserIfNotExistCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.AddUserIfNotExistCompleted(this, new AddUserIfNotExistCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void AddUserIfNotExistAsync() {
            this.AddUserIfNotExistAsync(null);
        }
        
        /// <summary>
        /// Caches the three AddUserIfNotExist delegates on first use, as the other operations do.
        /// </summary>
        public void AddUserIfNotExistAsync(object userState) {
            if ((this.onBeginAddUserIfNotExistDelegate == null)) {
                this.onBeginAddUserIfNotExistDelegate = new BeginOperationDelegate(this.OnBeginAddUserIfNotExist);
            }
            if ((this.onEndAddUserIfNotExistDelegate == null)) {
                this.onEndAddUserIfNotExistDelegate = new EndOperationDelegate(this.OnEndAddUserIfNotExist);
            }
            if ((this.onAddUserIfNotExistCompletedDelegate == null)) {
                this.onAddUserIfNotExistCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnAddUserIfNotExistCompleted);
            }
            // Passes null, not an empty array, as the argument array, because the begin delegate
            // reads nothing from it.
            base.InvokeAsync(this.onBeginAddUserIfNotExistDelegate, null, this.onEndAddUserIfNotExistDelegate, this.onAddUserIfNotExistCompletedDelegate, userState);
        }
        
        /// <summary>
        /// Forwards the wrapped GetUser request unchanged to the channel proxy.
        /// </summary>
        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        System.IAsyncResult WelleLiaWebServiceSoap.BeginGetUser(GetUserRequest request, System.AsyncCallback callback, object asyncState) {
            return base.Channel.BeginGetUser(request, callback, asyncState);
        }
    }
}
