/*
 * Wraps the base application server's request calls into commands for the task view, each started
 * by a public Execute method and finished by raising one matching event. An Execute method checks
 * and sets the shared _isExecuting flag, subscribes a failure handler to the base ExecutionFailed
 * event, and hands an iterator to ExecuteCommandSequence. The iterator issues one or more base
 * calls and yields after each. On resuming, it reads that call's result from LastCommandResult,
 * shapes it, and raises the event with a null error. If the base reports a failure instead, the
 * subscribed handler raises the same event carrying the error and a default or empty result. Some
 * commands also read or reset the shared App.GeneralInformation values for batch, batch type and
 * session.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Torlatix.WelleLia.WebStations.Verification;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServer;

namespace Torlatix.WelleLia.WebStations.TaskView
{
    /// <summary>
    /// Each command reports its outcome on its own event. On the success path the args get a null
    /// error; on the failure path they get the base failure's error. A subscriber therefore checks
    /// the error before using any result.
    /// </summary>
    public sealed class AsyncApplicationServer : AsyncApplicationServerBase
    {
        /// <summary>
        /// Completion events without a payload, raised by the matching sequence once its last call
        /// has completed.
        /// </summary>
        public event EventHandler<RequestCompletedEventArgs> SessionClosed;
        public event EventHandler<RequestCompletedEventArgs> TaskClosed;
        public event EventHandler<RequestCompletedEventArgs> AttachmentDeleted;
        public event EventHandler<RequestCompletedEventArgs> BatchDeleted;
        /// <summary>
        /// Result events pair an error with a value. On failure the value is the type's default: 0
        /// for the int events and null for the reference types.
        /// </summary>
        public event EventHandler<ResultReceivedEventArgs<int>> TaskIdFound;
        public event EventHandler<ResultReceivedEventArgs<TaskDocument>> TaskDocumentPropertiesFound;
        /// <summary>
        /// Carries a map from stage ExternalId to stage Type. The failure path passes a new empty
        /// dictionary rather than null, so subscribers can enumerate it either way.
        /// </summary>
        public event EventHandler<ProcessingStagesReceivedEventArgs> ProcessingStagesReceived;
        public event EventHandler<ResultReceivedEventArgs<byte[]>> AttachmentBytesReceived;
        public event EventHandler<ResultReceivedEventArgs<AttachmentProperties[]>> AttachmentsReceived;
        public event EventHandler<ResultReceivedEventArgs<DetailedBatch2>> BatchProperties2Received;
        public event EventHandler<ResultReceivedEventArgs<DetailedBatch>> BatchPropertiesReceived;
        public event EventHandler<ResultReceivedEventArgs<BatchType>> BatchTypePropertiesReceived;
        public event EventHandler<ResultReceivedEventArgs<int>> BatchStageIdReceived;
        public event EventHandler<ResultReceivedEventArgs<Document2>> DocumentPropertiesReceived;
        /// <summary>
        /// Built from the raw LastCommandResult rather than an unpacked value; on success that
        /// holds the task-documents call's result.
        /// </summary>
        public event EventHandler<DocumentsReceivedEventArgs> DocumentsReceived;
        public event EventHandler<ResultReceivedEventArgs<User>> UserPropertiesReceived;
        /// <summary>
        /// Carries both the full template list and the batch type's template ids; both are null on
        /// failure.
        /// </summary>
        public event EventHandler<TemplatesReceivedEventArgs> TemplatesReceived;
        public event EventHandler<RequestCompletedEventArgs> BatchUpdated;
        public event EventHandler<RequestCompletedEventArgs> DocumentPropertiesSet;
        public event EventHandler<RequestCompletedEventArgs> DocumentPrioritySet;
        public event EventHandler<RequestCompletedEventArgs> TicketUpdated;
        public event EventHandler<RequestCompletedEventArgs> AttachmentUploaded;

        /// <summary>
        /// Guard shared by every Execute method. Each one asserts it is false and then sets it
        /// before starting its sequence, so calling any Execute method while it is set fails the
        /// assertion instead of running two sequences at once.
        /// </summary>
        private bool _isExecuting;

        #region Common commands

        /// <summary>
        /// Closes the current session. On success, App.GeneralInformation.SessionId is reset to 0
        /// before SessionClosed is raised.
        /// </summary>
        public void ExecuteCloseSession()
        {
            Assertions.OperationValid(!_isExecuting);
            _isExecuting = true;

            // The failure handler is attached before ExecuteCommandSequence is called, so a
            // failure reported during the first call already reaches it. Every Execute method
            // below keeps this order.
            ExecutionFailed += executeCloseSessionFailed;
            ExecuteCommandSequence(closeSessionSequence());
        }

        /// <summary>
        /// Iterator run by ExecuteCommandSequence. Each yield return 1 marks the point where the
        /// issued call must complete before the code after it runs.
        /// </summary>
        private IEnumerator<int> closeSessionSequence()
        {
            CloseSession();
            yield return 1;

            // Reached only when the sequence resumes after CloseSession. The failure handler
            // raises SessionClosed but does not touch SessionId, so on that path the old id stays.
            App.GeneralInformation.SessionId = 0;
            raiseSessionClosed(null);
        }

        /// <summary>
        /// Raises SessionClosed only when there are subscribers. The null check avoids invoking a
        /// null delegate, and every raise method below uses the same pattern.
        /// </summary>
        private void raiseSessionClosed(Exception error)
        {
            if (SessionClosed != null)
            {
                SessionClosed(this, new RequestCompletedEventArgs(error));
            }
        }

        /// <summary>
        /// Forwards the base failure's error through the same event a success raises, so
        /// subscribers handle both outcomes in one place.
        /// </summary>
        private void executeCloseSessionFailed(object sender, RequestCompletedEventArgs e)
        {
            raiseSessionClosed(e.Error);
        }
        #endregion

        #region Task commands

        /// <summary>
        /// Closes the current task, passing the base's VerificationPostProcessingStageType to
        /// CloseTaskEx.
        /// </summary>
        public void ExecuteCloseTask()
        {
            Assertions.OperationValid(!_isExecuting);
            _isExecuting = true;

            ExecutionFailed += executeCloseTaskFailed;
            ExecuteCommandSequence(closeTaskSequence());
        }

        private IEnumerator<int> closeTaskSequence()
        {
            CloseTaskEx(VerificationPostProcessingStageType);
            yield return 1;
            raiseTaskClosed(null);
        }

        private void raiseTaskClosed(Exception error)
        {
            if (TaskClosed != null)
            {
                TaskClosed(this, new RequestCompletedEventArgs(error));
            }
        }

        private void executeCloseTaskFailed(object sender, RequestCompletedEventArgs e)
        {
            raiseTaskClosed(e.Error);
        }
        #endregion

        #region DeleteAttachment commands

        /// <summary>
        /// Removes the named attachment of the given type from the object identified by objectId,
        /// then raises AttachmentDeleted.
        /// </summary>
        public void ExecuteDeleteAttachment(AttachmentType type, int objectId, string name)
        {
            Assertions.OperationValid(!_isExecuting);
            _isExecuting = true;

            ExecutionFailed += executeDeleteAttachmentFailed;
            ExecuteCommandSequence(deleteAttachmentSequence(type, objectId, name));
        }

        private IEnumerator<int> deleteAttachmentSequence(AttachmentType type, int objectId, string name)
        {
            RemoveAttachment(type, objectId, name);
            yield return 1;
            raiseAttachmentDeleted(null);
        }

        private void raiseAttachmentDeleted(Exception error)
        {
            if (AttachmentDeleted != null)
            {
                AttachmentDeleted(this, new RequestCompletedEventArgs(error));
            }
        }

        private void executeDeleteAttachmentFailed(object sender, RequestCompletedEventArgs e)
        {
            raiseAttachmentDeleted(e.Error);
        }
        #endregion

        #region DeleteBatch commands

        /// <summary>
        /// Tears down the current batch in three calls and ends with the session closed and
        /// SessionId reset to 0.
        /// </summary>
        public void ExecuteDeleteBatch()
        {
            Assertions.OperationValid(!_isExecuting);
            _isExecuting = true;

            ExecutionFailed += executeDeleteBatchFailed;
            ExecuteCommandSequence(deleteBatchSequence());
        }

        /// <summary>
        /// The calls run strictly in order, each issued only after the previous one has resumed:
        /// the task is cancelled first, then the batch is deleted, then the session is closed.
        /// </summary>
        private IEnumerator<int> deleteBatchSequence()
        {
            CancelTask();
            yield return 1;
            DeleteBatch();
            yield return 1;
            CloseSession();
            yield return 1;

            // As in the close-session sequence, SessionId is reset only after all three calls have
            // completed. The failure handler raises BatchDeleted with the error and leaves
            // SessionId alone.
            App.GeneralInformation.SessionId = 0;
            raiseBatchDeleted(null);
        }

        private void raiseBatchDeleted(Exception error)
        {
            if (BatchDeleted != null)
            {
                BatchDeleted(this, new RequestCompletedEventArgs(error));
            }
        }

        private void executeDeleteBatchFailed(object sender, RequestCompletedEventArgs e)
        {
            raiseBatchDeleted(e.Error);
        }
        #endregion

        #region FindTaskId commands

        /// <summary>
        /// Finds the id of the task whose batch is App.GeneralInformation.BatchId among the tasks
        /// available for stageType. The second argument, true, is passed to GetAvailableTasksExt
        /// unchanged.
        /// </summary>
        public void ExecuteFindTaskIdForBatch(int stageType)
        {
            Assertions.OperationValid(!_isExecuting);
            _isExecuting = true;

            ExecutionFailed += executeFindTaskIdForBatchFailed;
            ExecuteCommandSequence(findTaskIdForBatchSequence(stageType));
        }

        private IEnumerator<int> findTaskIdForBatchSequence(int stageType)
        {
            GetAvailableTasksExt(stageType, true);
            yield return 1;

            // The cast sits outside the try block, so only the search below is covered by the
            // catch.
            GetAvailableTasksExtCompletedEventArgs arguments = (GetAvailableTasksExtCompletedEventArgs)LastCommandResult;

            // C# allows yield break but not yield return inside a try block that has a catch,
            // which is why a match ends the iterator with yield break.
            try
            {
                // The first task whose BatchId matches wins; later matches are ignored. A null
                // Result or Tasks throws here and is caught below.
                foreach (TaskExt task in arguments.Result.Tasks)
                {
                    if (task.BatchId == App.GeneralInformation.BatchId)
                    {
                        raiseTaskIdFound(null, task.Id);
                        yield break;
                    }
                }
                // Reached only when no task matched, including an empty list. The exception is
                // caught at once and turned into an event.
                throw new InvalidOperationException("Can not found task.");
            }
            catch (Exception error)
            {
                // The not-found case and any error from reading the result both end here.
                // Subscribers get TaskIdFound with this error and task id 0, the same shape as a
                // base failure.
                raiseTaskIdFound(error, 0);
            }
        }

        private void raiseTaskIdFound(Exception error, int taskId)
        {
            if (TaskIdFound != null)
            {
                TaskIdFound(this, new ResultReceivedEventArgs<int>(error, taskId));
            }
        }

        private void executeFindTaskIdForBatchFailed(object sender, RequestCompletedEventArgs e)
        {
            raiseTaskIdFound(e.Error, 0);
        }
        #endregion

        #region FindTaskDocumentProperties commands

        /// <summary>
        /// Looks up one document of the current task by id, searching the task's document list
        /// rather than making a per-document call.
        /// </summary>
        public void ExecuteFindTaskDocumentProperties(int documentId)
        {
            Assertions.OperationValid(!_isExecuting);
            _isExecuting = true;

            ExecutionFailed += executeFindTaskDocumentPropertiesFailed;
            ExecuteCommandSequence(findTaskDocumentPropertiesSequence(documentId));
        }

        private IEnumerator<int> findTaskDocumentPropertiesSequence(int documentId)
        {
            GetTaskDocuments();
            yield return 1;

            GetTaskDocumentsCompletedEventArgs arguments = (GetTaskDocumentsCompletedEventArgs)LastCommandResult;

            try
            {
                // Same search pattern as the task-id lookup. The first DocumentId match is
                // reported; no match or a null result becomes an error with a null document.
                foreach (TaskDocument document in arguments.Result.Documents)
                {
                    if (document.DocumentId == documentId)
                    {
                        raiseTaskDocumentPropertiesFound(null, document);
                        yield break;
                    }
                }
                throw new InvalidOperationException("Can not found document.");
            }
            catch (Exception error)
            {
                raiseTaskDocumentPropertiesFound(error, null);
            }
        }

        private void raiseTaskDocumentPropertiesFound(Exception error, TaskDocument document)
        {
            if (TaskDocumentPropertiesFound != null)
            {
                TaskDocumentPropertiesFound(this, new ResultReceivedEventArgs<TaskDocument>(error, document));
            }
        }

        private void executeFindTaskDocumentPropertiesFailed(object sender, RequestCompletedEventArgs e)
        {
            raiseTaskDocumentPropertiesFound(e.Error, null);
        }
        #endregion

        #region GetAllProcessingStages commands

        /// <summary>
        /// Collects all processing stages into a map from ExternalId to Type.
        /// </summary>
        public void ExecuteGetAllProcessingStages()
        {
            Assertions.OperationValid(!_isExecuting);
            _isExecuting = true;

            ExecutionFailed += executeGetAllProcessingStagesFailed;
            ExecuteCommandSequence(getAllProcessingStagesSequence());
        }

        private IEnumerator<int> getAllProcessingStagesSequence()
        {
            GetProcessingStagesExt();
            yield return 1;

            GetProcessingStagesExtCompletedEventArgs arguments = (GetProcessingStagesExtCompletedEventArgs)LastCommandResult;

            Dictionary<int, int> stages = new Dictionary<int, int>();

            // A null result is not treated as an error: the event is raised with an empty map and
            // a null error.
            if (arguments.Result != null)
            {
                foreach (ProcessingStageExt stage in arguments.Result)
                {
                    // The indexer overwrites rather than throws on a repeated ExternalId, so the
                    // last stage with that id decides its Type. For example, stages (5, type 1)
                    // then (5, type 2) leave 5 mapped to 2.
                    stages[stage.ExternalId] = stage.Type;
                }
            }
            raiseProcessingStagesReceived(null, stages);
        }

        private void raiseProcessingStagesReceived(Exception error, Dictionary<int, int> stages)
        {
            if (ProcessingStagesReceived != null)
            {
                ProcessingStagesReceived(this, new ProcessingStagesReceivedEventArgs(error, stages));
            }
        }

        private void executeGetAllProcessingStagesFailed(object sender, RequestCompletedEventArgs e)
        {
            // A fresh empty dictionary keeps the payload non-null on failure too.
            raiseProcessingStagesReceived(e.Error, new Dictionary<int, int>());
        }
        #endregion

        #region GetAttachmentBytes commands

        /// <summary>
        /// Loads one attachment and reports only its Bytes, not the rest of the returned File.
        /// </summary>
        public void ExecuteGetAttachmentBytes(AttachmentType type, int objectId, string name)
        {
            Assertions.OperationValid(!_isExecuting);
            _isExecuting = true;

            ExecutionFailed += executeGetAttachmentBytesFailed;
            ExecuteCommandSequence(getAttachmentBytesSequence(type, objectId, name));
        }

        private IEnumerator<int> getAttachmentBytesSequence(AttachmentType type, int objectId, string name)
        {
            LoadAttachment(type, objectId, name);
            yield return 1;

            File attachment = ((LoadAttachmentCompletedEventArgs)LastCommandResult).Result;
            raiseAttachmentBytesReceived(null, attachment.Bytes);
        }

        private void raiseAttachmentBytesReceived(Exception error, byte[] result)
        {
            if (AttachmentBytesReceived != null)
            {
                AttachmentBytesReceived(this, new ResultReceivedEventArgs<byte[]>(error, result));
            }
        }

        private void executeGetAttachmentBytesFailed(object sender, RequestCompletedEventArgs e)
        {
            raiseAttachmentBytesReceived(e.Error, null);
        }
        #endregion

        #region GetAttachments commands

        /// <summary>
        /// Lists the attachment names for the given type and object and wraps each name in an
        /// AttachmentProperties.
        /// </summary>
        public void ExecuteGetAttachments(AttachmentType type, int objectId)
        {
            Assertions.OperationValid(!_isExecuting);
            _isExecuting = true;

            ExecutionFailed += executeGetAttachmentsFailed;
            ExecuteCommandSequence(getAttachmentsSequence(type, objectId));
        }

        private IEnumerator<int> getAttachmentsSequence(AttachmentType type, int objectId)
        {
            GetAttachmentNames(type, objectId);
            yield return 1;

            List<AttachmentProperties> attachmentsList = new List<AttachmentProperties>();
            // A null name list is replaced by a new empty fileNames. A missing result therefore
            // yields an empty array with a null error, while a base failure yields a null array.
            // Each entry gets null as its fourth argument.
            foreach (string name in ((GetAttachmentNamesCompletedEventArgs)LastCommandResult).Result ?? new fileNames())
            {
                attachmentsList.Add(new AttachmentProperties(type, objectId, name, null));
            }
            raiseAttachmentsReceived(null, attachmentsList.ToArray());
        }

        private void raiseAttachmentsReceived(Exception error, AttachmentProperties[] result)
        {
            if (AttachmentsReceived != null)
            {
                AttachmentsReceived(this, new ResultReceivedEventArgs<AttachmentProperties[]>(error, result));
            }
        }

        private void executeGetAttachmentsFailed(object sender, RequestCompletedEventArgs e)
        {
            raiseAttachmentsReceived(e.Error, null);
        }
        #endregion

        #region GetBatchProperties commands

        /// <summary>
        /// Fetches the current batch's detailed properties and passes the returned DetailedBatch
        /// through unchanged, even when it is null.
        /// </summary>
        public void ExecuteGetBatchProperties()
        {
            Assertions.OperationValid(!_isExecuting);
            _isExecuting = true;

            ExecutionFailed += executeGetBatchPropertiesFailed;
            ExecuteCommandSequence(getBatchPropertiesSequence());
        }

        private IEnumerator<int> getBatchPropertiesSequence()
        {
            GetDetailedBatch();
            yield return 1;

            GetDetailedBatchCompletedEventArgs arguments = (GetDetailedBatchCompletedEventArgs)LastCommandResult;

            raiseBatchPropertiesReceived(null, arguments.Result);
        }

        private void raiseBatchPropertiesReceived(Exception error, DetailedBatch batchProperties)
        {
            if (BatchPropertiesReceived != null)
            {
                BatchPropertiesReceived(this, new ResultReceivedEventArgs<DetailedBatch>(error, batchProperties));
            }
        }

        private void executeGetBatchPropertiesFailed(object sender, RequestCompletedEventArgs e)
        {
            raiseBatchPropertiesReceived(e.Error, null);
        }
        #endregion

        #region GetBatchProperties2 commands

        /// <summary>
        /// Same flow as GetBatchProperties but through GetDetailedBatch2, returning a
        /// DetailedBatch2.
        /// </summary>
        public void ExecuteGetBatchProperties2()
        {
            Assertions.OperationValid(!_isExecuting);
            _isExecuting = true;

            ExecutionFailed += executeGetBatchProperties2Failed;
            ExecuteCommandSequence(getBatchProperties2Sequence());
        }

        private IEnumerator<int> getBatchProperties2Sequence()
        {
            GetDetailedBatch2();
            yield return 1;

            GetDetailedBatch2CompletedEventArgs arguments = (GetDetailedBatch2CompletedEventArgs)LastCommandResult;

            raiseBatchProperties2Received(null, arguments.Result);
        }

        private void raiseBatchProperties2Received(Exception error, DetailedBatch2 batchProperties)
        {
            if (BatchProperties2Received != null)
            {
                BatchProperties2Received(this, new ResultReceivedEventArgs<DetailedBatch2>(error, batchProperties));
            }
        }

        private void executeGetBatchProperties2Failed(object sender, RequestCompletedEventArgs e)
        {
            raiseBatchProperties2Received(e.Error, null);
        }
        #endregion

        #region GetBatchTypeProperties commands

        /// <summary>
        /// Looks up one batch type by id in the full batch-type list.
        /// </summary>
        public void ExecuteGetBatchTypeProperties(int batchTypeId)
        {
            Assertions.OperationValid(!_isExecuting);
            _isExecuting = true;

            ExecutionFailed += executeGetBatchTypePropertiesFailed;
            ExecuteCommandSequence(getBatchTypePropertiesSequence(batchTypeId));
        }

        private IEnumerator<int> getBatchTypePropertiesSequence(int batchTypeId)
        {
            GetBatchTypes();
            yield return 1;

            GetBatchTypesCompletedEventArgs arguments = (GetBatchTypesCompletedEventArgs)LastCommandResult;

            if (arguments.Result != null)
            {
                foreach (BatchType batchType in arguments.Result)
                {
                    if (batchType.Id == batchTypeId)
                    {
                        raiseBatchTypePropertiesReceived(null, batchType);
                        yield break;
                    }
                }
            }
            // No match, an empty list or a null result all end here with both error and batch type
            // null. This differs from a base failure, where the error is set, so subscribers must
            // check the batch type for null even when the error is null.
            raiseBatchTypePropertiesReceived(null, null);
        }

        private void raiseBatchTypePropertiesReceived(Exception error, BatchType batchType)
        {
            if (BatchTypePropertiesReceived != null)
            {
                BatchTypePropertiesReceived(this, new ResultReceivedEventArgs<BatchType>(error, batchType));
            }
        }

        private void executeGetBatchTypePropertiesFailed(object sender, RequestCompletedEventArgs e)
        {
            raiseBatchTypePropertiesReceived(e.Error, null);
        }
        #endregion

        #region GetBatchStageId commands

        /// <summary>
        /// Reuses GetDetailedBatch and reports only its StageExternalId; the failure path reports
        /// 0.
        /// </summary>
        public void ExecuteGetBatchStageId()
        {
            Assertions.OperationValid(!_isExecuting);
            _isExecuting = true;

            ExecutionFailed += executeGetBatchStageIdFailed;
            ExecuteCommandSequence(getBatchStageIdSequence());
        }

        private IEnumerator<int> getBatchStageIdSequence()
        {
            GetDetailedBatch();
            yield return 1;

            GetDetailedBatchCompletedEventArgs arguments = (GetDetailedBatchCompletedEventArgs)LastCommandResult;

            raiseBatchStageIdReceived(null, arguments.Result.StageExternalId);
        }

        private void raiseBatchStageIdReceived(Exception error, int stageId)
        {
            if (BatchStageIdReceived != null)
            {
                BatchStageIdReceived(this, new ResultReceivedEventArgs<int>(error, stageId));
            }
        }

        private void executeGetBatchStageIdFailed(object sender, RequestCompletedEventArgs e)
        {
            raiseBatchStageIdReceived(e.Error, 0);
        }
        #endregion

        #region GetDocumentProperties commands

        /// <summary>
        /// Fetches one document's properties with GetDocument2 and passes the result through
        /// unchanged.
        /// </summary>
        public void ExecuteGetDocumentProperties(int documentId)
        {
            Assertions.OperationValid(!_isExecuting);
            _isExecuting = true;

            ExecutionFailed += executeGetDocumentPropertiesFailed;
            ExecuteCommandSequence(getDocumentPropertiesSequence(documentId));
        }

        private IEnumerator<int> getDocumentPropertiesSequence(int documentId)
        {
            GetDocument2(documentId);
            yield return 1;

            GetDocument2CompletedEventArgs arguments = (GetDocument2CompletedEventArgs)LastCommandResult;

            raiseDocumentPropertiesReceived(null, arguments.Result);
        }

        private void raiseDocumentPropertiesReceived(Exception error, Document2 documentProperties)
        {
            if (DocumentPropertiesReceived != null)
            {
                DocumentPropertiesReceived(this, new ResultReceivedEventArgs<Document2>(error, documentProperties));
            }
        }

        private void executeGetDocumentPropertiesFailed(object sender, RequestCompletedEventArgs e)
        {
            raiseDocumentPropertiesReceived(e.Error, null);
        }
        #endregion

        #region GetDocuments commands

        /// <summary>
        /// Loads the current task's documents and hands the whole call result to
        /// DocumentsReceivedEventArgs instead of unpacking it.
        /// </summary>
        public void ExecuteGetDocuments()
        {
            Assertions.OperationValid(!_isExecuting);
            _isExecuting = true;

            ExecutionFailed += executeGetDocumentsFailed;
            ExecuteCommandSequence(getDocumentsSequence());
        }

        private IEnumerator<int> getDocumentsSequence()
        {
            GetTaskDocuments();
            yield return 1;

            raiseDocumentsReceived(null);
        }

        private void raiseDocumentsReceived(Exception error)
        {
            if (DocumentsReceived != null)
            {
                // LastCommandResult is read at the moment the event is raised. On the success path
                // that is right after the GetTaskDocuments step resumes, so it holds that call's
                // result.
                DocumentsReceived(this, new DocumentsReceivedEventArgs(error, LastCommandResult));
            }
        }

        private void executeGetDocumentsFailed(object sender, RequestCompletedEventArgs e)
        {
            raiseDocumentsReceived(e.Error);
        }
        #endregion

        #region GetUserProperties commands

        /// <summary>
        /// Fetches one user by id. The user is read from the args' user member rather than from a
        /// Result property.
        /// </summary>
        public void ExecuteGetUserProperties(int userId)
        {
            Assertions.OperationValid(!_isExecuting);
            _isExecuting = true;

            ExecutionFailed += executeGetUserPropertiesFailed;
            ExecuteCommandSequence(getUserPropertiesSequence(userId));
        }

        private IEnumerator<int> getUserPropertiesSequence(int userId)
        {
            GetUser(userId);
            yield return 1;

            GetUserCompletedEventArgs arguments = (GetUserCompletedEventArgs)LastCommandResult;

            raiseUserPropertiesReceived(null, arguments.user);
        }

        private void raiseUserPropertiesReceived(Exception error, User userProperties)
        {
            if (UserPropertiesReceived != null)
            {
                UserPropertiesReceived(this, new ResultReceivedEventArgs<User>(error, userProperties));
            }
        }

        private void executeGetUserPropertiesFailed(object sender, RequestCompletedEventArgs e)
        {
            raiseUserPropertiesReceived(e.Error, null);
        }
        #endregion

        #region GetTemplates commands

        /// <summary>
        /// Gets the template ids assigned to App.GeneralInformation.BatchTypeId, then the full
        /// template list, and reports both together.
        /// </summary>
        public void ExecuteGetTemplates()
        {
            Assertions.OperationValid(!_isExecuting);
            _isExecuting = true;

            ExecutionFailed += executeGetTemplatesFailed;
            ExecuteCommandSequence(getTemplatesSequence());
        }

        private IEnumerator<int> getTemplatesSequence()
        {
            GetBatchTypeTemplates(App.GeneralInformation.BatchTypeId);
            yield return 1;

            // Captured before the next call because both steps read their result from
            // LastCommandResult, which after GetTemplates holds the templates result instead.
            templateIds templateIds = ((GetBatchTypeTemplatesCompletedEventArgs)LastCommandResult).Result;

            GetTemplates();
            yield return 1;

            templates templates = ((GetTemplatesCompletedEventArgs)LastCommandResult).Result;
            raiseTemplatesReceived(null, templates, templateIds);
        }

        private void raiseTemplatesReceived(Exception error, templates allTemplates, templateIds templateIds)
        {
            if (TemplatesReceived != null)
            {
                TemplatesReceived(this, new TemplatesReceivedEventArgs(error, allTemplates, templateIds));
            }
        }

        private void executeGetTemplatesFailed(object sender, RequestCompletedEventArgs e)
        {
            raiseTemplatesReceived(e.Error, null, null);
        }
        #endregion

        #region UpdateBatch commands

        /// <summary>
        /// Applies the editable fields of a DetailedBatch to the stored batch. It reads the current
        /// Batch with the same id, overwrites some fields and sends it back.
        /// </summary>
        public void ExecuteUpdateBatch(DetailedBatch detailedBatch)
        {
            Assertions.OperationValid(!_isExecuting);
            _isExecuting = true;

            ExecutionFailed += executeUpdateBatchFailed;
            ExecuteCommandSequence(updateBatchSequence(detailedBatch));
        }

        private IEnumerator<int> updateBatchSequence(DetailedBatch detailedBatch)
        {
            GetBatch(detailedBatch.Id);
            yield return 1;

            Batch batch = ((GetBatchCompletedEventArgs)LastCommandResult).Result;
            // Description is cleared first, so a null input description is stored as an empty
            // string rather than keeping the old text; a non-null one replaces it.
            batch.Description = string.Empty;
            if (detailedBatch.Description != null)
            {
                batch.Description = detailedBatch.Description;
            }
            batch.Priority = detailedBatch.Priority;

            // Properties are replaced as a whole, never merged. When the input has a list, the
            // stored list is cleared (or created if null) and refilled in the input's order. When
            // the input list is null, the stored properties are sent back untouched. For example,
            // stored {A, B} and input {C} become {C}.
            if (detailedBatch.Properties != null)
            {
                if (batch.Properties == null)
                {
                    batch.Properties = new Batch.PropertiesType();
                }
                else
                {
                    batch.Properties.Clear();
                }
                foreach (RegistrationProperty property in detailedBatch.Properties)
                {
                    batch.Properties.Add(property);
                }
            }

            // All other fields of the fetched batch go back as they were read, so only
            // description, priority and, when given, properties change.
            UpdateBatch(batch);
            yield return 1;
            raiseBatchUpdated(null);
        }

        private void raiseBatchUpdated(Exception error)
        {
            if (BatchUpdated != null)
            {
                BatchUpdated(this, new RequestCompletedEventArgs(error));
            }
        }

        private void executeUpdateBatchFailed(object sender, RequestCompletedEventArgs e)
        {
            raiseBatchUpdated(e.Error);
        }
        #endregion

        #region SetDocumentProperties commands

        /// <summary>
        /// Passes the whole Document2 to SetDocumentProperties and reports only completion.
        /// </summary>
        public void ExecuteSetDocumentProperties(Document2 document)
        {
            Assertions.OperationValid(!_isExecuting);
            _isExecuting = true;

            ExecutionFailed += executeSetDocumentPropertiesFailed;
            ExecuteCommandSequence(setDocumentPropertiesSequence(document));
        }

        private IEnumerator<int> setDocumentPropertiesSequence(Document2 document)
        {
            SetDocumentProperties(document);
            yield return 1;

            raiseDocumentPropertiesSet(null);
        }

        private void raiseDocumentPropertiesSet(Exception error)
        {
            if (DocumentPropertiesSet != null)
            {
                DocumentPropertiesSet(this, new RequestCompletedEventArgs(error));
            }
        }

        private void executeSetDocumentPropertiesFailed(object sender, RequestCompletedEventArgs e)
        {
            raiseDocumentPropertiesSet(e.Error);
        }
        #endregion

        #region SetDocumentPriority commands

        /// <summary>
        /// Passes the whole Document2 to SetDocumentPriority and reports only completion.
        /// </summary>
        public void ExecuteSetDocumentPriority(Document2 document)
        {
            Assertions.OperationValid(!_isExecuting);
            _isExecuting = true;

            ExecutionFailed += executeSetDocumentPriorityFailed;
            ExecuteCommandSequence(setDocumentPrioritySequence(document));
        }

        private IEnumerator<int> setDocumentPrioritySequence(Document2 document)
        {
            SetDocumentPriority(document);
            yield return 1;

            raiseDocumentPrioritySet(null);
        }

        private void raiseDocumentPrioritySet(Exception error)
        {
            if (DocumentPrioritySet != null)
            {
                DocumentPrioritySet(this, new RequestCompletedEventArgs(error));
            }
        }

        private void executeSetDocumentPriorityFailed(object sender, RequestCompletedEventArgs e)
        {
            raiseDocumentPrioritySet(e.Error);
        }
        #endregion

        #region UpdateTicket commands

        /// <summary>
        /// Calls UpdateTicket and checks the returned ticket id before reporting success.
        /// </summary>
        public void ExecuteUpdateTicket()
        {
            Assertions.OperationValid(!_isExecuting);
            _isExecuting = true;

            ExecutionFailed += executeUpdateTicketFailed;
            ExecuteCommandSequence(updateTicketSequence());
        }

        private IEnumerator<int> updateTicketSequence()
        {
            UpdateTicket();
            yield return 1;

            UpdateTicketCompletedEventArgs arguments = (UpdateTicketCompletedEventArgs)LastCommandResult;
            // A TicketId above 0 counts as success and is logged with the session it was issued
            // for. A TicketId of 0 or below completes without a base failure but is raised on
            // TicketUpdated as an InvalidOperationException, so subscribers see a failure. For
            // example, TicketId 0 gives the message "Invalid TicketId = 0.".
            if (arguments.ticketInfo.TicketId > 0)
            {
                ApplicationLogger.WriteMessageToLog("Ticket updated successfully. SessionId = " + arguments.ticketInfo.IssuedForSessionId + ". TicketId = " + arguments.ticketInfo.TicketId + ".");
                raiseTicketUpdated(null);
            }
            else
            {
                raiseTicketUpdated(new InvalidOperationException("Invalid TicketId = " + arguments.ticketInfo.TicketId + "."));
            }
        }

        private void raiseTicketUpdated(Exception error)
        {
            if (TicketUpdated != null)
            {
                TicketUpdated(this, new RequestCompletedEventArgs(error));
            }
        }

        private void executeUpdateTicketFailed(object sender, RequestCompletedEventArgs e)
        {
            raiseTicketUpdated(e.Error);
        }
        #endregion

        #region UploadAttachment commands

        /// <summary>
        /// Saves the given bytes as a named attachment of the object and raises AttachmentUploaded
        /// when the save call completes.
        /// </summary>
        public void ExecuteUploadAttachment(AttachmentType type, int objectId, string name, byte[] bytes)
        {
            Assertions.OperationValid(!_isExecuting);
            _isExecuting = true;

            ExecutionFailed += executeUploadAttachmentFailed;
            ExecuteCommandSequence(uploadAttachmentSequence(type, objectId, name, bytes));
        }

        private IEnumerator<int> uploadAttachmentSequence(AttachmentType type, int objectId, string name, byte[] bytes)
        {
            SaveAttachment(type, objectId, name, bytes);
            yield return 1;
            raiseAttachmentUploaded(null);
        }

        private void raiseAttachmentUploaded(Exception error)
        {
            if (AttachmentUploaded != null)
            {
                AttachmentUploaded(this, new RequestCompletedEventArgs(error));
            }
        }

        /// <summary>
        /// As with every command here, an upload failure is reported on the same AttachmentUploaded
        /// event, with the error set.
        /// </summary>
        private void executeUploadAttachmentFailed(object sender, RequestCompletedEventArgs e)
        {
            raiseAttachmentUploaded(e.Error);
        }
        #endregion
    }
}
