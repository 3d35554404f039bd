/*
 * AsyncApplicationServer runs application-server requests one operation at a time, as command
 * sequences, and reports each outcome through an event of its own. Each public Execute method
 * asserts that the shared _isExecuting flag is clear, sets it, subscribes a matching handler to
 * the inherited ExecutionFailed event, and hands an iterator to ExecuteCommandSequence. Each
 * iterator issues a base-class request, yields, and then reads LastCommandResult, so every step
 * relies on being resumed only after the request before it has produced its result. On the usual
 * success path a raise method fires the event with a null error. The failure handler fires the
 * same event with the error and, in most cases, a null, zero or empty payload. Several sequences
 * read and write shared App.GeneralInformation fields such as SessionId, TaskId, BatchId and
 * BatchTypeId, so the order in which operations run matters.
 */
namespace Torlatix.WelleLia.WebStations.TaskView
{
  using System;
  using System.Collections.Generic;
  using System.Linq;
  using System.ServiceModel;
  using System.Threading;
  using Torlatix.WelleLia.WebStations.Verification;
  using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;
  using Torlatix.WelleLia.WebStations.Verification.Resources;

  public sealed partial class AsyncApplicationServer : AsyncApplicationServerBase
  {
    #region Fields

    /// <summary>
    /// Caps the fetch attempts in getTaskForVerificationFromQueue and
    /// getTaskForVerificationFromAny. With 10, those loops send at most ten task requests, and the
    /// eleventh pass, where i equals 10, throws before it can request again.
    /// </summary>
    private const int AttemptCount = 10;

    /// <summary>
    /// Every Execute method in this class asserts that this flag is false and then sets it. An
    /// operation started while the flag is set therefore fails the assertion instead of running
    /// alongside another sequence.
    /// </summary>
    private bool _isExecuting;

    #endregion

    #region Events

    /// <summary>
    /// Raised with a null error after the cancel request has completed, or by
    /// executeCancelTaskFailed with the error that ExecutionFailed carried.
    /// </summary>
    public event EventHandler<RequestCompletedEventArgs> TaskCanceled;

    #endregion

    #region Public Methods and Operators

    /// <summary>
    /// The assertion runs before the flag is set, so a call made during another sequence is
    /// rejected. The failure handler is subscribed before ExecuteCommandSequence, so it is in place
    /// before the first request is issued.
    /// </summary>
    public void ExecuteCancelTask()
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeCancelTaskFailed;
      this.ExecuteCommandSequence(this.cancelTaskSequence());
    }

    #endregion

    #region Methods

    /// <summary>
    /// Issues CancelTask and yields, so TaskCanceled fires only once the sequence resumes past that
    /// request; no result is read from LastCommandResult.
    /// </summary>
    private IEnumerator<int> cancelTaskSequence()
    {
      this.CancelTask();
      yield return 1;
      this.raiseTaskCanceled(null);
    }

    private void raiseTaskCanceled(Exception error)
    {
      // The null check skips raising when nothing is subscribed, because invoking a null delegate
      // would throw NullReferenceException inside the sequence.
      if (this.TaskCanceled != null)
      {
        this.TaskCanceled(this, new RequestCompletedEventArgs(error));
      }
    }

    /// <summary>
    /// Turns the inherited ExecutionFailed notification into TaskCanceled, so listeners of this
    /// operation learn about success and failure through one event.
    /// </summary>
    private void executeCancelTaskFailed(object sender, RequestCompletedEventArgs e)
    {
      this.raiseTaskCanceled(e.Error);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    /// <summary>
    /// Raised after the session close request, or with the error passed from ExecutionFailed.
    /// </summary>
    public event EventHandler<RequestCompletedEventArgs> SessionClosed;

    #endregion

    #region Public Methods and Operators

    public void ExecuteCloseSession()
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeCloseSessionFailed;
      this.ExecuteCommandSequence(this.closeSessionSequence());
    }

    #endregion

    #region Methods

    /// <summary>
    /// SessionId is reset to 0 after the yield, so the stored id is cleared only when the sequence
    /// resumes past the close request. Nothing from LastCommandResult is checked.
    /// </summary>
    private IEnumerator<int> closeSessionSequence()
    {
      this.CloseSession();
      yield return 1;
      App.GeneralInformation.SessionId = 0;
      this.raiseSessionClosed(null);
    }

    private void raiseSessionClosed(Exception error)
    {
      if (this.SessionClosed != null)
      {
        this.SessionClosed(this, new RequestCompletedEventArgs(error));
      }
    }

    private void executeCloseSessionFailed(object sender, RequestCompletedEventArgs e)
    {
      this.raiseSessionClosed(e.Error);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    public event EventHandler<RequestCompletedEventArgs> TaskClosed;

    #endregion

    #region Public Methods and Operators

    public void ExecuteCloseTask()
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeCloseTaskFailed;
      this.ExecuteCommandSequence(this.closeTaskSequence());
    }

    #endregion

    #region Methods

    /// <summary>
    /// Closes the task and passes VerificationPostProcessingStageType, a member of the base class,
    /// as the stage type. TaskClosed fires after the request completes.
    /// </summary>
    private IEnumerator<int> closeTaskSequence()
    {
      this.CloseTaskEx(VerificationPostProcessingStageType);
      yield return 1;
      this.raiseTaskClosed(null);
    }

    private void raiseTaskClosed(Exception error)
    {
      if (this.TaskClosed != null)
      {
        this.TaskClosed(this, new RequestCompletedEventArgs(error));
      }
    }

    private void executeCloseTaskFailed(object sender, RequestCompletedEventArgs e)
    {
      this.raiseTaskClosed(e.Error);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    /// <summary>
    /// Carries no task id; listeners only learn whether CreateTask succeeded or which error
    /// occurred.
    /// </summary>
    public event EventHandler<RequestCompletedEventArgs> TaskCreated;

    #endregion

    #region Public Methods and Operators

    /// <summary>
    /// The externalStageId given here may be remapped by createTaskSequence before it reaches
    /// CreateTask.
    /// </summary>
    public void ExecuteCreateTask(
      int sessionId, int externalStageId, TaskPriority priority, string comment, int userId, int[] documentIds)
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeCreateTaskFailed;
      this.ExecuteCommandSequence(
        this.createTaskSequence(sessionId, externalStageId, priority, comment, userId, documentIds));
    }

    #endregion

    #region Methods

