// The event-based asynchronous members of SendTaskToException, which 008's proxy (the source of the other operations
// in WelleLiaWebServiceSoapClient.Operations.cs) does not carry; same pattern as its other wrapped operations.
namespace Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi {

    public partial class WelleLiaWebServiceSoapClient {

        /// <summary>
        /// Created on the first SendTaskToExceptionAsync call and reused after that. Together with
        /// the two fields below it forms the begin, end and completion delegates that InvokeAsync
        /// takes.
        /// </summary>
        private BeginOperationDelegate onBeginSendTaskToExceptionDelegate;

        private EndOperationDelegate onEndSendTaskToExceptionDelegate;

        private System.Threading.SendOrPostCallback onSendTaskToExceptionCompletedDelegate;

        /// <summary>
        /// Raised through OnSendTaskToExceptionCompleted when an async call finishes, carrying its
        /// error, cancellation flag and user state. The operation returns no data, so plain
        /// AsyncCompletedEventArgs is used.
        /// </summary>
        public event System.EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SendTaskToExceptionCompleted;

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private System.IAsyncResult BeginSendTaskToException(int sessionId, int taskId, string comment, bool needPostprocessing, System.AsyncCallback callback, object asyncState) {
            // Packs the four arguments into a new request body and passes it to the Begin method
            // reached through the WelleLiaWebServiceSoap interface.
            SendTaskToExceptionRequest inValue = new SendTaskToExceptionRequest();
            inValue.Body = new SendTaskToExceptionRequestBody();
            inValue.Body.sessionId = sessionId;
            inValue.Body.taskId = taskId;
            inValue.Body.comment = comment;
            inValue.Body.needPostprocessing = needPostprocessing;
            return ((WelleLiaWebServiceSoap)(this)).BeginSendTaskToException(inValue, callback, asyncState);
        }

        [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
        private void EndSendTaskToException(System.IAsyncResult result) {
            // The response is read only to finish the call and is then dropped. An exception
            // thrown by the End call reaches InvokeAsync, which reports it as the event's Error.
            SendTaskToExceptionResponse retVal = ((WelleLiaWebServiceSoap)(this)).EndSendTaskToException(result);
        }

        private System.IAsyncResult OnBeginSendTaskToException(object[] inValues, System.AsyncCallback callback, object asyncState) {
            // The array order (session, task, comment, postprocessing flag) must match the one
            // SendTaskToExceptionAsync builds. Any other order fails these casts.
            int sessionId = ((int)(inValues[0]));
            int taskId = ((int)(inValues[1]));
            string comment = ((string)(inValues[2]));
            bool needPostprocessing = ((bool)(inValues[3]));
            return this.BeginSendTaskToException(sessionId, taskId, comment, needPostprocessing, callback, asyncState);
        }

        private object[] OnEndSendTaskToException(System.IAsyncResult result) {
            this.EndSendTaskToException(result);
            // Null, because the operation gives the completion handler no results.
            return null;
        }

        private void OnSendTaskToExceptionCompleted(object state) {
            // With no subscriber the completion is dropped, including any error it carries.
            if ((this.SendTaskToExceptionCompleted != null)) {
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.SendTaskToExceptionCompleted(this, new System.ComponentModel.AsyncCompletedEventArgs(e.Error, e.Cancelled, e.UserState));
            }
        }

        public void SendTaskToExceptionAsync(int sessionId, int taskId, string comment, bool needPostprocessing) {
            this.SendTaskToExceptionAsync(sessionId, taskId, comment, needPostprocessing, null);
        }

        public void SendTaskToExceptionAsync(int sessionId, int taskId, string comment, bool needPostprocessing, object userState) {
            // The delegates are built once and cached in fields. InvokeAsync then drives begin,
            // then end, then completion, and hands userState back through the event (null from the
            // shorter overload).
            if ((this.onBeginSendTaskToExceptionDelegate == null)) {
                this.onBeginSendTaskToExceptionDelegate = new BeginOperationDelegate(this.OnBeginSendTaskToException);
            }
            if ((this.onEndSendTaskToExceptionDelegate == null)) {
                this.onEndSendTaskToExceptionDelegate = new EndOperationDelegate(this.OnEndSendTaskToException);
            }
            if ((this.onSendTaskToExceptionCompletedDelegate == null)) {
                this.onSendTaskToExceptionCompletedDelegate = new System.Threading.SendOrPostCallback(this.OnSendTaskToExceptionCompleted);
            }
            base.InvokeAsync(this.onBeginSendTaskToExceptionDelegate, new object[] {
                        sessionId,
                        taskId,
                        comment,
                        needPostprocessing}, this.onEndSendTaskToExceptionDelegate, this.onSendTaskToExceptionCompletedDelegate, userState);
        }
    }
}
