/*
 * Client-side proxy methods that turn calls to license, ticket, user-name, blob, statistics and
 * workstation-type operations into SOAP requests, sent through the inherited
 * SoapHttpClientProtocol machinery. Most operations come in three forms: a blocking call built on
 * Invoke, a Begin/End pair built on BeginInvoke and EndInvoke, and event-based Async overloads
 * built on InvokeAsync. The blocking and End forms unpack the object array the framework returns,
 * where index 0 holds the return value and later slots hold out parameters in declared order. Each
 * Async overload lazily fills a per-operation SendOrPostCallback field that routes the framework's
 * InvokeCompletedEventArgs to a private handler, which then raises the matching Completed event.
 */
namespace WelleLiaWebServices {
    using System.Web.Services;
    using System.ComponentModel;
    using System.Web.Services.Protocols;
    using System;
    using System.Xml.Serialization;
    
    
    public partial class WelleLiaWebServices : System.Web.Services.Protocols.SoapHttpClientProtocol {
        
        /// <remarks/>
        public void GetLicenseParametersAsync() {
            // Forwards with a null userState, so the completion event reports null as UserState
            // and the caller cannot tell overlapping GetLicenseParameters calls apart by state.
            this.GetLicenseParametersAsync(null);
        }
        
        /// <remarks/>
        public void GetLicenseParametersAsync(object userState) {
            // The callback delegate is built only on the first async call and kept in the field,
            // so every later call reuses the same delegate.
            if ((this.GetLicenseParametersOperationCompleted == null)) {
                this.GetLicenseParametersOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetLicenseParametersOperationCompleted);
            }
            // An empty array is sent because the operation takes no arguments. InvokeAsync returns
            // at once and later hands an InvokeCompletedEventArgs to the callback, posted through
            // the synchronization context that was current when the call began.
            this.InvokeAsync("GetLicenseParameters", new object[0], this.GetLicenseParametersOperationCompleted, userState);
        }
        