    /// <summary>
    /// The stage remapping below runs before the first yield, so it happens as soon as the sequence
    /// is first advanced. Any exception it throws comes before the CreateTask request is issued.
    /// </summary>
    private IEnumerator<int> createTaskSequence(
      int sessionId, int externalStageId, TaskPriority priority, string comment, int userId, int[] documentIds)
    {
      // Without a positive batch type, the stage id is forced to 0 and no mapping is attempted.
      if (App.GeneralInformation.BatchTypeId <= 0)
      {
        externalStageId = 0;
      }
      else
      {
        // For BatchTypeId 3 and externalStageId 7 the prefix is "3_7_". An entry "3_7_12" in
        // PreProcessingStages matches, becomes "12" once the prefix is removed, and 12 is sent
        // instead of 7.
        string prefix = App.GeneralInformation.BatchTypeId + "_" + externalStageId + "_";
        // The first matching entry wins because of the break. If no entry starts with the prefix,
        // the caller's externalStageId passes through unchanged.
        foreach (var stageId in App.GeneralInformation.PreProcessingStages)
        {
          if (stageId.StartsWith(prefix))
          {
            string id = stageId.Replace(prefix, string.Empty);
            // int.Parse throws FormatException when the text after the prefix is not an integer,
            // and OverflowException when it lies outside the int range.
            externalStageId = int.Parse(id);
            break;
          }
        }
      }

      this.CreateTask(sessionId, externalStageId, priority, comment, userId, documentIds);
      yield return 1;
      this.raiseTaskCreated(null);
    }

    private void raiseTaskCreated(Exception error)
    {
      if (this.TaskCreated != null)
      {
        this.TaskCreated(this, new RequestCompletedEventArgs(error));
      }
    }

    private void executeCreateTaskFailed(object sender, RequestCompletedEventArgs e)
    {
      this.raiseTaskCreated(e.Error);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    public event EventHandler<RequestCompletedEventArgs> AttachmentDeleted;

    #endregion

    #region Public Methods and Operators

    /// <summary>
    /// Deletes the attachment identified by type, objectId and name; AttachmentDeleted reports only
    /// completion or error.
    /// </summary>
    public void ExecuteDeleteAttachment(AttachmentType type, int objectId, string name)
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeDeleteAttachmentFailed;
      this.ExecuteCommandSequence(this.deleteAttachmentSequence(type, objectId, name));
    }

    #endregion

    #region Methods

    private IEnumerator<int> deleteAttachmentSequence(AttachmentType type, int objectId, string name)
    {
      this.RemoveAttachment(type, objectId, name);
      yield return 1;
      this.raiseAttachmentDeleted(null);
    }

    private void raiseAttachmentDeleted(Exception error)
    {
      if (this.AttachmentDeleted != null)
      {
        this.AttachmentDeleted(this, new RequestCompletedEventArgs(error));
      }
    }

    private void executeDeleteAttachmentFailed(object sender, RequestCompletedEventArgs e)
    {
      this.raiseAttachmentDeleted(e.Error);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    public event EventHandler<RequestCompletedEventArgs> BatchDeleted;

    #endregion

    #region Public Methods and Operators

    /// <summary>
    /// Takes no arguments; the cancel, delete and close requests act on whatever task, batch and
    /// session the base class currently targets.
    /// </summary>
    public void ExecuteDeleteBatch()
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeDeleteBatchFailed;
      this.ExecuteCommandSequence(this.deleteBatchSequence());
    }

    #endregion

    #region Methods

    /// <summary>
    /// Three requests run strictly one after another: the task is cancelled before the batch is
    /// deleted, and the session is closed only after the deletion. SessionId is cleared to 0 once
    /// the close has completed, and then BatchDeleted fires.
    /// </summary>
    private IEnumerator<int> deleteBatchSequence()
    {
      this.CancelTask();
      yield return 1;
      this.DeleteBatch();
      yield return 1;
      this.CloseSession();
      yield return 1;
      App.GeneralInformation.SessionId = 0;
      this.raiseBatchDeleted(null);
    }

    private void raiseBatchDeleted(Exception error)
    {
      if (this.BatchDeleted != null)
      {
        this.BatchDeleted(this, new RequestCompletedEventArgs(error));
      }
    }

    private void executeDeleteBatchFailed(object sender, RequestCompletedEventArgs e)
    {
      this.raiseBatchDeleted(e.Error);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    /// <summary>
    /// Carries the found task id, or 0 together with an error.
    /// </summary>
    public event EventHandler<ResultReceivedEventArgs<int>> TaskIdFound;

    #endregion

    #region Public Methods and Operators

    public void ExecuteFindTaskIdForBatch(int stageType)
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeFindTaskIdForBatchFailed;
      this.ExecuteCommandSequence(this.findTaskIdForBatchSequence(stageType));
    }

    #endregion

    #region Methods

    /// <summary>
    /// Requests the available tasks for stageType, with true as the second argument. It then scans
    /// them for the task whose BatchId equals App.GeneralInformation.BatchId.
    /// </summary>
    private IEnumerator<int> findTaskIdForBatchSequence(int stageType)
    {
      this.GetAvailableTasksExt(stageType, true);
      yield return 1;
      var result =
        (GetAvailableTasksExtCompletedEventArgs)this.LastCommandResult;
      // This try/catch turns any exception raised during the scan, including the not-found case
      // below, into a TaskIdFound event with the error and id 0. The exception does not leave the
      // sequence, so ExecutionFailed is not what reports it.
      try
      {
        foreach (var task in result.Result.Tasks)
        {
          if (task.BatchId == App.GeneralInformation.BatchId)
          {
            // The first matching task wins. yield break ends the sequence straight after raising,
            // so the throw below is not reached.
            this.raiseTaskIdFound(null, task.Id);
            yield break;
          }
        }

        // Thrown only when no task matches, and caught at once by the catch block below.
        throw new InvalidOperationException("Can not found task.");
      }
      catch (Exception error)
      {
        this.raiseTaskIdFound(error, 0);
      }
    }

    private void raiseTaskIdFound(Exception error, int taskId)
    {
      if (this.TaskIdFound != null)
      {
        this.TaskIdFound(this, new ResultReceivedEventArgs<int>(error, taskId));
      }
    }

    private void executeFindTaskIdForBatchFailed(object sender, RequestCompletedEventArgs e)
    {
      this.raiseTaskIdFound(e.Error, 0);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    /// <summary>
    /// Carries the matching TaskDocument, or null together with an error.
    /// </summary>
    public event EventHandler<ResultReceivedEventArgs<TaskDocument>> TaskDocumentPropertiesFound;

    #endregion

    #region Public Methods and Operators

    public void ExecuteFindTaskDocumentProperties(int documentId)
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeFindTaskDocumentPropertiesFailed;
      this.ExecuteCommandSequence(this.findTaskDocumentPropertiesSequence(documentId));
    }

    #endregion

    #region Methods

