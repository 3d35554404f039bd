/*
 * Implements the asynchronous Begin/End method pairs of the WelleLiaWebServiceSoap contract on the
 * client's private channel class. Each call is forwarded to WCF's ChannelBase.BeginInvoke or
 * EndInvoke, using the operation name as a string. A Begin method packs its parameters into an
 * object array in declaration order and returns the IAsyncResult. The matching End method takes
 * that result, passes an empty argument array because none of these operations has out parameters,
 * and casts the returned object to the operation's response type. Callers must finish each Begin
 * call with the End method of the same operation.
 */
namespace Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi {
    using System;
    using System.ServiceModel;
    
    
    public partial class WelleLiaWebServiceSoapClient : System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.WelleLiaWebServiceSoap>, Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.WelleLiaWebServiceSoap {
        
        private partial class WelleLiaWebServiceSoapClientChannel : System.ServiceModel.ClientBase<Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.WelleLiaWebServiceSoap>.ChannelBase<Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.WelleLiaWebServiceSoap>, Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.WelleLiaWebServiceSoap {
            
            /// <summary>
            /// The single request object carries every input of the operation, so the argument
            /// array has one slot. The string "GetAvailableTasksExt" must match the contract's
            /// operation name, or the channel cannot dispatch the call.
            /// </summary>
            public System.IAsyncResult BeginGetAvailableTasksExt(Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetAvailableTasksExtRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetAvailableTasksExt", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// Pass the IAsyncResult returned by BeginGetAvailableTasksExt. Any exception raised by
            /// the remote call surfaces here rather than in Begin, as is usual for the Begin/End
            /// pattern.
            /// </summary>
            public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetAvailableTasksExtResponse EndGetAvailableTasksExt(System.IAsyncResult result) {
                object[] _args = new object[0];
                // EndInvoke returns object, so the cast fixes the response type. If the operation
                // name differs from the one used in Begin, the channel cannot match the pending
                // call.
                Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetAvailableTasksExtResponse _result = ((Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetAvailableTasksExtResponse)base.EndInvoke("GetAvailableTasksExt", _args, result));
                return _result;
            }
            
            /// <summary>
            /// Same shape as GetAvailableTasksExt, but it goes through a separate operation and its
            /// own request and response types.
            /// </summary>
            public System.IAsyncResult BeginGetAvailableTasksByStageIdExt(Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetAvailableTasksByStageIdExtRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetAvailableTasksByStageIdExt", _args, callback, asyncState);
                return _result;
            }
            
            public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetAvailableTasksByStageIdExtResponse EndGetAvailableTasksByStageIdExt(System.IAsyncResult result) {
                object[] _args = new object[0];
                Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetAvailableTasksByStageIdExtResponse _result = ((Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetAvailableTasksByStageIdExtResponse)base.EndInvoke("GetAvailableTasksByStageIdExt", _args, result));
                return _result;
            }
            
            /// <summary>
            /// Again one wrapped request object, so the argument array length stays at one.
            /// </summary>
            public System.IAsyncResult BeginGetUserStatistics(Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetUserStatisticsRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetUserStatistics", _args, callback, asyncState);
                return _result;
            }
            
            public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetUserStatisticsResponse EndGetUserStatistics(System.IAsyncResult result) {
                object[] _args = new object[0];
                Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetUserStatisticsResponse _result = ((Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.GetUserStatisticsResponse)base.EndInvoke("GetUserStatistics", _args, result));
                return _result;
            }
            
            /// <summary>
            /// Unlike the task and statistics calls, this one sends a bare int rather than a
            /// request wrapper. The boxed projectId is the only argument.
            /// </summary>
            public System.IAsyncResult BeginGetRoles(int projectId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = projectId;
                System.IAsyncResult _result = base.BeginInvoke("GetRoles", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// GetRoles and GetUserRoles both return the generated roles type. Only the operation
            /// name tells them apart.
            /// </summary>
            public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.roles EndGetRoles(System.IAsyncResult result) {
                object[] _args = new object[0];
                Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.roles _result = ((Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.roles)base.EndInvoke("GetRoles", _args, result));
                return _result;
            }
            
            /// <summary>
            /// Takes the same single projectId argument as GetRoles but invokes a different
            /// operation.
            /// </summary>
            public System.IAsyncResult BeginGetUserRoles(int projectId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = projectId;
                System.IAsyncResult _result = base.BeginInvoke("GetUserRoles", _args, callback, asyncState);
                return _result;
            }
            
            public Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.roles EndGetUserRoles(System.IAsyncResult result) {
                object[] _args = new object[0];
                Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.roles _result = ((Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi.roles)base.EndInvoke("GetUserRoles", _args, result));
                return _result;
            }
            
            /// <summary>
            /// The order in the array is sessionId, taskId, priority. It must follow the contract's
            /// parameter order because the channel maps arguments by position.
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
            /// The operation returns nothing, but EndInvoke must still be called to complete the
            /// call and observe any failure.
            /// </summary>
            public void EndSetTaskPriority(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("SetTaskPriority", _args, result);
            }
            
            /// <summary>
            /// Mirrors SetTaskPriority with documentId in the second slot. Swapping the two ids
            /// would send the task id as a document id without any compile-time error.
            /// </summary>
            public System.IAsyncResult BeginSetDocumentPriority(int sessionId, int documentId, int priority, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[3];
                _args[0] = sessionId;
                _args[1] = documentId;
                _args[2] = priority;
                System.IAsyncResult _result = base.BeginInvoke("SetDocumentPriority", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// No result is cast here. The call exists only to finish the SetDocumentPriority
            /// operation started by the matching Begin call.
            /// </summary>
            public void EndSetDocumentPriority(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("SetDocumentPriority", _args, result);
            }
        }
    }
}
