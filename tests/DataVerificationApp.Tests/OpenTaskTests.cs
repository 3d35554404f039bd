using System.ComponentModel;
using Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi;
using Xunit;

namespace DataVerificationApp.Tests
{
    // The server side of the station's jobs through its client: start (session, task, documents, task info, ticket),
    // finish, cancel and send to exceptions.
    public class OpenTaskTests
    {
        [Fact]
        public void StartOpensTheTaskAndStopsAtTheRefusedTicket()
        {
            int batchId = AppServer.NewWaitingBatch();
            int sessionId = AppServer.OpenSession();
            int taskId = AppServer.TaskOf(sessionId, batchId);
            // TaskOf returns 0 when no queued task belongs to the batch (SingleOrDefault on an
            // empty match), so a positive id shows the new batch reached the verification queue.
            Assert.True(taskId > 0);

            Assert.True(AppServer.Call<OpenTaskCompletedEventArgs>((c, h) => c.OpenTaskCompleted += h, c => c.OpenTaskAsync(sessionId, taskId)).Result);
            TaskDocumentList documents = AppServer.Call<GetTaskDocumentsCompletedEventArgs>((c, h) => c.GetTaskDocumentsCompleted += h,
                c => c.GetTaskDocumentsAsync(taskId)).Result;
            // NewWaitingBatch adds a single one-page document, so the task must hold exactly one.
            Assert.Equal(1, documents.DocumentsCount);
            TaskExt info = AppServer.Call<GetTaskInfoExtCompletedEventArgs>((c, h) => c.GetTaskInfoExtCompleted += h, c => c.GetTaskInfoExtAsync(taskId)).Result;
            Assert.Equal(batchId, info.BatchId);

            // the stand-in holds no licence: the station's condition for a ticket fails and it shows CannotGetTicket
            GetNewTicketCompletedEventArgs ticket = AppServer.Call<GetNewTicketCompletedEventArgs>((c, h) => c.GetNewTicketCompleted += h,
                c => c.GetNewTicketAsync(sessionId, 12));
            // Any of three forms of refusal passes: a false result, no ticket info, or a ticket id
            // of zero or less.
            Assert.True(!ticket.Result || ticket.ticketInfo == null || ticket.ticketInfo.TicketId <= 0);

            // the error window's close: the session is closed, the task goes back to the queue
            AppServer.CloseSession(sessionId);
            Assert.False(AppServer.Call<IsSessionExistsCompletedEventArgs>((c, h) => c.IsSessionExistsCompleted += h, c => c.IsSessionExistsAsync(sessionId)).Result);
        }

        [Fact]
        public void FinishCancelAndSendToExceptionsMoveTheTask()
        {
            // One batch per outcome, so that each task's fate can be checked on its own.
            int finished = AppServer.NewWaitingBatch(), canceled = AppServer.NewWaitingBatch(), excepted = AppServer.NewWaitingBatch();
            int sessionId = AppServer.OpenSession();
            int finishedTask = AppServer.TaskOf(sessionId, finished), canceledTask = AppServer.TaskOf(sessionId, canceled), exceptedTask = AppServer.TaskOf(sessionId, excepted);

            AppServer.Call<OpenTaskCompletedEventArgs>((c, h) => c.OpenTaskCompleted += h, c => c.OpenTaskAsync(sessionId, finishedTask));
            AppServer.Call<AsyncCompletedEventArgs>((c, h) => c.CloseTaskExCompleted += h, c => c.CloseTaskExAsync(sessionId, finishedTask, 410));
            AppServer.Call<OpenTaskCompletedEventArgs>((c, h) => c.OpenTaskCompleted += h, c => c.OpenTaskAsync(sessionId, canceledTask));
            AppServer.Call<AsyncCompletedEventArgs>((c, h) => c.CancelTaskCompleted += h, c => c.CancelTaskAsync(sessionId, canceledTask));
            AppServer.Call<OpenTaskCompletedEventArgs>((c, h) => c.OpenTaskCompleted += h, c => c.OpenTaskAsync(sessionId, exceptedTask));
            AppServer.Call<AsyncCompletedEventArgs>((c, h) => c.SendTaskToExceptionCompleted += h,
                c => c.SendTaskToExceptionAsync(sessionId, exceptedTask, "Pages are unreadable", true));

            // Finishing the task or sending it to exceptions takes it out of the queue, so TaskOf
            // gives 0. Canceling puts it back, and it is found again under the same id.
            Assert.Equal(0, AppServer.TaskOf(sessionId, finished));
            Assert.Equal(canceledTask, AppServer.TaskOf(sessionId, canceled));
            Assert.Equal(0, AppServer.TaskOf(sessionId, excepted));
            // The excepted batch is read back to check the stage it moved to.
            DetailedBatch atExceptions = AppServer.Call<GetDetailedBatchCompletedEventArgs>((c, h) => c.GetDetailedBatchCompleted += h,
                c => c.GetDetailedBatchAsync(excepted)).Result;
            Assert.Equal(1000, atExceptions.StageExternalId);
            AppServer.CloseSession(sessionId);
        }
    }
}