    /// <summary>
    /// Fetches every document of the task and reports the one whose DocumentId equals documentId.
    /// The try/catch works as in findTaskIdForBatchSequence: a missing document arrives as an
    /// InvalidOperationException with a null document.
    /// </summary>
    private IEnumerator<int> findTaskDocumentPropertiesSequence(int documentId)
    {
      this.GetTaskDocuments();
      yield return 1;
      var result =
        (GetTaskDocumentsCompletedEventArgs)this.LastCommandResult;
      try
      {
        foreach (var document in result.Result.Documents)
        {
          if (document.DocumentId == documentId)
          {
            this.raiseTaskDocumentPropertiesFound(null, document);
            yield break;
          }
        }

        throw new InvalidOperationException("Can not found document.");
      }
      catch (Exception error)
      {
        this.raiseTaskDocumentPropertiesFound(error, null);
      }
    }

    private void raiseTaskDocumentPropertiesFound(Exception error, TaskDocument document)
    {
      if (this.TaskDocumentPropertiesFound != null)
      {
        this.TaskDocumentPropertiesFound(this, new ResultReceivedEventArgs<TaskDocument>(error, document));
      }
    }

    private void executeFindTaskDocumentPropertiesFailed(object sender, RequestCompletedEventArgs e)
    {
      this.raiseTaskDocumentPropertiesFound(e.Error, null);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    /// <summary>
    /// Listeners receive a map from stage ExternalId to stage Type, which is filled even when the
    /// request fails.
    /// </summary>
    public event EventHandler<ProcessingStagesReceivedEventArgs> ProcessingStagesReceived;

    #endregion

    #region Public Methods and Operators

    public void ExecuteGetAllProcessingStages()
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeGetAllProcessingStagesFailed;
      this.ExecuteCommandSequence(this.getAllProcessingStagesSequence());
    }

    #endregion

    #region Methods

    /// <summary>
    /// Builds a map from each stage's ExternalId to its Type. When two stages share an ExternalId,
    /// the later one overwrites the earlier. A null Result gives an empty map, not an error.
    /// </summary>
    private IEnumerator<int> getAllProcessingStagesSequence()
    {
      this.GetProcessingStagesExt();
      yield return 1;
      var arguments =
        (GetProcessingStagesExtCompletedEventArgs)this.LastCommandResult;
      var stages = new Dictionary<int, int>();
      if (arguments.Result != null)
      {
        foreach (var s in arguments.Result)
        {
          stages[s.ExternalId] = s.Type;
        }
      }

      this.raiseProcessingStagesReceived(null, stages);
    }

    private void raiseProcessingStagesReceived(Exception error, Dictionary<int, int> stages)
    {
      if (this.ProcessingStagesReceived != null)
      {
        this.ProcessingStagesReceived(this, new ProcessingStagesReceivedEventArgs(error, stages));
      }
    }

    /// <summary>
    /// On failure listeners get an empty dictionary rather than null, so they can enumerate the
    /// result without a null check in either case.
    /// </summary>
    private void executeGetAllProcessingStagesFailed(object sender, RequestCompletedEventArgs e)
    {
      this.raiseProcessingStagesReceived(e.Error, new Dictionary<int, int>());
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    public event EventHandler<ResultReceivedEventArgs<byte[]>> AttachmentBytesReceived;

    #endregion

    #region Public Methods and Operators

    public void ExecuteGetAttachmentBytes(AttachmentType type, int objectId, string name)
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeGetAttachmentBytesFailed;
      this.ExecuteCommandSequence(this.getAttachmentBytesSequence(type, objectId, name));
    }

    #endregion

    #region Methods

    /// <summary>
    /// Loads the named attachment and passes on only its Bytes; the other data in the load result
    /// is dropped.
    /// </summary>
    private IEnumerator<int> getAttachmentBytesSequence(AttachmentType type, int objectId, string name)
    {
      this.LoadAttachment(type, objectId, name);
      yield return 1;
      var arguments =
        (LoadAttachmentCompletedEventArgs)this.LastCommandResult;
      var attachment = arguments.Result;
      this.raiseAttachmentBytesReceived(null, attachment.Bytes);
    }

    private void raiseAttachmentBytesReceived(Exception error, byte[] result)
    {
      if (this.AttachmentBytesReceived != null)
      {
        this.AttachmentBytesReceived(this, new ResultReceivedEventArgs<byte[]>(error, result));
      }
    }

    private void executeGetAttachmentBytesFailed(object sender, RequestCompletedEventArgs e)
    {
      // On failure the payload is null. Listeners must check Error before using the bytes.
      this.raiseAttachmentBytesReceived(e.Error, null);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    public event EventHandler<ResultReceivedEventArgs<AttachmentProperties[]>> AttachmentsReceived;

    #endregion

    #region Public Methods and Operators

    public void ExecuteGetAttachments(AttachmentType type, int objectId)
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeGetAttachmentsFailed;
      this.ExecuteCommandSequence(this.getAttachmentsSequence(type, objectId));
    }

    #endregion

    #region Methods

    /// <summary>
    /// Lists the attachment names for the object and wraps each name for the listener.
    /// </summary>
    private IEnumerator<int> getAttachmentsSequence(AttachmentType type, int objectId)
    {
      this.GetAttachmentNames(type, objectId);
      yield return 1;
      var arguments =
        (GetAttachmentNamesCompletedEventArgs)this.LastCommandResult;
      // A null Result is replaced with a new fileNames instance, so the loop below needs no null
      // check.
      fileNames names = arguments.Result ?? new fileNames();

      var result = new List<AttachmentProperties>();
      foreach (var name in names)
      {
        // Each name becomes an AttachmentProperties with null as its fourth argument, because only
        // the names come back from this request.
        result.Add(new AttachmentProperties(type, objectId, name, null));
      }

      this.raiseAttachmentsReceived(null, result.ToArray());
    }

    private void raiseAttachmentsReceived(Exception error, AttachmentProperties[] result)
    {
      if (this.AttachmentsReceived != null)
      {
        this.AttachmentsReceived(this, new ResultReceivedEventArgs<AttachmentProperties[]>(error, result));
      }
    }

    private void executeGetAttachmentsFailed(object sender, RequestCompletedEventArgs e)
    {
      // The success path always delivers an array, which may be empty; only this failure path
      // delivers null.
      this.raiseAttachmentsReceived(e.Error, null);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    public event EventHandler<ResultReceivedEventArgs<DetailedBatch>> BatchPropertiesReceived;

    #endregion

    #region Public Methods and Operators

    public void ExecuteGetBatchProperties()
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeGetBatchPropertiesFailed;
      this.ExecuteCommandSequence(this.getBatchPropertiesSequence());
    }

    #endregion

    #region Methods

    /// <summary>
    /// Fetches the detailed batch and passes the result on as it is, without checking for null.
    /// </summary>
    private IEnumerator<int> getBatchPropertiesSequence()
    {
      this.GetDetailedBatch();
      yield return 1;
      var arguments =
        (GetDetailedBatchCompletedEventArgs)this.LastCommandResult;
      this.raiseBatchPropertiesReceived(null, arguments.Result);
    }