        /// <summary>
        /// Bridges the framework's untyped completion callback to the public event; arg is the
        /// InvokeCompletedEventArgs that InvokeAsync passes to the callback registered above.
        /// </summary>
        private void OnGetLicenseParametersOperationCompleted(object arg) {
            // With no subscribers the outcome, including any Error, is dropped without being
            // observed.
            if ((this.GetLicenseParametersCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Results is passed on so the typed event args can expose the decoded reply.
                // Error, Cancelled and UserState are copied through unchanged, so the subscriber
                // sees the same state object given to GetLicenseParametersAsync.
                this.GetLicenseParametersCompleted(this, new GetLicenseParametersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#UpdateLicenseParameters", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void UpdateLicenseParameters(int sessionId, LicenseInfo licenseInfo) {
            // Blocks until the reply arrives. Because the binding is Wrapped/Literal, the array
            // elements become child elements of an UpdateLicenseParameters wrapper in
            // urn:WelleLiaWebServices, so their order must match the declared parameter order. A
            // server fault surfaces as a SoapException thrown from Invoke.
            this.Invoke("UpdateLicenseParameters", new object[] {
                        sessionId,
                        licenseInfo});
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginUpdateLicenseParameters(int sessionId, LicenseInfo licenseInfo, System.AsyncCallback callback, object asyncState) {
            // Starts the request without blocking. The returned IAsyncResult must later go to
            // EndUpdateLicenseParameters, which finishes the call and surfaces any error.
            return this.BeginInvoke("UpdateLicenseParameters", new object[] {
                        sessionId,
                        licenseInfo}, callback, asyncState);
        }
        
        /// <remarks/>
        public void EndUpdateLicenseParameters(System.IAsyncResult asyncResult) {
            // Waits if the call is still running and rethrows any failure from it. The result
            // array is ignored because the operation returns nothing.
            this.EndInvoke(asyncResult);
        }
        
        /// <remarks/>
        public void UpdateLicenseParametersAsync(int sessionId, LicenseInfo licenseInfo) {
            // Short overload; supplies a null userState to the full overload below.
            this.UpdateLicenseParametersAsync(sessionId, licenseInfo, null);
        }
        
        /// <remarks/>
        public void UpdateLicenseParametersAsync(int sessionId, LicenseInfo licenseInfo, object userState) {
            // Same lazy, one-time creation of the callback delegate as for the other operations;
            // this one is stored in its own field.
            if ((this.UpdateLicenseParametersOperationCompleted == null)) {
                this.UpdateLicenseParametersOperationCompleted = new System.Threading.SendOrPostCallback(this.OnUpdateLicenseParametersOperationCompleted);
            }
            // The arguments are listed in the same order as the blocking UpdateLicenseParameters
            // so both paths build identical requests.
            this.InvokeAsync("UpdateLicenseParameters", new object[] {
                        sessionId,
                        licenseInfo}, this.UpdateLicenseParametersOperationCompleted, userState);
        }
        
        /// <summary>
        /// Runs when the async UpdateLicenseParameters call finishes, fails or is cancelled.
        /// </summary>
        private void OnUpdateLicenseParametersOperationCompleted(object arg) {
            if ((this.UpdateLicenseParametersCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // The operation has no return value, so plain AsyncCompletedEventArgs is used and
                // invokeArgs.Results is not passed on; subscribers can only inspect Error,
                // Cancelled and UserState.
                this.UpdateLicenseParametersCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#ResetLicenseParameters", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void ResetLicenseParameters(int sessionId) {
            // Sends only the session id; nothing is returned, so success means no exception was
            // thrown.
            this.Invoke("ResetLicenseParameters", new object[] {
                        sessionId});
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginResetLicenseParameters(int sessionId, System.AsyncCallback callback, object asyncState) {
            // Begin half of the pattern; the callback, if any, runs when the request completes,
            // and asyncState comes back on the IAsyncResult.
            return this.BeginInvoke("ResetLicenseParameters", new object[] {
                        sessionId}, callback, asyncState);
        }
        
        /// <remarks/>
        public void EndResetLicenseParameters(System.IAsyncResult asyncResult) {
            // Must receive the IAsyncResult from BeginResetLicenseParameters; errors from the
            // request are raised here rather than in Begin.
            this.EndInvoke(asyncResult);
        }
        
        /// <remarks/>
        public void ResetLicenseParametersAsync(int sessionId) {
            this.ResetLicenseParametersAsync(sessionId, null);
        }
        
        /// <remarks/>
        public void ResetLicenseParametersAsync(int sessionId, object userState) {
            // The delegate is cached so repeated ResetLicenseParametersAsync calls share one
            // callback.
            if ((this.ResetLicenseParametersOperationCompleted == null)) {
                this.ResetLicenseParametersOperationCompleted = new System.Threading.SendOrPostCallback(this.OnResetLicenseParametersOperationCompleted);
            }
            this.InvokeAsync("ResetLicenseParameters", new object[] {
                        sessionId}, this.ResetLicenseParametersOperationCompleted, userState);
        }
        
        /// <summary>
        /// Completion handler for ResetLicenseParametersAsync; like the other void operations it
        /// forwards only status and state.
        /// </summary>
        private void OnResetLicenseParametersOperationCompleted(object arg) {
            if ((this.ResetLicenseParametersCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ResetLicenseParametersCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetNewTicket", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public bool GetNewTicket(int sessionId, int stationType, out TicketInfo ticketInfo) {
            // Invoke returns the reply as an array: slot 0 is the boolean return element named
            // "return", slot 1 is the out parameter. For a reply of true plus a ticket, results is
            // { true, ticket }.
            object[] results = this.Invoke("GetNewTicket", new object[] {
                        sessionId,
                        stationType});
            // The out parameter is assigned from slot 1 before the return value is read, so the
            // caller receives both values from one reply.
            ticketInfo = ((TicketInfo)(results[1]));
            // Unboxing to bool; slot 0 holds the deserialized "return" element.
            return ((bool)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetNewTicket(int sessionId, int stationType, System.AsyncCallback callback, object asyncState) {
            // Sends sessionId and stationType in the same order as the blocking GetNewTicket; the
            // out ticket is only available from EndGetNewTicket.
            return this.BeginInvoke("GetNewTicket", new object[] {
                        sessionId,
                        stationType}, callback, asyncState);
        }
        
        /// <remarks/>
        public bool EndGetNewTicket(System.IAsyncResult asyncResult, out TicketInfo ticketInfo) {
            // EndInvoke yields the same array layout as Invoke, so the unpacking below mirrors
            // GetNewTicket exactly.
            object[] results = this.EndInvoke(asyncResult);
            ticketInfo = ((TicketInfo)(results[1]));
            return ((bool)(results[0]));
        }
        
        /// <remarks/>
        public void GetNewTicketAsync(int sessionId, int stationType) {
            // Forwards with a null userState.
            this.GetNewTicketAsync(sessionId, stationType, null);
        }
        
        /// <remarks/>
        public void GetNewTicketAsync(int sessionId, int stationType, object userState) {
            // Lazily creates and caches the GetNewTicket completion delegate.
            if ((this.GetNewTicketOperationCompleted == null)) {
                this.GetNewTicketOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetNewTicketOperationCompleted);
            }
            // Starts the async request; the boolean result and the ticket arrive later inside the
            // completion event args instead of through an out parameter.
            this.InvokeAsync("GetNewTicket", new object[] {
                        sessionId,
                        stationType}, this.GetNewTicketOperationCompleted, userState);
        }
        
        /// <summary>
        /// Receives the InvokeCompletedEventArgs for a finished GetNewTicketAsync call.
        /// </summary>
        private void OnGetNewTicketOperationCompleted(object arg) {
            if ((this.GetNewTicketCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Results holds the boolean and the ticket in slots 0 and 1; the typed event args
                // receive the whole array.
                this.GetNewTicketCompleted(this, new GetNewTicketCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#UpdateTicket", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public bool UpdateTicket(int sessionId, int ticketId, out TicketInfo ticketInfo) {
            // Same reply layout as GetNewTicket: slot 0 is the boolean return, slot 1 the
            // refreshed ticket data for ticketId.
            object[] results = this.Invoke("UpdateTicket", new object[] {
                        sessionId,
                        ticketId});
            // The out ticket comes from slot 1 and the return flag from slot 0 of the same reply
            // array.
            ticketInfo = ((TicketInfo)(results[1]));
            return ((bool)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginUpdateTicket(int sessionId, int ticketId, System.AsyncCallback callback, object asyncState) {
            // The ticket id goes after the session id, matching the wrapped request element order
            // of the blocking call.
            return this.BeginInvoke("UpdateTicket", new object[] {
                        sessionId,
                        ticketId}, callback, asyncState);
        }
        
        /// <remarks/>
        public bool EndUpdateTicket(System.IAsyncResult asyncResult, out TicketInfo ticketInfo) {
            // Completes a BeginUpdateTicket call and unpacks the array in the same way as
            // UpdateTicket.
            object[] results = this.EndInvoke(asyncResult);
            ticketInfo = ((TicketInfo)(results[1]));
            return ((bool)(results[0]));
        }
        
        /// <remarks/>
        public void UpdateTicketAsync(int sessionId, int ticketId) {
            // Forwards to the full overload with no state object.
            this.UpdateTicketAsync(sessionId, ticketId, null);
        }
        
        /// <remarks/>
        public void UpdateTicketAsync(int sessionId, int ticketId, object userState) {
            // One cached delegate serves every UpdateTicketAsync call on this instance.
            if ((this.UpdateTicketOperationCompleted == null)) {
                this.UpdateTicketOperationCompleted = new System.Threading.SendOrPostCallback(this.OnUpdateTicketOperationCompleted);
            }
            // Starts the request; its result is delivered only through UpdateTicketCompleted.
            this.InvokeAsync("UpdateTicket", new object[] {
                        sessionId,
                        ticketId}, this.UpdateTicketOperationCompleted, userState);
        }
        
        /// <summary>
        /// Completion handler for UpdateTicketAsync.
        /// </summary>
        private void OnUpdateTicketOperationCompleted(object arg) {
            if ((this.UpdateTicketCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // The whole Results array is handed to the typed args, so the boolean and the
                // ticket stay together.
                this.UpdateTicketCompleted(this, new UpdateTicketCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#ReleaseTicket", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void ReleaseTicket(int sessionId, int ticketId) {
            // Fire-and-wait call with no reply payload; a server-side failure appears as an
            // exception from Invoke.
            this.Invoke("ReleaseTicket", new object[] {
                        sessionId,
                        ticketId});
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginReleaseTicket(int sessionId, int ticketId, System.AsyncCallback callback, object asyncState) {
            // Begin form for releasing a ticket; pair it with EndReleaseTicket.
            return this.BeginInvoke("ReleaseTicket", new object[] {
                        sessionId,
                        ticketId}, callback, asyncState);
        }
        
        /// <remarks/>
        public void EndReleaseTicket(System.IAsyncResult asyncResult) {
            // Completes the release and rethrows any error; there is nothing to return.
            this.EndInvoke(asyncResult);
        }
        
        /// <remarks/>
        public void ReleaseTicketAsync(int sessionId, int ticketId) {
            // Null userState overload.
            this.ReleaseTicketAsync(sessionId, ticketId, null);
        }
        
        /// <remarks/>
        public void ReleaseTicketAsync(int sessionId, int ticketId, object userState) {
            // Caches the release completion delegate on first use.
            if ((this.ReleaseTicketOperationCompleted == null)) {
                this.ReleaseTicketOperationCompleted = new System.Threading.SendOrPostCallback(this.OnReleaseTicketOperationCompleted);
            }
            this.InvokeAsync("ReleaseTicket", new object[] {
                        sessionId,
                        ticketId}, this.ReleaseTicketOperationCompleted, userState);
        }
        
        /// <summary>
        /// Completion handler for ReleaseTicketAsync; only error, cancellation and state are
        /// reported.
        /// </summary>
        private void OnReleaseTicketOperationCompleted(object arg) {
            if ((this.ReleaseTicketCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.ReleaseTicketCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetTickets", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("tickets", IsNullable=true)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public TicketInfo[] GetTickets(string licenseNumber) {
            // The license number is the only argument. The reply's "tickets" array is declared
            // nullable, so the server may send it as a nil element.
            object[] results = this.Invoke("GetTickets", new object[] {
                        licenseNumber});
            // Because the array is nullable, the result can be null as well as empty; callers
            // should test for both.
            return ((TicketInfo[])(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetTickets(string licenseNumber, System.AsyncCallback callback, object asyncState) {
            // Begin form of GetTickets; the array is obtained from EndGetTickets.
            return this.BeginInvoke("GetTickets", new object[] {
                        licenseNumber}, callback, asyncState);
        }
        
        /// <remarks/>
        public TicketInfo[] EndGetTickets(System.IAsyncResult asyncResult) {
            // Same unpacking as GetTickets, with the same possibility of a null array.
            object[] results = this.EndInvoke(asyncResult);
            return ((TicketInfo[])(results[0]));
        }
        
        /// <remarks/>
        public void GetTicketsAsync(string licenseNumber) {
            this.GetTicketsAsync(licenseNumber, null);
        }
        
        /// <remarks/>
        public void GetTicketsAsync(string licenseNumber, object userState) {
            // Lazily creates the GetTickets completion delegate.
            if ((this.GetTicketsOperationCompleted == null)) {
                this.GetTicketsOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetTicketsOperationCompleted);
            }
            // The ticket array arrives later in GetTicketsCompleted rather than as a return value.
            this.InvokeAsync("GetTickets", new object[] {
                        licenseNumber}, this.GetTicketsOperationCompleted, userState);
        }
        
        private void OnGetTicketsOperationCompleted(object arg) {
            if ((this.GetTicketsCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Results carries the possibly null ticket array in slot 0 for the typed args.
                this.GetTicketsCompleted(this, new GetTicketsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetLoggedOnUserName", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public string GetLoggedOnUserName() {
            // Takes no arguments; slot 0 holds the string from the "return" element, which may be
            // null.
            object[] results = this.Invoke("GetLoggedOnUserName", new object[0]);
            return ((string)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetLoggedOnUserName(System.AsyncCallback callback, object asyncState) {
            // Begin form with no request arguments.
            return this.BeginInvoke("GetLoggedOnUserName", new object[0], callback, asyncState);
        }
        
        /// <remarks/>
        public string EndGetLoggedOnUserName(System.IAsyncResult asyncResult) {
            // Returns slot 0 as a string, as the blocking form does.
            object[] results = this.EndInvoke(asyncResult);
            return ((string)(results[0]));
        }
        
        /// <remarks/>
        public void GetLoggedOnUserNameAsync() {
            this.GetLoggedOnUserNameAsync(null);
        }
        
        /// <remarks/>
        public void GetLoggedOnUserNameAsync(object userState) {
            // Caches the completion delegate for GetLoggedOnUserNameAsync.
            if ((this.GetLoggedOnUserNameOperationCompleted == null)) {
                this.GetLoggedOnUserNameOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetLoggedOnUserNameOperationCompleted);
            }
            this.InvokeAsync("GetLoggedOnUserName", new object[0], this.GetLoggedOnUserNameOperationCompleted, userState);
        }
        
        /// <summary>
        /// Completion handler for GetLoggedOnUserNameAsync.
        /// </summary>
        private void OnGetLoggedOnUserNameOperationCompleted(object arg) {
            if ((this.GetLoggedOnUserNameCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // The typed args receive Results so the user name can be read from slot 0.
                this.GetLoggedOnUserNameCompleted(this, new GetLoggedOnUserNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetBLOB", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return", DataType="base64Binary")]
        public byte[] GetBLOB(int requestedSize) {
            // requestedSize is sent as a plain integer. The reply element is declared
            // base64Binary, so the returned text is decoded back into a byte array by the
            // serializer.
            object[] results = this.Invoke("GetBLOB", new object[] {
                        requestedSize});
            // The decoded bytes come from slot 0; their length depends on the server, not on any
            // check made here.
            return ((byte[])(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetBLOB(int requestedSize, System.AsyncCallback callback, object asyncState) {
            // Begin form of GetBLOB; the bytes are obtained from EndGetBLOB.
            return this.BeginInvoke("GetBLOB", new object[] {
                        requestedSize}, callback, asyncState);
        }
        
        /// <remarks/>
        public byte[] EndGetBLOB(System.IAsyncResult asyncResult) {
            // Same base64-decoded array as the blocking form.
            object[] results = this.EndInvoke(asyncResult);
            return ((byte[])(results[0]));
        }
        
        /// <remarks/>
        public void GetBLOBAsync(int requestedSize) {
            this.GetBLOBAsync(requestedSize, null);
        }
        
        /// <remarks/>
        public void GetBLOBAsync(int requestedSize, object userState) {
            // Caches the GetBLOB completion delegate.
            if ((this.GetBLOBOperationCompleted == null)) {
                this.GetBLOBOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetBLOBOperationCompleted);
            }
            // The blob is delivered later through GetBLOBCompleted.
            this.InvokeAsync("GetBLOB", new object[] {
                        requestedSize}, this.GetBLOBOperationCompleted, userState);
        }
        
        /// <summary>
        /// Completion handler for GetBLOBAsync.
        /// </summary>
        private void OnGetBLOBOperationCompleted(object arg) {
            if ((this.GetBLOBCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Slot 0 of Results holds the decoded byte array for the typed args.
                this.GetBLOBCompleted(this, new GetBLOBCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SendBLOB", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void SendBLOB([System.Xml.Serialization.XmlElementAttribute(DataType="base64Binary")] byte[] pInBlob) {
            // The parameter is declared base64Binary, so the bytes are sent as base64 text; every
            // 3 bytes become 4 characters, so a 3000-byte array occupies 4000 characters in the
            // request.
            this.Invoke("SendBLOB", new object[] {
                        pInBlob});
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginSendBLOB(byte[] pInBlob, System.AsyncCallback callback, object asyncState) {
            // Begin form; the array must not be modified while the request may still be
            // serializing it.
            return this.BeginInvoke("SendBLOB", new object[] {
                        pInBlob}, callback, asyncState);
        }
        
        /// <remarks/>
        public void EndSendBLOB(System.IAsyncResult asyncResult) {
            // Completes SendBLOB and rethrows any error; there is no reply payload.
            this.EndInvoke(asyncResult);
        }
        
        /// <remarks/>
        public void SendBLOBAsync(byte[] pInBlob) {
            this.SendBLOBAsync(pInBlob, null);
        }
        
        /// <remarks/>
        public void SendBLOBAsync(byte[] pInBlob, object userState) {
            // Caches the SendBLOB completion delegate.
            if ((this.SendBLOBOperationCompleted == null)) {
                this.SendBLOBOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSendBLOBOperationCompleted);
            }
            this.InvokeAsync("SendBLOB", new object[] {
                        pInBlob}, this.SendBLOBOperationCompleted, userState);
        }
        
        /// <summary>
        /// Completion handler for SendBLOBAsync; only status and state are reported.
        /// </summary>
        private void OnSendBLOBOperationCompleted(object arg) {
            if ((this.SendBLOBCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SendBLOBCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetStatistics", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("methodsStatistics", IsNullable=true)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        public MethodStatistics[] GetStatistics(out int processId, out int threadId) {
            // No arguments. The reply fills three slots: 0 is the nullable statistics array, 1 the
            // process id, 2 the thread id. A reply of { stats, 4120, 7 } sets processId to 4120
            // and threadId to 7.
            object[] results = this.Invoke("GetStatistics", new object[0]);
            // Both out parameters are assigned before returning, reading slots 1 and 2 of the same
            // array.
            processId = ((int)(results[1]));
            threadId = ((int)(results[2]));
            return ((MethodStatistics[])(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetStatistics(System.AsyncCallback callback, object asyncState) {
            // Begin form; the ids and the array are unpacked only in EndGetStatistics.
            return this.BeginInvoke("GetStatistics", new object[0], callback, asyncState);
        }
        
        /// <remarks/>
        public MethodStatistics[] EndGetStatistics(System.IAsyncResult asyncResult, out int processId, out int threadId) {
            // Unpacks the same three-slot layout as GetStatistics.
            object[] results = this.EndInvoke(asyncResult);
            processId = ((int)(results[1]));
            threadId = ((int)(results[2]));
            return ((MethodStatistics[])(results[0]));
        }
        
        /// <remarks/>
        public void GetStatisticsAsync() {
            this.GetStatisticsAsync(null);
        }
        
        /// <remarks/>
        public void GetStatisticsAsync(object userState) {
            // Caches the GetStatistics completion delegate.
            if ((this.GetStatisticsOperationCompleted == null)) {
                this.GetStatisticsOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetStatisticsOperationCompleted);
            }
            // With the async form, the two ids and the array all travel inside Results to
            // GetStatisticsCompleted.
            this.InvokeAsync("GetStatistics", new object[0], this.GetStatisticsOperationCompleted, userState);
        }
        
        private void OnGetStatisticsOperationCompleted(object arg) {
            if ((this.GetStatisticsCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // The whole three-element Results array goes to the typed args, so all three
                // values stay available.
                this.GetStatisticsCompleted(this, new GetStatisticsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#GetWorkstationTypes", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlArrayAttribute("workstationTypes", IsNullable=true)]
        [return: System.Xml.Serialization.XmlArrayItemAttribute("workstationType", IsNullable=false)]
        public WorkstationTypeInfo[] GetWorkstationTypes(int projectId) {
            // The reply array is named "workstationTypes" with "workstationType" items and may
            // come back as nil.
            object[] results = this.Invoke("GetWorkstationTypes", new object[] {
                        projectId});
            // Can be null as well as empty because the array is declared nullable.
            return ((WorkstationTypeInfo[])(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginGetWorkstationTypes(int projectId, System.AsyncCallback callback, object asyncState) {
            // Begin form keyed by project id.
            return this.BeginInvoke("GetWorkstationTypes", new object[] {
                        projectId}, callback, asyncState);
        }
        
        /// <remarks/>
        public WorkstationTypeInfo[] EndGetWorkstationTypes(System.IAsyncResult asyncResult) {
            // Same unpacking and null possibility as GetWorkstationTypes.
            object[] results = this.EndInvoke(asyncResult);
            return ((WorkstationTypeInfo[])(results[0]));
        }
        
        /// <remarks/>
        public void GetWorkstationTypesAsync(int projectId) {
            this.GetWorkstationTypesAsync(projectId, null);
        }
        
        /// <remarks/>
        public void GetWorkstationTypesAsync(int projectId, object userState) {
            // Caches the GetWorkstationTypes completion delegate.
            if ((this.GetWorkstationTypesOperationCompleted == null)) {
                this.GetWorkstationTypesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnGetWorkstationTypesOperationCompleted);
            }
            this.InvokeAsync("GetWorkstationTypes", new object[] {
                        projectId}, this.GetWorkstationTypesOperationCompleted, userState);
        }
        
        /// <summary>
        /// Completion handler for GetWorkstationTypesAsync.
        /// </summary>
        private void OnGetWorkstationTypesOperationCompleted(object arg) {
            if ((this.GetWorkstationTypesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                // Slot 0 of Results holds the possibly null type array.
                this.GetWorkstationTypesCompleted(this, new GetWorkstationTypesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#SaveWorkstationTypes", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        public void SaveWorkstationTypes(int projectId, [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)] [System.Xml.Serialization.XmlArrayItemAttribute("workstationType", IsNullable=false)] WorkstationTypeInfo[] workstationTypes) {
            // The array is declared nullable, so passing null sends a nil "workstationTypes"
            // element instead of leaving it out. Items are written as "workstationType" elements,
            // mirroring the shape returned by GetWorkstationTypes.
            this.Invoke("SaveWorkstationTypes", new object[] {
                        projectId,
                        workstationTypes});
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginSaveWorkstationTypes(int projectId, WorkstationTypeInfo[] workstationTypes, System.AsyncCallback callback, object asyncState) {
            // The arguments are in the same order as the blocking SaveWorkstationTypes.
            return this.BeginInvoke("SaveWorkstationTypes", new object[] {
                        projectId,
                        workstationTypes}, callback, asyncState);
        }
        
        /// <remarks/>
        public void EndSaveWorkstationTypes(System.IAsyncResult asyncResult) {
            // Completes the save and surfaces any error; no data comes back.
            this.EndInvoke(asyncResult);
        }
        
        /// <remarks/>
        public void SaveWorkstationTypesAsync(int projectId, WorkstationTypeInfo[] workstationTypes) {
            this.SaveWorkstationTypesAsync(projectId, workstationTypes, null);
        }
        
        /// <remarks/>
        public void SaveWorkstationTypesAsync(int projectId, WorkstationTypeInfo[] workstationTypes, object userState) {
            // Caches the SaveWorkstationTypes completion delegate.
            if ((this.SaveWorkstationTypesOperationCompleted == null)) {
                this.SaveWorkstationTypesOperationCompleted = new System.Threading.SendOrPostCallback(this.OnSaveWorkstationTypesOperationCompleted);
            }
            this.InvokeAsync("SaveWorkstationTypes", new object[] {
                        projectId,
                        workstationTypes}, this.SaveWorkstationTypesOperationCompleted, userState);
        }
        
        /// <summary>
        /// Completion handler for SaveWorkstationTypesAsync; only status and state are reported.
        /// </summary>
        private void OnSaveWorkstationTypesOperationCompleted(object arg) {
            if ((this.SaveWorkstationTypesCompleted != null)) {
                System.Web.Services.Protocols.InvokeCompletedEventArgs invokeArgs = ((System.Web.Services.Protocols.InvokeCompletedEventArgs)(arg));
                this.SaveWorkstationTypesCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState));
            }
        }
        
        /// <remarks/>
        [System.Web.Services.Protocols.SoapDocumentMethodAttribute("#AddWorkstationType", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)]
        [return: System.Xml.Serialization.XmlElementAttribute("return")]
        public int AddWorkstationType(WorkstationTypeInfo type) {
            // Sends one type object and reads an integer back from the "return" element in slot 0.
            object[] results = this.Invoke("AddWorkstationType", new object[] {
                        type});
            // Unboxes slot 0 to int.
            return ((int)(results[0]));
        }
        
        /// <remarks/>
        public System.IAsyncResult BeginAddWorkstationType(WorkstationTypeInfo type, System.AsyncCallback callback, object asyncState) {
            // Begin form; the integer is obtained from EndAddWorkstationType.
            return this.BeginInvoke("AddWorkstationType", new object[] {
                        type}, callback, asyncState);
        }
        
        /// <remarks/>
        public int EndAddWorkstationType(System.IAsyncResult asyncResult) {
            // Reads the same integer slot as AddWorkstationType.
            object[] results = this.EndInvoke(asyncResult);
            return ((int)(results[0]));
        }
        
        /// <remarks/>
        public void AddWorkstationTypeAsync(WorkstationTypeInfo type) {
            // Forwards to the overload that takes a userState, passing null.
            this.AddWorkstationTypeAsync(type, null);
        }
    }
}
