namespace Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi {
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.ServiceModel.ServiceContractAttribute(Namespace="urn:http://www.torlatix.com/WelleLia", ConfigurationName="ApplicationServerApi.WelleLiaWebServiceSoap")]
    public interface WelleLiaWebServiceSoap {
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#OpenSession", ReplyAction="*")]
        System.IAsyncResult BeginOpenSession(System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="return")]
        int EndOpenSession(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#OpenSessionEx", ReplyAction="*")]
        System.IAsyncResult BeginOpenSessionEx(int roleType, int stationType, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="return")]
        int EndOpenSessionEx(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetProjects", ReplyAction="*")]
        System.IAsyncResult BeginGetProjects(System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="projects")]
        projects EndGetProjects(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetProjectsForUser", ReplyAction="*")]
        System.IAsyncResult BeginGetProjectsForUser(int userId, int roleType, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="projects")]
        projects EndGetProjectsForUser(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetProcessingStages", ReplyAction="*")]
        System.IAsyncResult BeginGetProcessingStages(GetProcessingStagesRequest request, System.AsyncCallback callback, object asyncState);
        
        GetProcessingStagesResponse EndGetProcessingStages(System.IAsyncResult result);
        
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
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#OpenProject", ReplyAction="*")]
        System.IAsyncResult BeginOpenProject(OpenProjectRequest request, System.AsyncCallback callback, object asyncState);
        
        OpenProjectResponse EndOpenProject(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#CloseProject", ReplyAction="*")]
        System.IAsyncResult BeginCloseProject(int sessionId, int projectId, System.AsyncCallback callback, object asyncState);
        
        void EndCloseProject(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetBatchTypes", ReplyAction="*")]
        System.IAsyncResult BeginGetBatchTypes(int projectId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="batchTypes")]
        batchTypes EndGetBatchTypes(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetAllowedBatchTypes", ReplyAction="*")]
        System.IAsyncResult BeginGetAllowedBatchTypes(int userId, int roleType, int projectId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="batchTypeIds")]
        batchTypeIds EndGetAllowedBatchTypes(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#AddNewBatch", ReplyAction="*")]
        System.IAsyncResult BeginAddNewBatch(AddNewBatchRequest request, System.AsyncCallback callback, object asyncState);
        
        AddNewBatchResponse EndAddNewBatch(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#DeleteBatch", ReplyAction="*")]
        System.IAsyncResult BeginDeleteBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="return")]
        bool EndDeleteBatch(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#AddNewImage", ReplyAction="*")]
        System.IAsyncResult BeginAddNewImage(AddNewImageRequest request, System.AsyncCallback callback, object asyncState);
        
        AddNewImageResponse EndAddNewImage(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#AddNewDocument", ReplyAction="*")]
        System.IAsyncResult BeginAddNewDocument(AddNewDocumentRequest request, System.AsyncCallback callback, object asyncState);
        
        AddNewDocumentResponse EndAddNewDocument(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#AddNewEmptyDocument", ReplyAction="*")]
        System.IAsyncResult BeginAddNewEmptyDocument(int sessionId, int batchId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="return")]
        int EndAddNewEmptyDocument(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#AddNewPage", ReplyAction="*")]
        System.IAsyncResult BeginAddNewPage(AddNewPageRequest request, System.AsyncCallback callback, object asyncState);
        
        AddNewPageResponse EndAddNewPage(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#ProcessBatch", ReplyAction="*")]
        System.IAsyncResult BeginProcessBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState);
        
        void EndProcessBatch(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetBatchPercentCompleted", ReplyAction="*")]
        System.IAsyncResult BeginGetBatchPercentCompleted(int batchId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="return")]
        int EndGetBatchPercentCompleted(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetDocuments", ReplyAction="*")]
        System.IAsyncResult BeginGetDocuments(int batchId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="documents")]
        documents EndGetDocuments(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetDocuments2", ReplyAction="*")]
        System.IAsyncResult BeginGetDocuments2(int batchId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="documents")]
        documents EndGetDocuments2(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetDocumentResultsList", ReplyAction="*")]
        System.IAsyncResult BeginGetDocumentResultsList(int documentId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="fileNames")]
        fileNames EndGetDocumentResultsList(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#LoadDocumentResult", ReplyAction="*")]
        System.IAsyncResult BeginLoadDocumentResult(LoadDocumentResultRequest request, System.AsyncCallback callback, object asyncState);
        
        LoadDocumentResultResponse EndLoadDocumentResult(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#IsSessionExists", ReplyAction="*")]
        System.IAsyncResult BeginIsSessionExists(int sessionId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="return")]
        bool EndIsSessionExists(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetBatchType", ReplyAction="*")]
        System.IAsyncResult BeginGetBatchType(GetBatchTypeRequest request, System.AsyncCallback callback, object asyncState);
        
        GetBatchTypeResponse EndGetBatchType(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetBatches", ReplyAction="*")]
        System.IAsyncResult BeginGetBatches(int projectId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="batches")]
        batches EndGetBatches(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetBatch", ReplyAction="*")]
        System.IAsyncResult BeginGetBatch(GetBatchRequest request, System.AsyncCallback callback, object asyncState);
        
        GetBatchResponse EndGetBatch(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetDetailedBatches", ReplyAction="*")]
        System.IAsyncResult BeginGetDetailedBatches(int projectId, int userId, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="detailedBatches")]
        detailedBatches EndGetDetailedBatches(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetDetailedBatch", ReplyAction="*")]
        System.IAsyncResult BeginGetDetailedBatch(GetDetailedBatchRequest request, System.AsyncCallback callback, object asyncState);
        
        GetDetailedBatchResponse EndGetDetailedBatch(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetDetailedBatches2", ReplyAction="*")]
        System.IAsyncResult BeginGetDetailedBatches2(int projectId, int userId, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="detailedBatches")]
        detailedBatches EndGetDetailedBatches2(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetDetailedBatch2", ReplyAction="*")]
        System.IAsyncResult BeginGetDetailedBatch2(GetDetailedBatch2Request request, System.AsyncCallback callback, object asyncState);
        
        GetDetailedBatch2Response EndGetDetailedBatch2(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#UpdateBatch", ReplyAction="*")]
        System.IAsyncResult BeginUpdateBatch(UpdateBatchRequest request, System.AsyncCallback callback, object asyncState);
        
        UpdateBatchResponse EndUpdateBatch(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#OpenBatch", ReplyAction="*")]
        System.IAsyncResult BeginOpenBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="return")]
        bool EndOpenBatch(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#CloseBatch", ReplyAction="*")]
        System.IAsyncResult BeginCloseBatch(int sessionId, int batchId, System.AsyncCallback callback, object asyncState);
        
        void EndCloseBatch(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetDocument", ReplyAction="*")]
        System.IAsyncResult BeginGetDocument(GetDocumentRequest request, System.AsyncCallback callback, object asyncState);
        
        GetDocumentResponse EndGetDocument(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetDocument2", ReplyAction="*")]
        System.IAsyncResult BeginGetDocument2(GetDocument2Request request, System.AsyncCallback callback, object asyncState);
        
        GetDocument2Response EndGetDocument2(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#DeletePage", ReplyAction="*")]
        System.IAsyncResult BeginDeletePage(int sessionId, int batchId, int documentId, int pageId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="return")]
        bool EndDeletePage(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#DeleteDocument", ReplyAction="*")]
        System.IAsyncResult BeginDeleteDocument(int sessionId, int batchId, int documentId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="return")]
        bool EndDeleteDocument(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#AddNewDocumentEx", ReplyAction="*")]
        System.IAsyncResult BeginAddNewDocumentEx(AddNewDocumentExRequest request, System.AsyncCallback callback, object asyncState);
        
        AddNewDocumentExResponse EndAddNewDocumentEx(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#AddNewPageEx", ReplyAction="*")]
        System.IAsyncResult BeginAddNewPageEx(AddNewPageExRequest request, System.AsyncCallback callback, object asyncState);
        
        AddNewPageExResponse EndAddNewPageEx(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#ReplacePageImage", ReplyAction="*")]
        System.IAsyncResult BeginReplacePageImage(ReplacePageImageRequest request, System.AsyncCallback callback, object asyncState);
        
        ReplacePageImageResponse EndReplacePageImage(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#SetDocumentProperties", ReplyAction="*")]
        System.IAsyncResult BeginSetDocumentProperties(int sessionId, int batchId, int documentId, properties properties, System.AsyncCallback callback, object asyncState);
        
        void EndSetDocumentProperties(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#LoadCustomFile", ReplyAction="*")]
        System.IAsyncResult BeginLoadCustomFile(LoadCustomFileRequest request, System.AsyncCallback callback, object asyncState);
        
        LoadCustomFileResponse EndLoadCustomFile(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#SaveCustomFile", ReplyAction="*")]
        System.IAsyncResult BeginSaveCustomFile(SaveCustomFileRequest request, System.AsyncCallback callback, object asyncState);
        
        SaveCustomFileResponse EndSaveCustomFile(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#RemoveCustomFile", ReplyAction="*")]
        System.IAsyncResult BeginRemoveCustomFile(RemoveCustomFileRequest request, System.AsyncCallback callback, object asyncState);
        
        RemoveCustomFileResponse EndRemoveCustomFile(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetCustomFileNames", ReplyAction="*")]
        System.IAsyncResult BeginGetCustomFileNames(System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="fileNames")]
        fileNames EndGetCustomFileNames(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#LoadAttachment", ReplyAction="*")]
        System.IAsyncResult BeginLoadAttachment(LoadAttachmentRequest request, System.AsyncCallback callback, object asyncState);
        
        LoadAttachmentResponse EndLoadAttachment(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#SaveAttachment", ReplyAction="*")]
        System.IAsyncResult BeginSaveAttachment(SaveAttachmentRequest request, System.AsyncCallback callback, object asyncState);
        
        SaveAttachmentResponse EndSaveAttachment(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#RemoveAttachment", ReplyAction="*")]
        System.IAsyncResult BeginRemoveAttachment(RemoveAttachmentRequest request, System.AsyncCallback callback, object asyncState);
        
        RemoveAttachmentResponse EndRemoveAttachment(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetAttachmentNames", ReplyAction="*")]
        System.IAsyncResult BeginGetAttachmentNames(int type, int objectId, int batchId, int projectId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="fileNames")]
        fileNames EndGetAttachmentNames(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#WriteToLog", ReplyAction="*")]
        System.IAsyncResult BeginWriteToLog(long clientTime, records records, System.AsyncCallback callback, object asyncState);
        
        void EndWriteToLog(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetAvailableTasks", ReplyAction="*")]
        System.IAsyncResult BeginGetAvailableTasks(GetAvailableTasksRequest request, System.AsyncCallback callback, object asyncState);
        
        GetAvailableTasksResponse EndGetAvailableTasks(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetAvailableTasksByStageId", ReplyAction="*")]
        System.IAsyncResult BeginGetAvailableTasksByStageId(GetAvailableTasksByStageIdRequest request, System.AsyncCallback callback, object asyncState);
        
        GetAvailableTasksByStageIdResponse EndGetAvailableTasksByStageId(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetTaskInfo", ReplyAction="*")]
        System.IAsyncResult BeginGetTaskInfo(GetTaskInfoRequest request, System.AsyncCallback callback, object asyncState);
        
        GetTaskInfoResponse EndGetTaskInfo(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetTaskInfoExt", ReplyAction="*")]
        System.IAsyncResult BeginGetTaskInfoExt(GetTaskInfoExtRequest request, System.AsyncCallback callback, object asyncState);
        
        GetTaskInfoExtResponse EndGetTaskInfoExt(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#CreateTask", ReplyAction="*")]
        System.IAsyncResult BeginCreateTask(CreateTaskRequest request, System.AsyncCallback callback, object asyncState);
        
        CreateTaskResponse EndCreateTask(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#OpenTask", ReplyAction="*")]
        System.IAsyncResult BeginOpenTask(int sessionId, int taskId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="return")]
        bool EndOpenTask(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetTask", ReplyAction="*")]
        System.IAsyncResult BeginGetTask(int sessionId, int projectId, int stageType, bool onlyPreprocessedTasks, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="return")]
        int EndGetTask(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetTaskByStageId", ReplyAction="*")]
        System.IAsyncResult BeginGetTaskByStageId(int sessionId, int projectId, stageIds stageIds, bool onlyPreprocessedTasks, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="return")]
        int EndGetTaskByStageId(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetCurrentTask", ReplyAction="*")]
        System.IAsyncResult BeginGetCurrentTask(int sessionId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="return")]
        int EndGetCurrentTask(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetTaskDocuments", ReplyAction="*")]
        System.IAsyncResult BeginGetTaskDocuments(GetTaskDocumentsRequest request, System.AsyncCallback callback, object asyncState);
        
        GetTaskDocumentsResponse EndGetTaskDocuments(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#CloseTask", ReplyAction="*")]
        System.IAsyncResult BeginCloseTask(int sessionId, int taskId, System.AsyncCallback callback, object asyncState);
        
        void EndCloseTask(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#CloseTaskEx", ReplyAction="*")]
        System.IAsyncResult BeginCloseTaskEx(int sessionId, int taskId, int stageType, System.AsyncCallback callback, object asyncState);
        
        void EndCloseTaskEx(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#CancelTask", ReplyAction="*")]
        System.IAsyncResult BeginCancelTask(int sessionId, int taskId, System.AsyncCallback callback, object asyncState);
        
        void EndCancelTask(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#PostponeTask", ReplyAction="*")]
        System.IAsyncResult BeginPostponeTask(PostponeTaskRequest request, System.AsyncCallback callback, object asyncState);
        
        PostponeTaskResponse EndPostponeTask(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetPostponedTasks", ReplyAction="*")]
        System.IAsyncResult BeginGetPostponedTasks(GetPostponedTasksRequest request, System.AsyncCallback callback, object asyncState);
        
        GetPostponedTasksResponse EndGetPostponedTasks(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#SendTaskToException", ReplyAction="*")]
        System.IAsyncResult BeginSendTaskToException(SendTaskToExceptionRequest request, System.AsyncCallback callback, object asyncState);
        
        SendTaskToExceptionResponse EndSendTaskToException(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#SendTask", ReplyAction="*")]
        System.IAsyncResult BeginSendTask(SendTaskRequest request, System.AsyncCallback callback, object asyncState);
        
        SendTaskResponse EndSendTask(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetNewTicket", ReplyAction="*")]
        System.IAsyncResult BeginGetNewTicket(GetNewTicketRequest request, System.AsyncCallback callback, object asyncState);
        
        GetNewTicketResponse EndGetNewTicket(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#UpdateTicket", ReplyAction="*")]
        System.IAsyncResult BeginUpdateTicket(UpdateTicketRequest request, System.AsyncCallback callback, object asyncState);
        
        UpdateTicketResponse EndUpdateTicket(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#ReleaseTicket", ReplyAction="*")]
        System.IAsyncResult BeginReleaseTicket(int sessionId, int ticketId, System.AsyncCallback callback, object asyncState);
        
        void EndReleaseTicket(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#HasRightsForBatchType", ReplyAction="*")]
        System.IAsyncResult BeginHasRightsForBatchType(int sessionId, int projectId, int batchTypeId, int roleType, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="return")]
        bool EndHasRightsForBatchType(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetSettingValue", ReplyAction="*")]
        System.IAsyncResult BeginGetSettingValue(GetSettingValueRequest request, System.AsyncCallback callback, object asyncState);
        
        GetSettingValueResponse EndGetSettingValue(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#SetSettingValue", ReplyAction="*")]
        System.IAsyncResult BeginSetSettingValue(SetSettingValueRequest request, System.AsyncCallback callback, object asyncState);
        
        SetSettingValueResponse EndSetSettingValue(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#FindUser", ReplyAction="*")]
        System.IAsyncResult BeginFindUser(FindUserRequest request, System.AsyncCallback callback, object asyncState);
        
        FindUserResponse EndFindUser(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#AddUserIfNotExist", ReplyAction="*")]
        System.IAsyncResult BeginAddUserIfNotExist(System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="userId")]
        int EndAddUserIfNotExist(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetUser", ReplyAction="*")]
        System.IAsyncResult BeginGetUser(GetUserRequest request, System.AsyncCallback callback, object asyncState);
        
        GetUserResponse EndGetUser(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetUsers", ReplyAction="*")]
        System.IAsyncResult BeginGetUsers(GetUsersRequest request, System.AsyncCallback callback, object asyncState);
        
        GetUsersResponse EndGetUsers(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetAvailableUsers", ReplyAction="*")]
        System.IAsyncResult BeginGetAvailableUsers(GetAvailableUsersRequest request, System.AsyncCallback callback, object asyncState);
        
        GetAvailableUsersResponse EndGetAvailableUsers(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#CreateRequest", ReplyAction="*")]
        System.IAsyncResult BeginCreateRequest(CreateRequestRequest request, System.AsyncCallback callback, object asyncState);
        
        CreateRequestResponse EndCreateRequest(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#DeleteRequest", ReplyAction="*")]
        System.IAsyncResult BeginDeleteRequest(int requestId, int sessionId, System.AsyncCallback callback, object asyncState);
        
        void EndDeleteRequest(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetRequestStatus", ReplyAction="*")]
        System.IAsyncResult BeginGetRequestStatus(int requestId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="return")]
        int EndGetRequestStatus(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#SetRequestStatus", ReplyAction="*")]
        System.IAsyncResult BeginSetRequestStatus(int requestId, int status, System.AsyncCallback callback, object asyncState);
        
        void EndSetRequestStatus(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetRequests", ReplyAction="*")]
        System.IAsyncResult BeginGetRequests(int batchId, int taskId, int sessionId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="requests")]
        requests EndGetRequests(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetAvailableQueues", ReplyAction="*")]
        System.IAsyncResult BeginGetAvailableQueues(int sessionId, int projectId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="queueInfo")]
        queueInfo EndGetAvailableQueues(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#AddNewBatchExt", ReplyAction="*")]
        System.IAsyncResult BeginAddNewBatchExt(AddNewBatchExtRequest request, System.AsyncCallback callback, object asyncState);
        
        AddNewBatchExtResponse EndAddNewBatchExt(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetBatchesExt", ReplyAction="*")]
        System.IAsyncResult BeginGetBatchesExt(int projectId, int sessionId, bool onlyPrivateBatches, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="batches")]
        batches EndGetBatchesExt(System.IAsyncResult result);
        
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
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetAvailableTasksByStageIdExt", ReplyAction="*")]
        System.IAsyncResult BeginGetAvailableTasksByStageIdExt(GetAvailableTasksByStageIdExtRequest request, System.AsyncCallback callback, object asyncState);
        
        GetAvailableTasksByStageIdExtResponse EndGetAvailableTasksByStageIdExt(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetUserStatistics", ReplyAction="*")]
        System.IAsyncResult BeginGetUserStatistics(GetUserStatisticsRequest request, System.AsyncCallback callback, object asyncState);
        
        GetUserStatisticsResponse EndGetUserStatistics(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetRoles", ReplyAction="*")]
        System.IAsyncResult BeginGetRoles(int projectId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="roles")]
        roles EndGetRoles(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#GetUserRoles", ReplyAction="*")]
        System.IAsyncResult BeginGetUserRoles(int projectId, System.AsyncCallback callback, object asyncState);
        
        [return: System.ServiceModel.MessageParameterAttribute(Name="roles")]
        roles EndGetUserRoles(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#SetTaskPriority", ReplyAction="*")]
        System.IAsyncResult BeginSetTaskPriority(int sessionId, int taskId, int priority, System.AsyncCallback callback, object asyncState);
        
        void EndSetTaskPriority(System.IAsyncResult result);
        
        [System.ServiceModel.OperationContractAttribute(AsyncPattern=true, Action="#SetDocumentPriority", ReplyAction="*")]
        System.IAsyncResult BeginSetDocumentPriority(int sessionId, int documentId, int priority, System.AsyncCallback callback, object asyncState);
        
        void EndSetDocumentPriority(System.IAsyncResult result);
    }
}