    private void raiseBatchPropertiesReceived(Exception error, DetailedBatch batchProperties)
    {
      if (this.BatchPropertiesReceived != null)
      {
        this.BatchPropertiesReceived(this, new ResultReceivedEventArgs<DetailedBatch>(error, batchProperties));
      }
    }

    private void executeGetBatchPropertiesFailed(object sender, RequestCompletedEventArgs e)
    {
      this.raiseBatchPropertiesReceived(e.Error, null);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    public event EventHandler<ResultReceivedEventArgs<DetailedBatch2>> BatchProperties2Received;

    #endregion

    #region Public Methods and Operators

    public void ExecuteGetBatchProperties2()
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeGetBatchProperties2Failed;
      this.ExecuteCommandSequence(this.getBatchProperties2Sequence());
    }

    #endregion

    #region Methods

    /// <summary>
    /// Same shape as getBatchPropertiesSequence but uses GetDetailedBatch2, whose result type is
    /// DetailedBatch2.
    /// </summary>
    private IEnumerator<int> getBatchProperties2Sequence()
    {
      this.GetDetailedBatch2();
      yield return 1;
      var arguments =
        (GetDetailedBatch2CompletedEventArgs)this.LastCommandResult;
      this.raiseBatchProperties2Received(null, arguments.Result);
    }

    private void raiseBatchProperties2Received(Exception error, DetailedBatch2 batchProperties)
    {
      if (this.BatchProperties2Received != null)
      {
        this.BatchProperties2Received(this, new ResultReceivedEventArgs<DetailedBatch2>(error, batchProperties));
      }
    }

    private void executeGetBatchProperties2Failed(object sender, RequestCompletedEventArgs e)
    {
      this.raiseBatchProperties2Received(e.Error, null);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    public event EventHandler<ResultReceivedEventArgs<BatchType>> BatchTypePropertiesReceived;

    #endregion

    #region Public Methods and Operators

    public void ExecuteGetBatchTypeProperties(int batchTypeId)
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeGetBatchTypePropertiesFailed;
      this.ExecuteCommandSequence(this.getBatchTypePropertiesSequence(batchTypeId));
    }

    #endregion

    #region Methods

    /// <summary>
    /// Fetches every batch type and reports the one whose Id equals batchTypeId; the first match
    /// ends the sequence through yield break.
    /// </summary>
    private IEnumerator<int> getBatchTypePropertiesSequence(int batchTypeId)
    {
      this.GetBatchTypes();
      yield return 1;
      var arguments =
        (GetBatchTypesCompletedEventArgs)this.LastCommandResult;
      if (arguments.Result != null)
      {
        foreach (var type in arguments.Result)
        {
          if (type.Id == batchTypeId)
          {
            this.raiseBatchTypePropertiesReceived(null, type);
            yield break;
          }
        }
      }

      // When no type matches, or Result is null, the event still fires with no error and a null
      // BatchType. Listeners must therefore tell "not found" (null error, null type) apart from
      // failure (error set).
      this.raiseBatchTypePropertiesReceived(null, null);
    }

    private void raiseBatchTypePropertiesReceived(Exception error, BatchType batchType)
    {
      if (this.BatchTypePropertiesReceived != null)
      {
        this.BatchTypePropertiesReceived(this, new ResultReceivedEventArgs<BatchType>(error, batchType));
      }
    }

    private void executeGetBatchTypePropertiesFailed(object sender, RequestCompletedEventArgs e)
    {
      this.raiseBatchTypePropertiesReceived(e.Error, null);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    public event EventHandler<ResultReceivedEventArgs<int>> BatchStageIdReceived;

    #endregion

    #region Public Methods and Operators

    public void ExecuteGetBatchStageId()
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeGetBatchStageIdFailed;
      this.ExecuteCommandSequence(this.getBatchStageIdSequence());
    }

    #endregion

    #region Methods

    /// <summary>
    /// Reuses GetDetailedBatch but passes on only StageExternalId. The failure path reports 0 in
    /// its place.
    /// </summary>
    private IEnumerator<int> getBatchStageIdSequence()
    {
      this.GetDetailedBatch();
      yield return 1;
      var arguments =
        (GetDetailedBatchCompletedEventArgs)this.LastCommandResult;
      this.raiseBatchStageIdReceived(null, arguments.Result.StageExternalId);
    }

    private void raiseBatchStageIdReceived(Exception error, int stageId)
    {
      if (this.BatchStageIdReceived != null)
      {
        this.BatchStageIdReceived(this, new ResultReceivedEventArgs<int>(error, stageId));
      }
    }

    private void executeGetBatchStageIdFailed(object sender, RequestCompletedEventArgs e)
    {
      this.raiseBatchStageIdReceived(e.Error, 0);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    public event EventHandler<ResultReceivedEventArgs<Document2>> DocumentPropertiesReceived;

    #endregion

    #region Public Methods and Operators

    public void ExecuteGetDocumentProperties(int documentId)
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeGetDocumentPropertiesFailed;
      this.ExecuteCommandSequence(this.getDocumentPropertiesSequence(documentId));
    }

    #endregion

    #region Methods

    /// <summary>
    /// Fetches a single document by id with GetDocument2 and forwards the result unchanged.
    /// </summary>
    private IEnumerator<int> getDocumentPropertiesSequence(int documentId)
    {
      this.GetDocument2(documentId);
      yield return 1;
      var arguments =
        (GetDocument2CompletedEventArgs)this.LastCommandResult;
      this.raiseDocumentPropertiesReceived(null, arguments.Result);
    }

    private void raiseDocumentPropertiesReceived(Exception error, Document2 documentProperties)
    {
      if (this.DocumentPropertiesReceived != null)
      {
        this.DocumentPropertiesReceived(this, new ResultReceivedEventArgs<Document2>(error, documentProperties));
      }
    }

    private void executeGetDocumentPropertiesFailed(object sender, RequestCompletedEventArgs e)
    {
      this.raiseDocumentPropertiesReceived(e.Error, null);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    public event EventHandler<DocumentsReceivedEventArgs> DocumentsReceived;

    #endregion

    #region Public Methods and Operators

    public void ExecuteGetDocuments()
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeGetDocumentsFailed;
      this.ExecuteCommandSequence(this.getDocumentsSequence());
    }

    #endregion

    #region Methods

    /// <summary>
    /// Requests the task documents; the raise method below takes the result straight from
    /// LastCommandResult.
    /// </summary>
    private IEnumerator<int> getDocumentsSequence()
    {
      this.GetTaskDocuments();
      yield return 1;
      this.raiseDocumentsReceived(null);
    }

