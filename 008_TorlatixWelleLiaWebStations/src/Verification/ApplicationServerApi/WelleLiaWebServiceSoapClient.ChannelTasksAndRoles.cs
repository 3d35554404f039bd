/*
 * Implements the asynchronous Begin/End pairs of the SOAP service contract on the client's inner
 * channel, each of which forwards to ChannelBase's BeginInvoke or EndInvoke under a fixed
 * operation name. A Begin method packs its parameters into an object array in contract order,
 * starts the call and hands back the IAsyncResult. The matching End method passes the same
 * operation name, an empty array and that IAsyncResult to EndInvoke, then casts the reply to the
 * response type. Callers must give each End method the IAsyncResult from the Begin call of the
 * same operation.
 */
namespace Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi {
    public partial class WelleLiaWebServiceSoapClient : System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {
        
        private partial class WelleLiaWebServiceSoapClientChannel : System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.ChannelBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {
            
            /// <summary>
            /// Collects the reply of a GetAvailableTasksExt call that was started with the same
            /// operation name.
            /// </summary>
            public GetAvailableTasksExtResponse EndGetAvailableTasksExt(System.IAsyncResult result) {
                // The array is empty because the operation has no out or ref parameters for
                // EndInvoke to fill.
                object[] _args = new object[0];
                // The cast holds only if the service answers this operation with this response
                // type; an IAsyncResult from another operation makes EndInvoke fail.
                GetAvailableTasksExtResponse _result = ((GetAvailableTasksExtResponse)(base.EndInvoke("GetAvailableTasksExt", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// The whole request message object is the single argument, so the request's fields are
            /// not passed separately.
            /// </summary>
            public System.IAsyncResult BeginGetAvailableTasksByStageIdExt(GetAvailableTasksByStageIdExtRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                // WCF invokes the callback when the call completes, and asyncState comes back as
                // AsyncState on the returned IAsyncResult.
                System.IAsyncResult _result = base.BeginInvoke("GetAvailableTasksByStageIdExt", _args, callback, asyncState);
                return _result;
            }
            
            public GetAvailableTasksByStageIdExtResponse EndGetAvailableTasksByStageIdExt(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetAvailableTasksByStageIdExtResponse _result = ((GetAvailableTasksByStageIdExtResponse)(base.EndInvoke("GetAvailableTasksByStageIdExt", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// Like the stage-based task query, this sends a single request message object.
            /// </summary>
            public System.IAsyncResult BeginGetUserStatistics(GetUserStatisticsRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetUserStatistics", _args, callback, asyncState);
                return _result;
            }
            
            public GetUserStatisticsResponse EndGetUserStatistics(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetUserStatisticsResponse _result = ((GetUserStatisticsResponse)(base.EndInvoke("GetUserStatistics", _args, result)));
                return _result;
            }

            /// <summary>
            /// The int projectId is boxed into the argument array as the operation's only
            /// parameter.
            /// </summary>
            public System.IAsyncResult BeginGetRoles(int projectId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = projectId;
                System.IAsyncResult _result = base.BeginInvoke("GetRoles", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// The reply is cast to roles, which is the same result type that GetUserRoles returns.
            /// </summary>
            public roles EndGetRoles(System.IAsyncResult result) {
                object[] _args = new object[0];
                roles _result = ((roles)(base.EndInvoke("GetRoles", _args, result)));
                return _result;
            }
            
            public System.IAsyncResult BeginGetUserRoles(int projectId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = projectId;
                System.IAsyncResult _result = base.BeginInvoke("GetUserRoles", _args, callback, asyncState);
                return _result;
            }
            
            public roles EndGetUserRoles(System.IAsyncResult result) {
                object[] _args = new object[0];
                roles _result = ((roles)(base.EndInvoke("GetUserRoles", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// Arguments go in contract order: sessionId, taskId, then priority, so
            /// SetTaskPriority(7, 42, 3) sends [7, 42, 3].
            /// </summary>
            public System.IAsyncResult BeginSetTaskPriority(int sessionId, int taskId, int priority, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[3];
                _args[0] = sessionId;
                _args[1] = taskId;
                _args[2] = priority;
                System.IAsyncResult _result = base.BeginInvoke("SetTaskPriority", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// There is no reply value, but this call is still needed to finish the operation, and
            /// it rethrows any fault the call raised.
            /// </summary>
            public void EndSetTaskPriority(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("SetTaskPriority", _args, result);
            }
            
            /// <summary>
            /// The argument layout matches SetTaskPriority, with documentId in the second slot.
            /// </summary>
            public System.IAsyncResult BeginSetDocumentPriority(int sessionId, int documentId, int priority, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[3];
                _args[0] = sessionId;
                _args[1] = documentId;
                _args[2] = priority;
                System.IAsyncResult _result = base.BeginInvoke("SetDocumentPriority", _args, callback, asyncState);
                return _result;
            }
            
            public void EndSetDocumentPriority(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("SetDocumentPriority", _args, result);
            }
        }
    }
}
