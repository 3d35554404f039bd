/*
 * Client-side channel operations for the web service, each split into a Begin/End pair in the
 * standard asynchronous pattern. A Begin method copies its parameters, in declared order, into an
 * object array. It hands that array to the base channel's BeginInvoke under the operation's name
 * and returns the IAsyncResult. The matching End method takes that same IAsyncResult, calls
 * EndInvoke under the same name with an empty argument array, and casts the returned object to the
 * operation's result type. Void operations discard it. A caller must start with Begin and finish
 * with the End of the same operation.
 */
#pragma warning disable 1591

namespace Torlatix.WelleLia.WebStations.GetTask.ApplicationServer {
    public partial class WelleLiaWebServiceSoapClient : System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {
        private partial class WelleLiaWebServiceSoapClientChannel : System.ServiceModel.ClientBase<WelleLiaWebServiceSoap>.ChannelBase<WelleLiaWebServiceSoap>, WelleLiaWebServiceSoap {
            /// <summary>
            /// Starts the ReleaseTicket call without blocking. The callback, if given, runs when
            /// the reply is ready and should call EndReleaseTicket with the IAsyncResult it
            /// receives.
            /// </summary>
            public System.IAsyncResult BeginReleaseTicket(int sessionId, int ticketId, System.AsyncCallback callback, object asyncState) {
                // The array length and slot order must match the operation's parameter list, here
                // session first and ticket second. Swapping the two ints would still compile but
                // would send each value as the other parameter.
                object[] _args = new object[2];
                _args[0] = sessionId;
                _args[1] = ticketId;
                // The string is the operation name the base channel looks up, so it must stay
                // identical in BeginReleaseTicket and EndReleaseTicket.
                System.IAsyncResult _result = base.BeginInvoke("ReleaseTicket", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// Nothing is returned, but the call still has to be completed here so the pending call
            /// is finished and any error from it reaches the caller.
            /// </summary>
            public void EndReleaseTicket(System.IAsyncResult result) {
                // The empty array means the operation has no out or ref values to copy back; every
                // End method in this class passes zero slots.
                object[] _args = new object[0];
                base.EndInvoke("ReleaseTicket", _args, result);
            }
            
            /// <summary>
            /// Packs four ints in the order session, project, batch type, role type. All are plain
            /// ints, so a mixed-up order only shows up as a wrong answer from the server, not as an
            /// error.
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
            /// Completes HasRightsForBatchType and yields the server's yes/no answer.
            /// </summary>
            public bool EndHasRightsForBatchType(System.IAsyncResult result) {
                object[] _args = new object[0];
                // The object from EndInvoke is unboxed straight to bool. If the operation produced
                // no value, the unboxing throws instead of returning false.
                bool _result = ((bool)(base.EndInvoke("HasRightsForBatchType", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// Unlike the int-based calls, this one sends a single request object. The message
            /// contents live in that object, so the argument array has exactly one slot.
            /// </summary>
            public System.IAsyncResult BeginGetSettingValue(GetSettingValueRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetSettingValue", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// The cast to GetSettingValueResponse throws InvalidCastException if the channel
            /// returns an object of another type.
            /// </summary>
            public GetSettingValueResponse EndGetSettingValue(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetSettingValueResponse _result = ((GetSettingValueResponse)(base.EndInvoke("GetSettingValue", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// Same single-request shape as BeginGetSettingValue, under the SetSettingValue
            /// operation name.
            /// </summary>
            public System.IAsyncResult BeginSetSettingValue(SetSettingValueRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("SetSettingValue", _args, callback, asyncState);
                return _result;
            }
            
            public SetSettingValueResponse EndSetSettingValue(System.IAsyncResult result) {
                object[] _args = new object[0];
                SetSettingValueResponse _result = ((SetSettingValueResponse)(base.EndInvoke("SetSettingValue", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// Sends the whole FindUserRequest as the only argument. Search details are inside the
            /// request object, not in separate parameters.
            /// </summary>
            public System.IAsyncResult BeginFindUser(FindUserRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("FindUser", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// Completes FindUser and hands back the typed response object unchanged.
            /// </summary>
            public FindUserResponse EndFindUser(System.IAsyncResult result) {
                object[] _args = new object[0];
                FindUserResponse _result = ((FindUserResponse)(base.EndInvoke("FindUser", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// Takes no operation parameters, so the argument array is empty and only the callback
            /// and state are passed through.
            /// </summary>
            public System.IAsyncResult BeginAddUserIfNotExist(System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[0];
                System.IAsyncResult _result = base.BeginInvoke("AddUserIfNotExist", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// The result is unboxed to int. Its meaning is defined by the service, not by this
            /// method.
            /// </summary>
            public int EndAddUserIfNotExist(System.IAsyncResult result) {
                object[] _args = new object[0];
                int _result = ((int)(base.EndInvoke("AddUserIfNotExist", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// Request-object call for a single user, completed by EndGetUser.
            /// </summary>
            public System.IAsyncResult BeginGetUser(GetUserRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetUser", _args, callback, asyncState);
                return _result;
            }
            
            public GetUserResponse EndGetUser(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetUserResponse _result = ((GetUserResponse)(base.EndInvoke("GetUser", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// Request-object call for a list of users, completed by EndGetUsers.
            /// </summary>
            public System.IAsyncResult BeginGetUsers(GetUsersRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetUsers", _args, callback, asyncState);
                return _result;
            }
            
            public GetUsersResponse EndGetUsers(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetUsersResponse _result = ((GetUsersResponse)(base.EndInvoke("GetUsers", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// Passes a CreateRequestRequest through unchanged as the one argument of
            /// CreateRequest.
            /// </summary>
            public System.IAsyncResult BeginCreateRequest(CreateRequestRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("CreateRequest", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// Completes CreateRequest and casts the reply to CreateRequestResponse.
            /// </summary>
            public CreateRequestResponse EndCreateRequest(System.IAsyncResult result) {
                object[] _args = new object[0];
                CreateRequestResponse _result = ((CreateRequestResponse)(base.EndInvoke("CreateRequest", _args, result)));
                return _result;
            }

            /// <summary>
            /// Note the order, request id then session id, which is reversed compared with
            /// ReleaseTicket where the session comes first.
            /// </summary>
            public System.IAsyncResult BeginDeleteRequest(int requestId, int sessionId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = requestId;
                _args[1] = sessionId;
                System.IAsyncResult _result = base.BeginInvoke("DeleteRequest", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// Void completion of DeleteRequest; it must still be called with the IAsyncResult from
            /// BeginDeleteRequest.
            /// </summary>
            public void EndDeleteRequest(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("DeleteRequest", _args, result);
            }
            
            /// <summary>
            /// Single-int call. The id is boxed into the one-slot array.
            /// </summary>
            public System.IAsyncResult BeginGetRequestStatus(int requestId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = requestId;
                System.IAsyncResult _result = base.BeginInvoke("GetRequestStatus", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// Returns the status as a plain int unboxed from the reply.
            /// </summary>
            public int EndGetRequestStatus(System.IAsyncResult result) {
                object[] _args = new object[0];
                int _result = ((int)(base.EndInvoke("GetRequestStatus", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// Sends the request id and new status as two ints in that order. Any int is forwarded
            /// without checks here.
            /// </summary>
            public System.IAsyncResult BeginSetRequestStatus(int requestId, int status, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = requestId;
                _args[1] = status;
                System.IAsyncResult _result = base.BeginInvoke("SetRequestStatus", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// Void completion of SetRequestStatus.
            /// </summary>
            public void EndSetRequestStatus(System.IAsyncResult result) {
                object[] _args = new object[0];
                base.EndInvoke("SetRequestStatus", _args, result);
            }
            
            /// <summary>
            /// Three ints in the order batch, task, session, which differs from the session-first
            /// order of most other calls in this class.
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
            /// The reply is cast to the requests type in one step; the channel does no per-item
            /// conversion here.
            /// </summary>
            public requests EndGetRequests(System.IAsyncResult result) {
                object[] _args = new object[0];
                requests _result = ((requests)(base.EndInvoke("GetRequests", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// Session then project, matching the order used by BeginHasRightsForBatchType.
            /// </summary>
            public System.IAsyncResult BeginGetAvailableQueues(int sessionId, int projectId, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[2];
                _args[0] = sessionId;
                _args[1] = projectId;
                System.IAsyncResult _result = base.BeginInvoke("GetAvailableQueues", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// Completes GetAvailableQueues and casts the reply to queueInfo.
            /// </summary>
            public queueInfo EndGetAvailableQueues(System.IAsyncResult result) {
                object[] _args = new object[0];
                queueInfo _result = ((queueInfo)(base.EndInvoke("GetAvailableQueues", _args, result)));
                return _result;
            }

            /// <summary>
            /// Single-request call for adding a batch.
            /// </summary>
            public System.IAsyncResult BeginAddNewBatchExt(AddNewBatchExtRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("AddNewBatchExt", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// Completes AddNewBatchExt and returns the typed response.
            /// </summary>
            public AddNewBatchExtResponse EndAddNewBatchExt(System.IAsyncResult result) {
                object[] _args = new object[0];
                AddNewBatchExtResponse _result = ((AddNewBatchExtResponse)(base.EndInvoke("AddNewBatchExt", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// Mixes two ints and a bool. The bool is boxed like the ints and must stay in the
            /// third slot.
            /// </summary>
            public System.IAsyncResult BeginGetBatchesExt(int projectId, int sessionId, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[3];
                _args[0] = projectId;
                _args[1] = sessionId;
                _args[2] = onlyPrivateBatches;
                System.IAsyncResult _result = base.BeginInvoke("GetBatchesExt", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// Completes GetBatchesExt and casts the reply to the batches type.
            /// </summary>
            public batches EndGetBatchesExt(System.IAsyncResult result) {
                object[] _args = new object[0];
                batches _result = ((batches)(base.EndInvoke("GetBatchesExt", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// Five values in a fixed order: session, project, stage type, then the two bool
            /// filters. Swapping the two bools would still compile and silently invert which filter
            /// is applied.
            /// </summary>
            public System.IAsyncResult BeginGetTaskExt(int sessionId, int projectId, int stageType, bool onlyPreprocessedTasks, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[5];
                _args[0] = sessionId;
                _args[1] = projectId;
                _args[2] = stageType;
                _args[3] = onlyPreprocessedTasks;
                _args[4] = onlyPrivateBatches;
                System.IAsyncResult _result = base.BeginInvoke("GetTaskExt", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// Completes GetTaskExt and returns the server's int result.
            /// </summary>
            public int EndGetTaskExt(System.IAsyncResult result) {
                object[] _args = new object[0];
                int _result = ((int)(base.EndInvoke("GetTaskExt", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// Same slot layout as BeginGetTaskExt, except the third slot holds a stageIds object
            /// instead of a single int stage type.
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
            /// Completes GetTaskByStageIdExt and returns the server's int result.
            /// </summary>
            public int EndGetTaskByStageIdExt(System.IAsyncResult result) {
                object[] _args = new object[0];
                int _result = ((int)(base.EndInvoke("GetTaskByStageIdExt", _args, result)));
                return _result;
            }

            /// <summary>
            /// Request-object variant of the task lookup; all filters travel inside the request.
            /// </summary>
            public System.IAsyncResult BeginGetAvailableTasksExt(GetAvailableTasksExtRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetAvailableTasksExt", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// Completes GetAvailableTasksExt and returns the typed response.
            /// </summary>
            public GetAvailableTasksExtResponse EndGetAvailableTasksExt(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetAvailableTasksExtResponse _result = ((GetAvailableTasksExtResponse)(base.EndInvoke("GetAvailableTasksExt", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// Request-object variant that selects by stage ids.
            /// </summary>
            public System.IAsyncResult BeginGetAvailableTasksByStageIdExt(GetAvailableTasksByStageIdExtRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetAvailableTasksByStageIdExt", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// Completes GetAvailableTasksByStageIdExt and returns the typed response.
            /// </summary>
            public GetAvailableTasksByStageIdExtResponse EndGetAvailableTasksByStageIdExt(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetAvailableTasksByStageIdExtResponse _result = ((GetAvailableTasksByStageIdExtResponse)(base.EndInvoke("GetAvailableTasksByStageIdExt", _args, result)));
                return _result;
            }
            
            /// <summary>
            /// Single-request call for user statistics.
            /// </summary>
            public System.IAsyncResult BeginGetUserStatistics(GetUserStatisticsRequest request, System.AsyncCallback callback, object asyncState) {
                object[] _args = new object[1];
                _args[0] = request;
                System.IAsyncResult _result = base.BeginInvoke("GetUserStatistics", _args, callback, asyncState);
                return _result;
            }
            
            /// <summary>
            /// Completes GetUserStatistics. Like every End method here, it needs the IAsyncResult
            /// from its own Begin call.
            /// </summary>
            public GetUserStatisticsResponse EndGetUserStatistics(System.IAsyncResult result) {
                object[] _args = new object[0];
                GetUserStatisticsResponse _result = ((GetUserStatisticsResponse)(base.EndInvoke("GetUserStatistics", _args, result)));
                return _result;
            }
        }
    }
}

#pragma warning restore 1591