    private void raiseDocumentsReceived(Exception error)
    {
      if (this.DocumentsReceived != null)
      {
        // The payload is whatever LastCommandResult holds when this runs. After GetTaskDocuments
        // it is that request's result. On the failure path it is passed alongside the error as
        // well.
        this.DocumentsReceived(
          this, new DocumentsReceivedEventArgs(error, this.LastCommandResult));
      }
    }

    private void executeGetDocumentsFailed(object sender, RequestCompletedEventArgs e)
    {
      this.raiseDocumentsReceived(e.Error);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    public event EventHandler<ResultReceivedEventArgs<TaskExt>> TaskPropertiesReceived;

    #endregion

    #region Public Methods and Operators

    public void ExecuteGetTaskProperties(int taskId)
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeGetTaskPropertiesFailed;
      this.ExecuteCommandSequence(this.getTaskPropertiesSequence(taskId));
    }

    #endregion

    #region Methods

    /// <summary>
    /// GetTaskInfo is issued with taskId, and its result is read as
    /// GetTaskInfoExtCompletedEventArgs.
    /// </summary>
    private IEnumerator<int> getTaskPropertiesSequence(int taskId)
    {
      this.GetTaskInfo(taskId);
      yield return 1;
      var arguments =
        (GetTaskInfoExtCompletedEventArgs)this.LastCommandResult;
      this.raiseTaskPropertiesReceived(null, arguments.Result);
    }

    private void raiseTaskPropertiesReceived(Exception error, TaskExt taskProperties)
    {
      if (this.TaskPropertiesReceived != null)
      {
        this.TaskPropertiesReceived(this, new ResultReceivedEventArgs<TaskExt>(error, taskProperties));
      }
    }

    private void executeGetTaskPropertiesFailed(object sender, RequestCompletedEventArgs e)
    {
      this.raiseTaskPropertiesReceived(e.Error, null);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    public event EventHandler<ResultReceivedEventArgs<User>> UserPropertiesReceived;

    #endregion

    #region Public Methods and Operators

    public void ExecuteGetUserProperties(int userId)
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeGetUserPropertiesFailed;
      this.ExecuteCommandSequence(this.getUserPropertiesSequence(userId));
    }

    #endregion

    #region Methods

    /// <summary>
    /// The user record is taken from the user member of the result, not from Result.
    /// </summary>
    private IEnumerator<int> getUserPropertiesSequence(int userId)
    {
      this.GetUser(userId);
      yield return 1;
      var arguments =
        (GetUserCompletedEventArgs)this.LastCommandResult;
      this.raiseUserPropertiesReceived(null, arguments.user);
    }

    private void raiseUserPropertiesReceived(Exception error, User userProperties)
    {
      if (this.UserPropertiesReceived != null)
      {
        this.UserPropertiesReceived(this, new ResultReceivedEventArgs<User>(error, userProperties));
      }
    }

    private void executeGetUserPropertiesFailed(object sender, RequestCompletedEventArgs e)
    {
      this.raiseUserPropertiesReceived(e.Error, null);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    public event EventHandler<ResultReceivedEventArgs<Dictionary<int, string>>> UsersForStageReceived;

    #endregion

    #region Public Methods and Operators

    public void ExecuteGetUsersForStage(int projectId, int batchTypeId, int externalStageId)
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeGetUsersForStageFailed;
      this.ExecuteCommandSequence(this.getUsersForStageSequence(projectId, batchTypeId, externalStageId));
    }

    #endregion

    #region Methods

    /// <summary>
    /// Asks for the users available for a project, batch type and stage, and reduces them to a map
    /// from id to display name.
    /// </summary>
    private IEnumerator<int> getUsersForStageSequence(int projectId, int batchTypeId, int externalStageId)
    {
      this.GetAvailableUsers(projectId, batchTypeId, externalStageId);
      yield return 1;
      var arguments =
        (GetAvailableUsersCompletedEventArgs)this.LastCommandResult;
      var users = new Dictionary<int, string>();
      if ((arguments.Result != null) && (arguments.Result.Users != null))
      {
        foreach (var user in arguments.Result.Users)
        {
          // Each user maps Id to FullName, falling back to Name when FullName is null, empty or
          // whitespace. For example, FullName "" with Name "u7" stores "u7". A repeated Id keeps
          // the name of the last user with that id.
          users[user.Id] = string.IsNullOrWhiteSpace(user.FullName) ? user.Name : user.FullName;
        }
      }

      this.raiseUsersForStageReceived(null, users);
    }

    private void raiseUsersForStageReceived(Exception error, Dictionary<int, string> users)
    {
      if (this.UsersForStageReceived != null)
      {
        this.UsersForStageReceived(this, new ResultReceivedEventArgs<Dictionary<int, string>>(error, users));
      }
    }

    private void executeGetUsersForStageFailed(object sender, RequestCompletedEventArgs e)
    {
      // The success path always passes a dictionary, possibly empty; only the failure path passes
      // null.
      this.raiseUsersForStageReceived(e.Error, null);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    public event EventHandler<ResultReceivedEventArgs<Dictionary<int, string>>> AvailableQueuesReceived;

    #endregion

    #region Public Methods and Operators

    public void ExecuteGetQueuesToSendTask()
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeGetQueuesToSendTaskFailed;
      this.ExecuteCommandSequence(this.getQueuesToSendTaskSequence());
    }

    #endregion

    #region Methods

    /// <summary>
    /// Works out which queues the current task may be sent to by combining the local batch type
    /// description with the stage list from the server.
    /// </summary>
    private IEnumerator<int> getQueuesToSendTaskSequence()
    {
      // Reading the local batch type happens before the first request, so it runs as soon as the
      // sequence is first advanced.
      var type = App.BatchTypes.GetBatchType(App.GeneralInformation.BatchTypeId);
      var enabledStageIds = new HashSet<int>();

      // Only stages marked enabled and not hidden in the local description go into
      // enabledStageIds. isStageAvailableForSending rejects every other ExternalId.
      foreach (var stage in type.ProcessingStages)
      {
        if (stage.IsEnabled && !stage.IsHidden)
        {
          enabledStageIds.Add(stage.ExternalId);
        }
      }

      // taskStage is the current task's stage in the local description. When it is not found, the
      // routing exits are empty and the exits-only restriction counts as false.
      var taskStage = type.FindProcessingStage(App.GeneralInformation.TaskExternalStageId);
      var routingExits = taskStage != null ? taskStage.RoutingExitIds : new int[0];
      var queues = new Dictionary<int, string>();

      this.GetProcessingStagesExt();
      yield return 1;
      var arguments =
        (GetProcessingStagesExtCompletedEventArgs)this.LastCommandResult;
      // Each server stage that passes isStageAvailableForSending is stored as ExternalId to Name.
      // A later stage with the same ExternalId replaces the earlier one.
      foreach (var stage in arguments.Result)
      {
        if (this.isStageAvailableForSending(
          stage,
          (taskStage != null) && taskStage.CanUseRoutingExitsOnly,
          routingExits,
          enabledStageIds))
        {
          queues[stage.ExternalId] = stage.Name;
        }
      }

      this.raiseAvailableQueuesReceived(null, queues);
    }

