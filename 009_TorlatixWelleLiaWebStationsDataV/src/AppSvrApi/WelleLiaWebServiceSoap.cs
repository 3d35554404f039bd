// Extracted from 008's application-server proxy (Verification/ApplicationServerApi): only the operations
// 009 calls and the types they and 009's own AppSvrApi files need, in 009's namespace.
namespace Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia", ConfigurationName="AppSvrApi.WelleLiaWebServiceSoap")]
    public interface WelleLiaWebServiceSoap {
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#OpenSessionEx", ReplyAction="*")]
        System.IAsyncResult BeginOpenSessionEx(int roleType, int stationType, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="return")]
        int EndOpenSessionEx(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetProcessingStagesExt", ReplyAction="*")]
        System.IAsyncResult BeginGetProcessingStagesExt(GetProcessingStagesExtRequest request, System.AsyncCallback callback, object asyncState);
        
        GetProcessingStagesExtResponse EndGetProcessingStagesExt(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetTemplates", ReplyAction="*")]
        System.IAsyncResult BeginGetTemplates(int projectId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="templates")]
        templates EndGetTemplates(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetBatchTypeTemplates", ReplyAction="*")]
        System.IAsyncResult BeginGetBatchTypeTemplates(int projectId, int batchTypeId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="templateIds")]
        templateIds EndGetBatchTypeTemplates(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#CloseSession", ReplyAction="*")]
        System.IAsyncResult BeginCloseSession(int sessionId, System.AsyncCallback callback, object asyncState);
        
        void EndCloseSession(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetBatchTypes", ReplyAction="*")]
        System.IAsyncResult BeginGetBatchTypes(int projectId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="batchTypes")]
        batchTypes EndGetBatchTypes(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#DeleteBatch", ReplyAction="*")]
        System.IAsyncResult BeginDeleteBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="return")]
        bool EndDeleteBatch(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#IsSessionExists", ReplyAction="*")]
        System.IAsyncResult BeginIsSessionExists(int sessionId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="return")]
        bool EndIsSessionExists(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetBatch", ReplyAction="*")]
        System.IAsyncResult BeginGetBatch(GetBatchRequest request, System.AsyncCallback callback, object asyncState);
        
        GetBatchResponse EndGetBatch(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetDetailedBatch", ReplyAction="*")]
        System.IAsyncResult BeginGetDetailedBatch(GetDetailedBatchRequest request, System.AsyncCallback callback, object asyncState);
        
        GetDetailedBatchResponse EndGetDetailedBatch(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#UpdateBatch", ReplyAction="*")]
        System.IAsyncResult BeginUpdateBatch(UpdateBatchRequest request, System.AsyncCallback callback, object asyncState);
        
        UpdateBatchResponse EndUpdateBatch(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetTaskInfoExt", ReplyAction="*")]
        System.IAsyncResult BeginGetTaskInfoExt(GetTaskInfoExtRequest request, System.AsyncCallback callback, object asyncState);
        
        GetTaskInfoExtResponse EndGetTaskInfoExt(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#OpenTask", ReplyAction="*")]
        System.IAsyncResult BeginOpenTask(int sessionId, int taskId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="return")]
        bool EndOpenTask(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetTaskDocuments", ReplyAction="*")]
        System.IAsyncResult BeginGetTaskDocuments(GetTaskDocumentsRequest request, System.AsyncCallback callback, object asyncState);
        
        GetTaskDocumentsResponse EndGetTaskDocuments(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#CloseTaskEx", ReplyAction="*")]
        System.IAsyncResult BeginCloseTaskEx(int sessionId, int taskId, int stageType, System.AsyncCallback callback, object asyncState);
        
        void EndCloseTaskEx(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#CancelTask", ReplyAction="*")]
        System.IAsyncResult BeginCancelTask(int sessionId, int taskId, System.AsyncCallback callback, object asyncState);
        
        void EndCancelTask(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#SendTaskToException", ReplyAction="*")]
        System.IAsyncResult BeginSendTaskToException(SendTaskToExceptionRequest request, System.AsyncCallback callback, object asyncState);
        
        SendTaskToExceptionResponse EndSendTaskToException(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetNewTicket", ReplyAction="*")]
        System.IAsyncResult BeginGetNewTicket(GetNewTicketRequest request, System.AsyncCallback callback, object asyncState);
        
        GetNewTicketResponse EndGetNewTicket(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#UpdateTicket", ReplyAction="*")]
        System.IAsyncResult BeginUpdateTicket(UpdateTicketRequest request, System.AsyncCallback callback, object asyncState);
        
        UpdateTicketResponse EndUpdateTicket(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#SetSettingValue", ReplyAction="*")]
        System.IAsyncResult BeginSetSettingValue(SetSettingValueRequest request, System.AsyncCallback callback, object asyncState);
        
        SetSettingValueResponse EndSetSettingValue(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetTaskExt", ReplyAction="*")]
        System.IAsyncResult BeginGetTaskExt(int sessionId, int projectId, int stageType, bool onlyPreprocessedTasks, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="return")]
        int EndGetTaskExt(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetTaskByStageIdExt", ReplyAction="*")]
        System.IAsyncResult BeginGetTaskByStageIdExt(int sessionId, int projectId, stageIds stageIds, bool onlyPreprocessedTasks, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="return")]
        int EndGetTaskByStageIdExt(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetAvailableTasksExt", ReplyAction="*")]
        System.IAsyncResult BeginGetAvailableTasksExt(GetAvailableTasksExtRequest request, System.AsyncCallback callback, object asyncState);
        
        GetAvailableTasksExtResponse EndGetAvailableTasksExt(System.IAsyncResult result);
    }
}
