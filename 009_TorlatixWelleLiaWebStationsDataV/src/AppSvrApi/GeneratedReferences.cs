namespace Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi {
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class GetTaskInfoResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=0)]
        public Task @return;
        
        public GetTaskInfoResponseBody() {
        }
        
        public GetTaskInfoResponseBody(Task @return) {
            this.@return = @return;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetTaskInfoExtResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetTaskInfoExtResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetTaskInfoExtResponseBody Body;
        
        public GetTaskInfoExtResponse() {
        }
        
        public GetTaskInfoExtResponse(GetTaskInfoExtResponseBody Body) {
            this.Body = Body;
        }
    }
    
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class GetTaskInfoExtResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=0)]
        public TaskExt @return;
        
        public GetTaskInfoExtResponseBody() {
        }
        
        public GetTaskInfoExtResponseBody(TaskExt @return) {
            this.@return = @return;
        }
    }
    
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class CreateTaskRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int stageExternalId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int priority;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=3)]
        public string comment;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=4)]
        public int userId;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=5)]
        public docIds docIds;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=6)]
        public bool setAsCurrentTask;
        
        public CreateTaskRequestBody() {
        }
        
        public CreateTaskRequestBody(int sessionId, int stageExternalId, int priority, string comment, int userId, docIds docIds, bool setAsCurrentTask) {
            this.sessionId = sessionId;
            this.stageExternalId = stageExternalId;
            this.priority = priority;
            this.comment = comment;
            this.userId = userId;
            this.docIds = docIds;
            this.setAsCurrentTask = setAsCurrentTask;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class CreateTaskResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="CreateTaskResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public CreateTaskResponseBody Body;
        
        public CreateTaskResponse() {
        }
        
        public CreateTaskResponse(CreateTaskResponseBody Body) {
            this.Body = Body;
        }
    }
    
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class CreateTaskResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int @return;
        
        public CreateTaskResponseBody() {
        }
        
        public CreateTaskResponseBody(int @return) {
            this.@return = @return;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetTaskDocumentsRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetTaskDocuments", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetTaskDocumentsRequestBody Body;
        
        public GetTaskDocumentsRequest() {
        }
        
        public GetTaskDocumentsRequest(GetTaskDocumentsRequestBody Body) {
            this.Body = Body;
        }
    }
    
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class GetTaskDocumentsRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int taskId;
        
        public GetTaskDocumentsRequestBody() {
        }
        
        public GetTaskDocumentsRequestBody(int taskId) {
            this.taskId = taskId;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetTaskDocumentsResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetTaskDocumentsResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetTaskDocumentsResponseBody Body;
        
        public GetTaskDocumentsResponse() {
        }
        
        public GetTaskDocumentsResponse(GetTaskDocumentsResponseBody Body) {
            this.Body = Body;
        }
    }
    
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class GetTaskDocumentsResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=0)]
        public TaskDocumentList @return;
        
        public GetTaskDocumentsResponseBody() {
        }
        
        public GetTaskDocumentsResponseBody(TaskDocumentList @return) {
            this.@return = @return;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class PostponeTaskRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="PostponeTask", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public PostponeTaskRequestBody Body;
        
        public PostponeTaskRequest() {
        }
        
        public PostponeTaskRequest(PostponeTaskRequestBody Body) {
            this.Body = Body;
        }
    }
    
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class PostponeTaskRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int taskId;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=2)]
        public string comment;
        
        public PostponeTaskRequestBody() {
        }
        
        public PostponeTaskRequestBody(int sessionId, int taskId, string comment) {
            this.sessionId = sessionId;
            this.taskId = taskId;
            this.comment = comment;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class PostponeTaskResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="PostponeTaskResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public PostponeTaskResponseBody Body;
        
        public PostponeTaskResponse() {
        }
        
        public PostponeTaskResponse(PostponeTaskResponseBody Body) {
            this.Body = Body;
        }
    }
    
    [System.Runtime.Serialization.DataContractAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class PostponeTaskResponseBody {
        
        public PostponeTaskResponseBody() {
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class GetPostponedTasksRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int projectId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int processingStage;
        
        public GetPostponedTasksRequestBody() {
        }
        
        public GetPostponedTasksRequestBody(int sessionId, int projectId, int processingStage) {
            this.sessionId = sessionId;
            this.projectId = projectId;
            this.processingStage = processingStage;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetPostponedTasksResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetPostponedTasksResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetPostponedTasksResponseBody Body;
        
        public GetPostponedTasksResponse() {
        }
        
        public GetPostponedTasksResponse(GetPostponedTasksResponseBody Body) {
            this.Body = Body;
        }
    }
    
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class GetPostponedTasksResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=0)]
        public TaskList @return;
        
        public GetPostponedTasksResponseBody() {
        }
        
        public GetPostponedTasksResponseBody(TaskList @return) {
            this.@return = @return;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class SendTaskToExceptionRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="SendTaskToException", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public SendTaskToExceptionRequestBody Body;
        
        public SendTaskToExceptionRequest() {
        }
        
        public SendTaskToExceptionRequest(SendTaskToExceptionRequestBody Body) {
            this.Body = Body;
        }
    }
    
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class SendTaskToExceptionRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int taskId;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=2)]
        public string comment;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=3)]
        public bool needPostprocessing;
        
        public SendTaskToExceptionRequestBody() {
        }
        
        public SendTaskToExceptionRequestBody(int sessionId, int taskId, string comment, bool needPostprocessing) {
            this.sessionId = sessionId;
            this.taskId = taskId;
            this.comment = comment;
            this.needPostprocessing = needPostprocessing;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class SendTaskToExceptionResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="SendTaskToExceptionResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public SendTaskToExceptionResponseBody Body;
        
        public SendTaskToExceptionResponse() {
        }
        
        public SendTaskToExceptionResponse(SendTaskToExceptionResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class SendTaskRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="SendTask", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public SendTaskRequestBody Body;
        
        public SendTaskRequest() {
        }
        
        public SendTaskRequest(SendTaskRequestBody Body) {
            this.Body = Body;
        }
    }
    
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class SendTaskRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int taskId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=2)]
        public int stageId;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=3)]
        public string comment;
        
        public SendTaskRequestBody() {
        }
        
        public SendTaskRequestBody(int sessionId, int taskId, int stageId, string comment) {
            this.sessionId = sessionId;
            this.taskId = taskId;
            this.stageId = stageId;
            this.comment = comment;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class SendTaskResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="SendTaskResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public SendTaskResponseBody Body;
        
        public SendTaskResponse() {
        }
        
        public SendTaskResponse(SendTaskResponseBody Body) {
            this.Body = Body;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetNewTicketRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetNewTicket", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetNewTicketRequestBody Body;
        
        public GetNewTicketRequest() {
        }
        
        public GetNewTicketRequest(GetNewTicketRequestBody Body) {
            this.Body = Body;
        }
    }
    
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class GetNewTicketRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int stationType;
        
        public GetNewTicketRequestBody() {
        }
        
        public GetNewTicketRequestBody(int sessionId, int stationType) {
            this.sessionId = sessionId;
            this.stationType = stationType;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetNewTicketResponse {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetNewTicketResponse", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetNewTicketResponseBody Body;
        
        public GetNewTicketResponse() {
        }
        
        public GetNewTicketResponse(GetNewTicketResponseBody Body) {
            this.Body = Body;
        }
    }
    
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class GetNewTicketResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public bool @return;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=1)]
        public TicketInfo ticketInfo;
        
        public GetNewTicketResponseBody() {
        }
        
        public GetNewTicketResponseBody(bool @return, TicketInfo ticketInfo) {
            this.@return = @return;
            this.ticketInfo = ticketInfo;
        }
    }

    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class UpdateTicketRequestBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public int sessionId;
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=1)]
        public int ticketId;
        
        public UpdateTicketRequestBody() {
        }
        
        public UpdateTicketRequestBody(int sessionId, int ticketId) {
            this.sessionId = sessionId;
            this.ticketId = ticketId;
        }
    }
    
    [System.Runtime.Serialization.DataContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    public partial class UpdateTicketResponseBody {
        
        [System.Runtime.Serialization.DataMemberAttribute(Order=0)]
        public bool @return;
        
        [System.Runtime.Serialization.DataMemberAttribute(EmitDefaultValue=false, Order=1)]
        public TicketInfo ticketInfo;
        
        public UpdateTicketResponseBody() {
        }
        
        public UpdateTicketResponseBody(bool @return, TicketInfo ticketInfo) {
            this.@return = @return;
            this.ticketInfo = ticketInfo;
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute]
    [System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)]
    [System.ServiceModel.MessageContractAttribute(IsWrapped=false)]
    public partial class GetSettingValueRequest {
        
        [System.ServiceModel.MessageBodyMemberAttribute(Name="GetSettingValue", Namespace="urn:http://www.torlatix.com/WelleLia", Order=0)]
        public GetSettingValueRequestBody Body;
        
        public GetSettingValueRequest() {
        }
        
        public GetSettingValueRequest(GetSettingValueRequestBody Body) {
            this.Body = Body;
        }
    }
}