    /// <summary>
    /// Checks are applied in a fixed order, and the first one that decides returns at once.
    /// </summary>
    private bool isStageAvailableForSending(
      ProcessingStageExt stage,
      bool canUseRoutingExitsOnly,
      IEnumerable<int> routingExits,
      HashSet<int> enabledStageIds)
    {
      // A stage from another batch type, or one missing from enabledStageIds, is rejected whatever
      // the routing settings are.
      if ((stage.BatchTypeId != App.GeneralInformation.BatchTypeId) || !enabledStageIds.Contains(stage.ExternalId))
      {
        return false;
      }

      // While routing is enforced, a stage passes if it is one of the routing exits or its Type
      // equals ExceptionsStageType. For example, with exits {5, 8}, a stage with ExternalId 8
      // passes at once.
      if (!App.CanIgnoreRouting)
      {
        foreach (var id in routingExits)
        {
          if (stage.ExternalId == id)
          {
            return true;
          }
        }

        if (stage.Type == ExceptionsStageType)
        {
          return true;
        }

        // Otherwise a stage of Type 150 passes only when the task stage does not limit sending to
        // routing exits. With CanUseRoutingExitsOnly true, such a stage is rejected.
        return !canUseRoutingExitsOnly && (stage.Type == 150);
      }

      // When routing may be ignored, every enabled stage of the batch type passes except those of
      // Type 100.
      return stage.Type != 100;
    }

    private void raiseAvailableQueuesReceived(Exception error, Dictionary<int, string> queues)
    {
      if (this.AvailableQueuesReceived != null)
      {
        this.AvailableQueuesReceived(this, new ResultReceivedEventArgs<Dictionary<int, string>>(error, queues));
      }
    }

    private void executeGetQueuesToSendTaskFailed(object sender, RequestCompletedEventArgs e)
    {
      // On failure listeners receive null instead of a dictionary.
      this.raiseAvailableQueuesReceived(e.Error, null);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    public event EventHandler<TemplatesReceivedEventArgs> TemplatesReceived;

    #endregion

    #region Public Methods and Operators

    public void ExecuteGetTemplates()
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeGetTemplatesFailed;
      this.ExecuteCommandSequence(this.getTemplatesSequence());
    }

    #endregion

    #region Methods

    /// <summary>
    /// Two requests are needed: the template ids assigned to the current batch type, then the full
    /// template list. Both are passed to the listener together.
    /// </summary>
    private IEnumerator<int> getTemplatesSequence()
    {
      this.GetBatchTypeTemplates(App.GeneralInformation.BatchTypeId);
      yield return 1;
      // The ids are kept in a local before GetTemplates is issued, because that request replaces
      // LastCommandResult.
      var templateIds = ((GetBatchTypeTemplatesCompletedEventArgs)this.LastCommandResult).Result;
      this.GetTemplates();
      yield return 1;
      this.raiseTemplatesReceived(
        null, ((GetTemplatesCompletedEventArgs)this.LastCommandResult).Result, templateIds);
    }

    private void raiseTemplatesReceived(Exception error, templates allTemplates, templateIds templateIds)
    {
      if (this.TemplatesReceived != null)
      {
        this.TemplatesReceived(this, new TemplatesReceivedEventArgs(error, allTemplates, templateIds));
      }
    }

    private void executeGetTemplatesFailed(object sender, RequestCompletedEventArgs e)
    {
      // Both template collections are null on failure.
      this.raiseTemplatesReceived(e.Error, null, null);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    public event EventHandler<RequestCompletedEventArgs> TaskOpened;

    #endregion

    #region Public Methods and Operators

    public void ExecuteOpenVerificationTask()
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeOpenVerificationTaskFailed;
      this.ExecuteCommandSequence(this.openVerificationTaskSequence());
    }

    #endregion

    #region Methods

    /// <summary>
    /// Opens a session, obtains a task in one of three ways, then either hands the task to the
    /// data-verification page or records its batch data and a ticket before TaskOpened fires.
    /// </summary>
    private IEnumerator<int> openVerificationTaskSequence()
    {
      // The sub-sequences return IEnumerable<int>. Each of their yields is passed through, so this
      // sequence pauses at the same points, and an exception they throw ends this sequence as
      // well.
      foreach (var i in this.openSessionForVerification())
      {
        yield return i;
      }

      // A positive TaskId opens that task directly. Otherwise a task is fetched from any queue
      // when StageIds is empty or starts with 0, and from the listed stages in all other cases.
      // For example, StageIds {0, 4} takes the any-queue path, because only the first element is
      // checked.
      if (App.GeneralInformation.TaskId > 0)
      {
        foreach (var i in this.openTaskForVerification())
        {
          yield return i;
        }
      }
      else if ((App.GeneralInformation.StageIds.Length == 0) || (App.GeneralInformation.StageIds[0] == 0))
      {
        foreach (var i in this.getTaskForVerificationFromAny())
        {
          yield return i;
        }
      }
      else
      {
        foreach (var i in this.getTaskForVerificationFromQueue())
        {
          yield return i;
        }
      }

      // Every branch that completes leaves App.GeneralInformation.TaskId holding a task: the first
      // branch requires it beforehand, and the other two assign it.
      this.GetTaskInfoEx();
      yield return 1;
      var infoArguments =
        (GetTaskInfoExtCompletedEventArgs)this.LastCommandResult;
      // A task in the data-verification stage is handed to that page. The session is closed first,
      // and App.NavigateToDataVerification is called only after the close has completed. The
      // sequence then ends without setting the batch fields or getting a ticket.
      if (infoArguments.Result.StageType == DataVerificationStageType)
      {
        this.CloseSession();
        yield return 1;
        App.NavigateToDataVerification(App.GeneralInformation.TaskId);
        yield break;
      }

      // These fields are set only for tasks outside the data-verification stage, and they must be
      // set before the batch lookup below.
      App.GeneralInformation.BatchId = infoArguments.Result.BatchId;
      App.GeneralInformation.TaskExternalStageId = infoArguments.Result.StageExternalId;
      App.GeneralInformation.TaskStageType = infoArguments.Result.StageType;

      this.GetDetailedBatch();
      yield return 1;
      var batchArguments =
        (GetDetailedBatchCompletedEventArgs)this.LastCommandResult;
      // BatchTypeId comes from the detailed batch, which is looked up after BatchId has been set
      // above.
      App.GeneralInformation.BatchTypeId = batchArguments.Result.BatchTypeId;

      this.GetNewTicket(12);
      yield return 1;
      var ticketArguments =
        (GetNewTicketCompletedEventArgs)this.LastCommandResult;
      // The ticket counts only when the call returns true, ticketInfo is present and TicketId is
      // positive. Any other outcome throws CannotGetTicket, so this sequence does not report
      // success.
      if (!ticketArguments.Result || (ticketArguments.ticketInfo == null) || (ticketArguments.ticketInfo.TicketId <= 0))
      {
        throw new InvalidOperationException(StrRes.CannotGetTicket);
      }

      App.GeneralInformation.TicketId = ticketArguments.ticketInfo.TicketId;

      // Reached only after the session, the task, the batch type and the ticket have all been
      // obtained.
      this.raiseTaskOpened(null);
    }

