namespace Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class GetSettingValueRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int userId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int projectId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int batchTypeId;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=3)]
        public string settingName;

        public GetSettingValueRequestBody() {
        }

        public GetSettingValueRequestBody(int userId, int projectId, int batchTypeId, string settingName) {
            this.userId = userId;
            this.projectId = projectId;
            this.batchTypeId = batchTypeId;
            this.settingName = settingName;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetSettingValueResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetSettingValueResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetSettingValueResponseBody Body;

        public GetSettingValueResponse() {
        }

        public GetSettingValueResponse(GetSettingValueResponseBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class SetSettingValueRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int userId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int projectId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int batchTypeId;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=3)]
        public string settingName;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=4)]
        public string settingValue;

        public SetSettingValueRequestBody() {
        }

        public SetSettingValueRequestBody(int userId, int projectId, int batchTypeId, string settingName, string settingValue) {
            this.userId = userId;
            this.projectId = projectId;
            this.batchTypeId = batchTypeId;
            this.settingName = settingName;
            this.settingValue = settingValue;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class SetSettingValueResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="SetSettingValueResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public SetSettingValueResponseBody Body;

        public SetSettingValueResponse() {
        }

        public SetSettingValueResponse(SetSettingValueResponseBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class FindUserRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="FindUser", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public FindUserRequestBody Body;

        public FindUserRequest() {
        }

        public FindUserRequest(FindUserRequestBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class FindUserRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=0)]
        public string userLogin;

        public FindUserRequestBody() {
        }

        public FindUserRequestBody(string userLogin) {
            this.userLogin = userLogin;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class FindUserResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="FindUserResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public FindUserResponseBody Body;

        public FindUserResponse() {
        }

        public FindUserResponse(FindUserResponseBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class FindUserResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int userId;

        public FindUserResponseBody() {
        }

        public FindUserResponseBody(int userId) {
            this.userId = userId;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetUserRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetUser", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetUserRequestBody Body;

        public GetUserRequest() {
        }

        public GetUserRequest(GetUserRequestBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetUserResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetUserResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetUserResponseBody Body;

        public GetUserResponse() {
        }

        public GetUserResponse(GetUserResponseBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class GetUserResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public bool @return;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=1)]
        public User user;

        public GetUserResponseBody() {
        }

        public GetUserResponseBody(bool @return, User user) {
            this.@return = @return;
            this.user = user;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetUsersRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetUsers", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetUsersRequestBody Body;

        public GetUsersRequest() {
        }

        public GetUsersRequest(GetUsersRequestBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.Runtime.Serialization.DataContractAttribute()]
    public class GetUsersRequestBody {

        public GetUsersRequestBody() {
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetUsersResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetUsersResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetUsersResponseBody Body;

        public GetUsersResponse() {
        }

        public GetUsersResponse(GetUsersResponseBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class GetUsersResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=0)]
        public UserList @return;

        public GetUsersResponseBody() {
        }

        public GetUsersResponseBody(UserList @return) {
            this.@return = @return;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetAvailableUsersRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetAvailableUsers", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetAvailableUsersRequestBody Body;

        public GetAvailableUsersRequest() {
        }

        public GetAvailableUsersRequest(GetAvailableUsersRequestBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class GetAvailableUsersRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int projectId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int batchTypeId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int stageExternalId;

        public GetAvailableUsersRequestBody() {
        }

        public GetAvailableUsersRequestBody(int projectId, int batchTypeId, int stageExternalId) {
            this.projectId = projectId;
            this.batchTypeId = batchTypeId;
            this.stageExternalId = stageExternalId;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetAvailableUsersResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetAvailableUsersResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetAvailableUsersResponseBody Body;

        public GetAvailableUsersResponse() {
        }

        public GetAvailableUsersResponse(GetAvailableUsersResponseBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class CreateRequestRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="CreateRequest", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public CreateRequestRequestBody Body;

        public CreateRequestRequest() {
        }

        public CreateRequestRequest(CreateRequestRequestBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class CreateRequestRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=0)]
        public ServerRequest request;

        public CreateRequestRequestBody() {
        }

        public CreateRequestRequestBody(ServerRequest request) {
            this.request = request;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class CreateRequestResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="CreateRequestResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public CreateRequestResponseBody Body;

        public CreateRequestResponse() {
        }

        public CreateRequestResponse(CreateRequestResponseBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class CreateRequestResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int @return;

        public CreateRequestResponseBody() {
        }

        public CreateRequestResponseBody(int @return) {
            this.@return = @return;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class AddNewBatchExtRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="AddNewBatchExt", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public AddNewBatchExtRequestBody Body;

        public AddNewBatchExtRequest() {
        }

        public AddNewBatchExtRequest(AddNewBatchExtRequestBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class AddNewBatchExtRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int projectId;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=2)]
        public Batch batch;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public int ownerId;

        public AddNewBatchExtRequestBody() {
        }

        public AddNewBatchExtRequestBody(int sessionId, int projectId, Batch batch, int ownerId) {
            this.sessionId = sessionId;
            this.projectId = projectId;
            this.batch = batch;
            this.ownerId = ownerId;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class AddNewBatchExtResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="AddNewBatchExtResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public AddNewBatchExtResponseBody Body;

        public AddNewBatchExtResponse() {
        }

        public AddNewBatchExtResponse(AddNewBatchExtResponseBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class AddNewBatchExtResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int @return;

        public AddNewBatchExtResponseBody() {
        }

        public AddNewBatchExtResponseBody(int @return) {
            this.@return = @return;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetAvailableTasksExtRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetAvailableTasksExt", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetAvailableTasksExtRequestBody Body;

        public GetAvailableTasksExtRequest() {
        }

        public GetAvailableTasksExtRequest(GetAvailableTasksExtRequestBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class GetAvailableTasksExtRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int projectId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int processingStage;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public bool onlyPrivateBatches;

        public GetAvailableTasksExtRequestBody() {
        }

        public GetAvailableTasksExtRequestBody(int sessionId, int projectId, int processingStage, bool onlyPrivateBatches) {
            this.sessionId = sessionId;
            this.projectId = projectId;
            this.processingStage = processingStage;
            this.onlyPrivateBatches = onlyPrivateBatches;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetAvailableTasksByStageIdExtRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetAvailableTasksByStageIdExt", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetAvailableTasksByStageIdExtRequestBody Body;

        public GetAvailableTasksByStageIdExtRequest() {
        }

        public GetAvailableTasksByStageIdExtRequest(GetAvailableTasksByStageIdExtRequestBody Body) {
            this.Body = Body;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public class GetAvailableTasksByStageIdExtRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int projectId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public stageIds stageIds;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public bool onlyPrivateBatches;

        public GetAvailableTasksByStageIdExtRequestBody() {
        }

        public GetAvailableTasksByStageIdExtRequestBody(int sessionId, int projectId, stageIds stageIds, bool onlyPrivateBatches) {
            this.sessionId = sessionId;
            this.projectId = projectId;
            this.stageIds = stageIds;
            this.onlyPrivateBatches = onlyPrivateBatches;
        }
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public class GetAvailableTasksByStageIdExtResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetAvailableTasksByStageIdExtResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetAvailableTasksByStageIdExtResponseBody Body;

        public GetAvailableTasksByStageIdExtResponse() {
        }

        public GetAvailableTasksByStageIdExtResponse(GetAvailableTasksByStageIdExtResponseBody Body) {
            this.Body = Body;
        }
    }
}
