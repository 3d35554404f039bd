/*
 * Exposes a SOAP web service's operations through events and an asynchronous OpenSession call,
 * completing the event-based async pattern over a channel proxy. The explicit interface methods
 * pass Begin/End calls straight to the channel. The private OnBegin/OnEnd adapters reshape them:
 * the int result is wrapped in an object array. OnOpenSessionCompleted turns that array into typed
 * event arguments for subscribers.
 */
namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    using System.ServiceModel;
    using System.ComponentModel;
    using System;
    
    
    public partial class WelleLiaWebServiceSoapClient : ClientBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {
        /// <summary>
        /// Each event fires when its matching asynchronous operation finishes. Events typed with
        /// plain AsyncCompletedEventArgs belong to operations with no result value, so handlers get
        /// only the error, cancellation flag and user state.
        /// </summary>
        public event EventHandler<HasRightsForBatchTypeCompletedEventArgs> HasRightsForBatchTypeCompleted;
        public event EventHandler<GetSettingValueCompletedEventArgs> GetSettingValueCompleted;
        public event EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SetSettingValueCompleted;
        public event EventHandler<FindUserCompletedEventArgs> FindUserCompleted;
        public event EventHandler<AddUserIfNotExistCompletedEventArgs> AddUserIfNotExistCompleted;
        public event EventHandler<GetUserCompletedEventArgs> GetUserCompleted;
        public event EventHandler<GetUsersCompletedEventArgs> GetUsersCompleted;
        public event EventHandler<CreateRequestCompletedEventArgs> CreateRequestCompleted;
        public event EventHandler<System.ComponentModel.AsyncCompletedEventArgs> DeleteRequestCompleted;
        public event EventHandler<GetRequestStatusCompletedEventArgs> GetRequestStatusCompleted;
        public event EventHandler<System.ComponentModel.AsyncCompletedEventArgs> SetRequestStatusCompleted;
        public event EventHandler<GetRequestsCompletedEventArgs> GetRequestsCompleted;
        public event EventHandler<GetAvailableQueuesCompletedEventArgs> GetAvailableQueuesCompleted;
        public event EventHandler<AddNewBatchExtCompletedEventArgs> AddNewBatchExtCompleted;
        public event EventHandler<GetBatchesExtCompletedEventArgs> GetBatchesExtCompleted;
        public event EventHandler<GetTaskExtCompletedEventArgs> GetTaskExtCompleted;
        public event EventHandler<GetTaskByStageIdExtCompletedEventArgs> GetTaskByStageIdExtCompleted;
        public event EventHandler<GetAvailableTasksExtCompletedEventArgs> GetAvailableTasksExtCompleted;
        public event EventHandler<GetAvailableTasksByStageIdExtCompletedEventArgs> GetAvailableTasksByStageIdExtCompleted;
        public event EventHandler<GetUserStatisticsCompletedEventArgs> GetUserStatisticsCompleted;
        public event EventHandler<System.ComponentModel.AsyncCompletedEventArgs> OpenCompleted;
        public event EventHandler<System.ComponentModel.AsyncCompletedEventArgs> CloseCompleted;

        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        IAsyncResult WelleLiaWebServiceSoap.BeginOpenSession(AsyncCallback callback, object asyncState) {
            // Forwards to the channel proxy that ClientBase manages, so the IAsyncResult returned
            // here is the one EndOpenSession must later receive.
            return base.Channel.BeginOpenSession(callback, asyncState);
        }
        
        [EditorBrowsableAttribute(EditorBrowsableState.Advanced)]
        int WelleLiaWebServiceSoap.EndOpenSession(IAsyncResult result) {
            return base.Channel.EndOpenSession(result);
        }
        
        private IAsyncResult OnBeginOpenSession(object[] inValues, AsyncCallback callback, object asyncState) {
            // The cast is needed because BeginOpenSession is an explicit interface member.
            // inValues goes unused because OpenSession takes no arguments.
            return ((WelleLiaWebServiceSoap)(this)).BeginOpenSession(callback, asyncState);
        }
        
        private object[] OnEndOpenSession(IAsyncResult result) {
            // Wraps the session int in a one-element array, the form later read back through
            // e.Results.
            int retVal = ((WelleLiaWebServiceSoap)(this)).EndOpenSession(result);
            return new object[] {
                    retVal};
        }
        
        private void OnOpenSessionCompleted(object state) {
            // With no subscribers the completion is simply dropped and no event arguments are
            // built.
            if ((this.OpenSessionCompleted != null)) {
                // state is cast directly, so this callback must only be given
                // InvokeAsyncCompletedEventArgs.
                InvokeAsyncCompletedEventArgs e = ((InvokeAsyncCompletedEventArgs)(state));
                this.OpenSessionCompleted(this, new OpenSessionCompletedEventArgs(e.Results, e.Error, e.Cancelled, e.UserState));
            }
        }
        
        public void OpenSessionAsync() {
            // Passes null as the user state, so handlers see a null UserState for calls made this
            // way.
            this.OpenSessionAsync(null);
        }
    }
}