    /// <summary>
    /// Opens a session for CurrentRole, stores its id in SessionId, then saves that id as text
    /// under "VerificationLastOpenedSessionID" for the current user and project. The final yield
    /// makes the caller wait until the setting request has completed too.
    /// </summary>
    private IEnumerable<int> openSessionForVerification()
    {
      this.OpenSessionEx(App.GeneralInformation.CurrentRole, 12);
      yield return 1;
      var arguments2 =
        (OpenSessionExCompletedEventArgs)this.LastCommandResult;
      App.GeneralInformation.SessionId = arguments2.Result;
      this.SetSettingValue(
        App.GeneralInformation.UserId,
        App.GeneralInformation.ProjectId,
        0,
        "VerificationLastOpenedSessionID",
        App.GeneralInformation.SessionId.ToString());
      yield return 1;
    }

    /// <summary>
    /// Opens the task already chosen. A false result throws CannotOpenTask and a task with no
    /// documents throws EmptyTask, so the caller continues only with an open, non-empty task.
    /// </summary>
    private IEnumerable<int> openTaskForVerification()
    {
      this.OpenTask();
      yield return 1;
      var arguments =
        (OpenTaskCompletedEventArgs)this.LastCommandResult;
      if (!arguments.Result)
      {
        throw new InvalidOperationException(StrRes.CannotOpenTask);
      }

      this.GetTaskDocuments();
      yield return 1;
      var documentArguments =
        (GetTaskDocumentsCompletedEventArgs)this.LastCommandResult;
      if (documentArguments.Result.DocumentsCount == 0)
      {
        throw new InvalidOperationException(StrRes.EmptyTask);
      }
    }

    /// <summary>
    /// Asks the listed stages for a task until one arrives that has documents.
    /// </summary>
    private IEnumerable<int> getTaskForVerificationFromQueue()
    {
      var rnd = new Random();
      // The loop can make AttemptCount + 1 passes, but the last pass only throws, so at most ten
      // requests are made before EmptyTask is raised.
      for (int i = 0; i <= AttemptCount; i++)
      {
        if (i >= AttemptCount)
        {
          throw new InvalidOperationException(StrRes.EmptyTask);
        }

        this.GetTaskByStageIdEx(App.GeneralInformation.StageIds, false);
        yield return 1;
        var arguments =
          (GetTaskByStageIdExtCompletedEventArgs)this.LastCommandResult;
        // A result of 0 ends the search at once with EmptyTask, with no retry. Only a task without
        // documents leads to another attempt.
        if (arguments.Result == 0)
        {
          throw new InvalidOperationException(StrRes.EmptyTask);
        }

        // TaskId is overwritten on every attempt, so after the attempts run out it holds the last
        // task tried.
        App.GeneralInformation.TaskId = arguments.Result;

        this.GetTaskDocuments();
        yield return 1;
        var documentArguments =
          (GetTaskDocumentsCompletedEventArgs)this.LastCommandResult;
        if (documentArguments.Result.DocumentsCount > 0)
        {
          break;
        }

        // Random.Next excludes its upper bound, so the pause lasts at least ExceptionsStageType
        // and less than 2000 milliseconds. Thread.Sleep blocks whichever thread is advancing the
        // sequence for that time.
        Thread.Sleep(rnd.Next(ExceptionsStageType, 2000));
      }
    }

    /// <summary>
    /// Uses the same retry loop as getTaskForVerificationFromQueue, but calls GetTaskEx(0, false).
    /// It throws CannotOpenTask both when the attempts run out and when the server returns 0.
    /// </summary>
    private IEnumerable<int> getTaskForVerificationFromAny()
    {
      var rnd = new Random();
      for (int i = 0; i <= AttemptCount; i++)
      {
        if (i >= AttemptCount)
        {
          throw new InvalidOperationException(StrRes.CannotOpenTask);
        }

        this.GetTaskEx(0, false);
        yield return 1;
        var arguments =
          (GetTaskExtCompletedEventArgs)this.LastCommandResult;
        if (arguments.Result == 0)
        {
          throw new InvalidOperationException(StrRes.CannotOpenTask);
        }

        App.GeneralInformation.TaskId = arguments.Result;

        this.GetTaskDocuments();
        yield return 1;
        var documentArguments =
          (GetTaskDocumentsCompletedEventArgs)this.LastCommandResult;
        if (documentArguments.Result.DocumentsCount > 0)
        {
          break;
        }

        Thread.Sleep(rnd.Next(ExceptionsStageType, 2000));
      }
    }

    private void raiseTaskOpened(Exception error)
    {
      if (this.TaskOpened != null)
      {
        this.TaskOpened(this, new RequestCompletedEventArgs(error));
      }
    }

    /// <summary>
    /// Covers failures in any step of openVerificationTaskSequence, including the session, task,
    /// batch and ticket requests.
    /// </summary>
    private void executeOpenVerificationTaskFailed(object sender, RequestCompletedEventArgs e)
    {
      this.raiseTaskOpened(e.Error);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    public event EventHandler<RequestCompletedEventArgs> TaskPostponed;

    #endregion

    #region Public Methods and Operators

    public void ExecutePostponeTask(string comment)
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executePostponeTaskFailed;
      this.ExecuteCommandSequence(this.postponeTaskSequence(comment));
    }

    #endregion

    #region Methods

    /// <summary>
    /// Postpones the task stored in App.GeneralInformation.TaskId rather than one passed in, so
    /// that field must already hold the open task.
    /// </summary>
    private IEnumerator<int> postponeTaskSequence(string comment)
    {
      this.PostponeTask(App.GeneralInformation.TaskId, comment);
      yield return 1;
      this.raiseTaskPostponed(null);
    }

    private void raiseTaskPostponed(Exception error)
    {
      if (this.TaskPostponed != null)
      {
        this.TaskPostponed(this, new RequestCompletedEventArgs(error));
      }
    }

    private void executePostponeTaskFailed(object sender, RequestCompletedEventArgs e)
    {
      this.raiseTaskPostponed(e.Error);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    public event EventHandler<RequestCompletedEventArgs> BatchUpdated;

    #endregion

    #region Public Methods and Operators

    public void ExecuteUpdateBatch(DetailedBatch detailedBatch)
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeUpdateBatchFailed;
      this.ExecuteCommandSequence(this.updateBatchSequence(detailedBatch));
    }

