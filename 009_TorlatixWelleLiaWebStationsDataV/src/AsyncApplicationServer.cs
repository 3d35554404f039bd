/*
 * Runs Application Server work as sequences of asynchronous commands and reports each outcome
 * through a matching public event. Each public Execute method sets the busy flag, subscribes a
 * failure handler to the inherited ExecutionFailed event, and passes an iterator to
 * ExecuteCommandSequence. Each iterator issues one command and then yields 1; the code after the
 * yield reads that command's result from LastCommandResult. When a sequence reaches its end it
 * raises its event with a null error, and when ExecutionFailed fires the matching handler raises
 * the same event with the failure's Error. The sequences also write session, task, batch and
 * ticket identifiers into App.CurrentTask.TaskInformation.
 */
using System;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Collections.Generic;
using System.Windows;

using Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
    /// <summary>
    /// Used for the asynchronous execution of the Application Server commands.
    /// </summary>
    public sealed class AsyncApplicationServer : AsyncApplicationServerBase
    {
        #region Events

        /// <summary>
        /// Occurs when the session is closed.
        /// </summary>
        public event EventHandler<RequestCompletedEventArgs> SessionClosed;

        /// <summary>
        /// Occurs when the task is canceled.
        /// </summary>
        public event EventHandler<RequestCompletedEventArgs> TaskCanceled;

        /// <summary>
        /// Occurs when the task is closed.
        /// </summary>
        public event EventHandler<RequestCompletedEventArgs> TaskClosed;

        /// <summary>
        /// Occurs when the batch is deleted.
        /// </summary>
        public event EventHandler<RequestCompletedEventArgs> BatchDeleted;

        /// <summary>
        /// Occurs when the task is opened successfully.
        /// </summary>
        public event EventHandler<RequestCompletedEventArgs> TaskOpened;

        /// <summary>
        /// Occurs when the task is sent for reverification.
        /// </summary>
        public event EventHandler<RequestCompletedEventArgs> TaskSentToExceptions;

        /// <summary>
        /// Occurs when the ticket is updated.
        /// </summary>
        public event EventHandler<RequestCompletedEventArgs> TicketUpdated;

        #endregion

        #region Methods

        /// <summary>
        /// Creates <see cref="AsyncApplicationServer"/> instance.
        /// </summary>
        public AsyncApplicationServer()
            : base()
        {
        }

        /// <summary>
        /// Runs the closing session sequence.
        /// </summary>
        public void ExecuteCloseSession()
        {
            // Guard shared by every Execute method: _isExecuting is private and only ever set to
            // true here and in the other Execute methods, so once any of them has run on this
            // instance, a later call fails this assertion.
            Assertions.OperationValid(!this._isExecuting);

            this._isExecuting = true;
            // The failure handler is attached before the sequence is handed over, so a failure in
            // the sequence's first command still reaches it.
            this.ExecutionFailed += this.executeCloseSessionFailed;
            // The iterator body does not run until the enumerator is first advanced, so
            // CloseSession is issued by whatever drives the sequence, not by this line.
            this.ExecuteCommandSequence(this.closeSessionSequence());
        }

        /// <summary>
        /// Runs the cancellation of the task and closing session sequence.
        /// </summary>
        public void ExecuteCancelTaskAndCloseSession()
        {
            Assertions.OperationValid(!this._isExecuting);

            this._isExecuting = true;
            this.ExecutionFailed += this.executeCancelTaskFailed;
            // On failure, subscribers see TaskCanceled with the error, even if the cancel itself
            // succeeded and only the later CloseSession failed.
            this.ExecuteCommandSequence(this.cancelTaskAndCloseSessionSequence());
        }

        /// <summary>
        /// Runs the closing task sequence.
        /// </summary>
        public void ExecuteCloseTask()
        {
            Assertions.OperationValid(!this._isExecuting);

            this._isExecuting = true;
            this.ExecutionFailed += this.executeCloseTaskFailed;
            this.ExecuteCommandSequence(this.closeTaskSequence());
        }

        /// <summary>
        /// Runs the deleting batch sequence.
        /// </summary>
        public void ExecuteDeleteBatch()
        {
            Assertions.OperationValid(!this._isExecuting);

            this._isExecuting = true;
            this.ExecutionFailed += this.executeDeleteBatchFailed;
            // The delete sequence cancels the task and closes the session as well, so a failure in
            // any of those three commands is reported through BatchDeleted.
            this.ExecuteCommandSequence(this.deleteBatchSequence());
        }

        /// <summary>
        /// Runs the task opening sequence for data verification.
        /// </summary>
        public void ExecuteOpenDataVerificationTask()
        {
            Assertions.OperationValid(!this._isExecuting);

            this._isExecuting = true;
            this.ExecutionFailed += this.executeOpenDataVerificationTaskFailed;
            // TaskOpened is raised with a null error only after a session, a task with documents,
            // task info and a valid ticket have all been obtained.
            this.ExecuteCommandSequence(this.openDataVerificationTaskSequence());
        }

        /// <summary>
        /// Runs the sending task to exceptions sequence.
        /// </summary>
        /// <param name="comment">The comment to send.</param>
        public void ExecuteSendTaskToExceptions(string comment)
        {
            Assertions.OperationValid(!this._isExecuting);

            this._isExecuting = true;
            this.ExecutionFailed += this.executeSendTaskToExceptionsFailed;
            // The comment string is captured by the iterator and is passed unchanged to
            // SendTaskToException.
            this.ExecuteCommandSequence(this.sendTaskToExceptionsSequence(comment));
        }

        /// <summary>
        /// Runs the ticket updating sequence.
        /// </summary>
        public void ExecuteUpdateTicket()
        {
            Assertions.OperationValid(!this._isExecuting);

            this._isExecuting = true;
            this.ExecutionFailed += this.executeUpdateTicketFailed;
            this.ExecuteCommandSequence(this.updateTicketSequence());
        }

        /// <summary>
        /// Copies the delegate to a local before the null check, so a handler that unsubscribes
        /// between the check and the call cannot cause a null invocation.
        /// </summary>
        private void raiseSessionClosed(Exception error)
        {
            var eventHandler = this.SessionClosed;
            if (eventHandler != null)
            {
                eventHandler(this, new RequestCompletedEventArgs(error));
            }
        }

        /// <summary>
        /// Adapts ExecutionFailed to the SessionClosed event by forwarding only the error; the same
        /// pattern is repeated for each of the other events below.
        /// </summary>
        private void executeCloseSessionFailed(object sender, RequestCompletedEventArgs e)
        {
            this.raiseSessionClosed(e.Error);
        }

        private void raiseTaskCanceled(Exception error)
        {
            var eventHandler = this.TaskCanceled;
            if (eventHandler != null)
            {
                eventHandler(this, new RequestCompletedEventArgs(error));
            }
        }

        private void executeCancelTaskFailed(object sender, RequestCompletedEventArgs e)
        {
            this.raiseTaskCanceled(e.Error);
        }

        private void raiseTaskClosed(Exception error)
        {
            var eventHandler = this.TaskClosed;
            if (eventHandler != null)
            {
                eventHandler(this, new RequestCompletedEventArgs(error));
            }
        }

        private void executeCloseTaskFailed(object sender, RequestCompletedEventArgs e)
        {
            this.raiseTaskClosed(e.Error);
        }

        private void raiseBatchDeleted(Exception error)
        {
            var eventHandler = this.BatchDeleted;
            if (eventHandler != null)
            {
                eventHandler(this, new RequestCompletedEventArgs(error));
            }
        }

        private void executeDeleteBatchFailed(object sender, RequestCompletedEventArgs e)
        {
            this.raiseBatchDeleted(e.Error);
        }

        private void raiseTaskOpened(Exception error)
        {
            var eventHandler = this.TaskOpened;
            if (eventHandler != null)
            {
                eventHandler(this, new RequestCompletedEventArgs(error));
            }
        }

        private void executeOpenDataVerificationTaskFailed(object sender, RequestCompletedEventArgs e)
        {
            this.raiseTaskOpened(e.Error);
        }

        private void raiseTaskSentToExceptions(Exception error)
        {
            var eventHandler = this.TaskSentToExceptions;
            if (eventHandler != null)
            {
                eventHandler(this, new RequestCompletedEventArgs(error));
            }
        }

        private void executeSendTaskToExceptionsFailed(object sender, RequestCompletedEventArgs e)
        {
            this.raiseTaskSentToExceptions(e.Error);
        }

        private void raiseTicketUpdated(Exception error)
        {
            var eventHandler = this.TicketUpdated;
            if (eventHandler != null)
            {
                eventHandler(this, new RequestCompletedEventArgs(error));
            }
        }

        private void executeUpdateTicketFailed(object sender, RequestCompletedEventArgs e)
        {
            this.raiseTicketUpdated(e.Error);
        }

        private IEnumerator<Int32> closeSessionSequence()
        {
            this.CloseSession();
            yield return 1;

            // SessionId is cleared only after CloseSession has completed, so the stored id still
            // names the open session while the close command runs.
            var currentTask = App.CurrentTask;

            currentTask.TaskInformation.SessionId = 0;

            this.raiseSessionClosed(null);
        }

        /// <summary>
        /// Cancels first and closes the session second, because the cancel runs inside the session.
        /// </summary>
        private IEnumerator<Int32> cancelTaskAndCloseSessionSequence()
        {
            this.CancelTask();
            yield return 1;

            this.CloseSession();
            yield return 1;

            this.raiseTaskCanceled(null);
        }

        private IEnumerator<Int32> closeTaskSequence()
        {
            // Closes the task against the post-processing stage type from the base class, so the
            // task is handed on rather than cancelled.
            this.CloseTaskEx(DataVerificationPostProcessingStageType);
            yield return 1;

            this.raiseTaskClosed(null);
        }

        /// <summary>
        /// Order matters: the task is cancelled before its batch is deleted, and the session is
        /// closed last, after which SessionId is reset to 0.
        /// </summary>
        private IEnumerator<Int32> deleteBatchSequence()
        {
            this.CancelTask();
            yield return 1;

            this.DeleteBatch();
            yield return 1;

            this.CloseSession();
            yield return 1;

            var currentTask = App.CurrentTask;

            currentTask.TaskInformation.SessionId = 0;
            this.raiseBatchDeleted(null);
        }

        private IEnumerator<Int32> openDataVerificationTaskSequence()
        {
            // The helper iterators return IEnumerable, so their steps are re-yielded one by one to
            // keep a single flat sequence for ExecuteCommandSequence.
            foreach (int step in this.openSessionForDataVerification())
                yield return step;

            var currentTask = App.CurrentTask;
            // A positive TaskId means a specific task is already chosen and is opened directly;
            // zero or negative asks the server for the next available task instead.
            if (currentTask.TaskInformation.TaskId > 0)
            {
                foreach (int step in this.openTaskForDataVerification())
                    yield return step;
            }
            else
            {
                foreach (int step in this.getFirstTaskForDataVerification())
                    yield return step;
            }

            this.GetTaskInfoEx();
            yield return 1;
            // The cast relies on GetTaskInfoEx having produced a GetTaskInfoExtCompletedEventArgs;
            // any other type makes the cast throw inside the sequence.
            var infoArguments = (GetTaskInfoExtCompletedEventArgs)this.LastCommandResult;
            currentTask.TaskInformation.BatchId = infoArguments.Result.BatchId;
            currentTask.TaskInformation.TaskComment = infoArguments.Result.Comment;

            // The same constant 12 is passed to OpenSessionEx in openSessionForDataVerification.
            this.GetNewTicket(12);
            yield return 1;
            var ticketArguments = (GetNewTicketCompletedEventArgs)this.LastCommandResult;
            // A ticket counts only when the call reports true, ticket info is present and its
            // TicketId is positive; otherwise the exception is thrown from MoveNext and no
            // TaskOpened success is raised.
            if (!ticketArguments.Result || ticketArguments.ticketInfo == null || ticketArguments.ticketInfo.TicketId <= 0)
                throw new InvalidOperationException(Resources.StringRes.CannotGetTicket);

            currentTask.TaskInformation.TicketId = ticketArguments.ticketInfo.TicketId;
            this.raiseTaskOpened(null);
        }

        private IEnumerable<Int32> openSessionForDataVerification()
        {
            var currentTask = App.CurrentTask;
            this.OpenSessionEx(currentTask.TaskInformation.UserRole, 12);
            yield return 1;
            var arguments = (OpenSessionExCompletedEventArgs)this.LastCommandResult;
            currentTask.TaskInformation.SessionId = arguments.Result;
            // Stores the new session id as a per-user, per-project setting named
            // VerificationLastOpenedSessionID, converted to its decimal string form.
            this.SetSettingValue(
                currentTask.TaskInformation.UserId,
                currentTask.TaskInformation.ProjectId,
                0,
                "VerificationLastOpenedSessionID",
                currentTask.TaskInformation.SessionId.ToString()
                );
            // The second yield waits for the setting command to finish before the caller continues
            // with opening a task.
            yield return 1;
        }

        private IEnumerable<Int32> openTaskForDataVerification()
        {
            this.OpenTask();
            yield return 1;

            var arguments = (OpenTaskCompletedEventArgs)this.LastCommandResult;
            // A false result from OpenTask stops the sequence before the documents are requested.
            if (!arguments.Result)
                throw new InvalidOperationException(Resources.StringRes.CannotOpenTask);

            this.GetTaskDocuments();
            yield return 1;

            var documentArguments = (GetTaskDocumentsCompletedEventArgs)this.LastCommandResult;
            // A task that opens but holds zero documents is treated as an error, just as in
            // getFirstTaskForDataVerification.
            if (documentArguments.Result.DocumentsCount == 0)
                throw new InvalidOperationException(Resources.StringRes.EmptyTask);
        }

        /// <summary>
        /// Requests tasks until one with documents is found; a server result of 0 ends the search
        /// at once with the EmptyTask error.
        /// </summary>
        private IEnumerable<Int32> getFirstTaskForDataVerification()
        {
            var random = new Random();
            // The loop runs up to AttemptCount + 1 times, but the last pass only throws. With
            // AttemptCount = 10, attempts 0 to 9 each make a GetTaskEx request and attempt 10
            // raises EmptyTask.
            for (var attempt = 0; attempt <= AttemptCount; attempt++)
            {
                if (attempt >= AttemptCount)
                    throw new InvalidOperationException(Resources.StringRes.EmptyTask);

                this.GetTaskEx(DataVerificationStageType, false);
                yield return 1;

                var arguments = (GetTaskExtCompletedEventArgs)this.LastCommandResult;
                if (arguments.Result == 0)
                    throw new InvalidOperationException(Resources.StringRes.EmptyTask);

                // The TaskId is stored before its documents are checked, so after a failed search
                // it holds the last task tried.
                App.CurrentTask.TaskInformation.TaskId = arguments.Result;

                this.GetTaskDocuments();
                yield return 1;

                var documentArguments = (GetTaskDocumentsCompletedEventArgs)this.LastCommandResult;
                // Breaking here ends the iterator normally, so the caller goes on to GetTaskInfoEx
                // with this TaskId.
                if (documentArguments.Result.DocumentsCount > 0)
                    break;

                // Blocks the thread that advances the sequence for a random interval of at least
                // ExceptionsStageType and under 2000 milliseconds before retrying; Random.Next
                // throws if the lower bound exceeds 2000.
                System.Threading.Thread.Sleep(random.Next(ExceptionsStageType, 2000));
            }
        }

        private IEnumerator<Int32> sendTaskToExceptionsSequence(string comment)
        {
            this.SendTaskToException(comment);
            yield return 1;

            this.raiseTaskSentToExceptions(null);
        }

        /// <summary>
        /// Reports an invalid ticket by passing an exception to TicketUpdated instead of throwing,
        /// so that case does not go through ExecutionFailed.
        /// </summary>
        private IEnumerator<Int32> updateTicketSequence()
        {
            this.UpdateTicket();
            yield return 1;

            var arguments = (UpdateTicketCompletedEventArgs)this.LastCommandResult;
            // Only a positive TicketId is taken as success and logged with the session it was
            // issued for.
            if (arguments.ticketInfo.TicketId > 0)
            {
                ApplicationLogger.WriteMessageToLog(string.Format("Ticket updated successfully. SessionId = {0}. TicketId = {1}.", arguments.ticketInfo.IssuedForSessionId, arguments.ticketInfo.TicketId));
                this.raiseTicketUpdated(null);
            }
            else
            {
                this.raiseTicketUpdated(new InvalidOperationException("Invalid TicketId = " + arguments.ticketInfo.TicketId + "."));
            }
        }

        #endregion

        #region Fields

        /// <summary>
        /// Limit on GetTaskEx requests in getFirstTaskForDataVerification.
        /// </summary>
        private const int AttemptCount = 10;

        /// <summary>
        /// Set to true by each Execute method and checked by their guards; nothing in this class
        /// sets it back to false.
        /// </summary>
        private bool _isExecuting = false;

        #endregion
    } // class AsyncApplicationServer
} // namespace Torlatix.WelleLia.WebStations.DataVerification