    #endregion

    #region Methods

    /// <summary>
    /// Reads the current batch from the server, overlays selected fields from detailedBatch, and
    /// writes the batch back.
    /// </summary>
    private IEnumerator<int> updateBatchSequence(DetailedBatch detailedBatch)
    {
      this.GetBatch(detailedBatch.Id);
      yield return 1;
      var batch = ((GetBatchCompletedEventArgs)this.LastCommandResult).Result;
      // Description is cleared first, so a null description in detailedBatch stores an empty
      // string instead of keeping the old text.
      batch.Description = string.Empty;
      if (detailedBatch.Description != null)
      {
        batch.Description = detailedBatch.Description;
      }

      // Priority is always copied, even when it matches the server value.
      batch.Priority = detailedBatch.Priority;
      // Properties are replaced in full only when detailedBatch supplies them; when it carries
      // null, the batch keeps its existing properties. A new PropertiesType is created when the
      // fetched batch has none.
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

        foreach (var s in detailedBatch.Properties)
        {
          batch.Properties.Add(s);
        }
      }

      // The fetched object is sent back with these changes, so fields not touched here keep their
      // server values.
      this.UpdateBatch(batch);
      yield return 1;
      this.raiseBatchUpdated(null);
    }

    private void raiseBatchUpdated(Exception error)
    {
      if (this.BatchUpdated != null)
      {
        this.BatchUpdated(this, new RequestCompletedEventArgs(error));
      }
    }

    private void executeUpdateBatchFailed(object sender, RequestCompletedEventArgs e)
    {
      this.raiseBatchUpdated(e.Error);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    public event EventHandler<RequestCompletedEventArgs> DocumentPropertiesSet;

    #endregion

    #region Public Methods and Operators

    public void ExecuteSetDocumentProperties(Document2 document)
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeSetDocumentPropertiesFailed;
      this.ExecuteCommandSequence(this.setDocumentPropertiesSequence(document));
    }

    #endregion

    #region Methods

    private IEnumerator<int> setDocumentPropertiesSequence(Document2 document)
    {
      // Sends the caller's Document2 as it is; DocumentPropertiesSet reports only completion or
      // error.
      this.SetDocumentProperties(document);
      yield return 1;
      this.raiseDocumentPropertiesSet(null);
    }

    private void raiseDocumentPropertiesSet(Exception error)
    {
      if (this.DocumentPropertiesSet != null)
      {
        this.DocumentPropertiesSet(this, new RequestCompletedEventArgs(error));
      }
    }

    private void executeSetDocumentPropertiesFailed(object sender, RequestCompletedEventArgs e)
    {
      this.raiseDocumentPropertiesSet(e.Error);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    public event EventHandler<RequestCompletedEventArgs> DocumentPrioritySet;

    #endregion

    #region Public Methods and Operators

    public void ExecuteSetDocumentPriority(Document2 document)
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeSetDocumentPriorityFailed;
      this.ExecuteCommandSequence(this.setDocumentPrioritySequence(document));
    }

    #endregion

    #region Methods

    private IEnumerator<int> setDocumentPrioritySequence(Document2 document)
    {
      // Sends the document so its priority is stored; this is a separate request from
      // SetDocumentProperties.
      this.SetDocumentPriority(document);
      yield return 1;
      this.raiseDocumentPrioritySet(null);
    }

    private void raiseDocumentPrioritySet(Exception error)
    {
      if (this.DocumentPrioritySet != null)
      {
        this.DocumentPrioritySet(this, new RequestCompletedEventArgs(error));
      }
    }

    private void executeSetDocumentPriorityFailed(object sender, RequestCompletedEventArgs e)
    {
      this.raiseDocumentPrioritySet(e.Error);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    public event EventHandler<RequestCompletedEventArgs> TicketUpdated;

    #endregion

    #region Public Methods and Operators

    public void ExecuteUpdateTicket()
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeUpdateTicketFailed;
      this.ExecuteCommandSequence(this.updateTicketSequence());
    }

    #endregion

    #region Methods

    private IEnumerator<int> updateTicketSequence()
    {
      this.UpdateTicket();
      yield return 1;
      var arguments =
        (UpdateTicketCompletedEventArgs)this.LastCommandResult;
      // A positive TicketId is logged with the session it was issued for and reported as success.
      // Zero or a negative value is reported as an InvalidOperationException through TicketUpdated
      // rather than thrown, so it reaches listeners through the same event as a success.
      if (arguments.ticketInfo.TicketId > 0)
      {
        ApplicationLogger.WriteMessageToLog(
          "Ticket updated successfully. SessionId = " + arguments.ticketInfo.IssuedForSessionId + ". TicketId = "
          + arguments.ticketInfo.TicketId + ".");
        this.raiseTicketUpdated(null);
      }
      else
      {
        this.raiseTicketUpdated(new InvalidOperationException("Invalid TicketId = " + arguments.ticketInfo.TicketId + "."));
      }
    }

    private void raiseTicketUpdated(Exception error)
    {
      if (this.TicketUpdated != null)
      {
        this.TicketUpdated(this, new RequestCompletedEventArgs(error));
      }
    }

    private void executeUpdateTicketFailed(object sender, RequestCompletedEventArgs e)
    {
      this.raiseTicketUpdated(e.Error);
    }

    #endregion
  }

  public sealed partial class AsyncApplicationServer
  {
    #region Events

    public event EventHandler<RequestCompletedEventArgs> AttachmentUploaded;

    #endregion

    #region Public Methods and Operators

    public void ExecuteUploadAttachment(AttachmentType type, int objectId, string name, byte[] bytes)
    {
      Assertions.OperationValid(!this._isExecuting);
      this._isExecuting = true;
      this.ExecutionFailed += this.executeUploadAttachmentFailed;
      this.ExecuteCommandSequence(this.uploadAttachmentSequence(type, objectId, name, bytes));
    }

    #endregion

    #region Methods

    private IEnumerator<int> uploadAttachmentSequence(AttachmentType type, int objectId, string name, byte[] bytes)
    {
      // Saves the given bytes under type, objectId and name; AttachmentUploaded reports only
      // completion or error.
      this.SaveAttachment(type, objectId, name, bytes);
      yield return 1;
      this.raiseAttachmentUploaded(null);
    }

    private void raiseAttachmentUploaded(Exception error)
    {
      if (this.AttachmentUploaded != null)
      {
        this.AttachmentUploaded(this, new RequestCompletedEventArgs(error));
      }
    }

    private void executeUploadAttachmentFailed(object sender, RequestCompletedEventArgs e)
    {
      this.raiseAttachmentUploaded(e.Error);
    }

    #endregion
  }
}
