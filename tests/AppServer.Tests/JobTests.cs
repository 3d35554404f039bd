/*
 * Walks through the capture and verification stations' work with the station API proxy. A scanner
 * session creates a one-page batch and sends it to processing. Verifier sessions then open, close,
 * cancel or create tasks on that batch, and each test that makes a batch deletes it at the end.
 * NewBatch is the shared setup. The batch it returns still needs ProcessBatch before a task for it
 * appears at stage 400.
 */
using System;
using System.Linq;
using System.Net;
using System.Web.Services.Protocols;
using Torlatix.WelleLia.WebStations.ApplicationServerApi;
using Xunit;

namespace AppServer.Tests
{
    /// <summary>The jobs of the capture and verification stations, through 011's proxy against the running stand-in.</summary>
    public class JobTests
    {
        /// <summary>
        /// Role and station types passed in pairs to OpenSessionEx: the front office with its
        /// capture station, and the data verifier with its verification station.
        /// </summary>
        const int FrontOffice = 13, FrontOfficeStation = 11, DataVerifier = 2, VerificationStation = 12;

        /// <summary>
        /// Creates a batch of the project's first batch type, owned by the caller's user, with
        /// every registration property the type defines set to an empty value. It opens the batch,
        /// adds one page1.png document and closes it again, and returns the document's id through
        /// documentId. It does not send the batch to processing.
        /// </summary>
        static int NewBatch(WelleLiaWebServiceApiVersion2 api, int session, out int documentId)
        {
            int userId = api.AddUserIfNotExist();
            var type = api.GetBatchTypes(1).First();
            var batch = new Batch { Name = "scanner_" + DateTime.Now.Ticks, BatchTypeId = type.Id, Properties = type.PropertyDefs.Select(d => new RegistrationProperty { Name = d.Name, Value = "" }).ToArray() };
            // PropertiesCount is set to the number of properties built above.
            batch.PropertiesCount = batch.Properties.Length;
            int batchId = api.AddNewBatchExt(session, 1, batch, userId);
            Assert.True(api.OpenBatch(session, batchId));
            documentId = api.AddNewDocumentEx(session, batchId, new DocumentEx(), Server.Image("page1.png"), false);
            api.CloseBatch(session, batchId);
            return batchId;
        }

        [Fact]
        public void CaptureBatchGoesToTheQueueAndIsVerifiedAndDeleted()
        {
            var scanner = Server.Api("scanner", "scanner");
            int session = scanner.OpenSessionEx(FrontOffice, FrontOfficeStation);
            int userId = scanner.AddUserIfNotExist();
            var projects = scanner.GetProjectsForUser(userId, FrontOffice);
            // The seed holds one project, Invoices, with two batch types, and the first type has
            // at least one required property.
            Assert.Equal("Invoices", Assert.Single(projects).Name);
            Assert.Equal(2, scanner.GetAllowedBatchTypes(userId, FrontOffice, 1).Length);
            var types = scanner.GetBatchTypes(1);
            Assert.Equal(2, types.Length);
            Assert.Contains(types[0].PropertyDefs, d => d.IsRequired);
            Assert.NotEmpty(scanner.GetAvailableQueues(session, 1));

            int batchId = NewBatch(scanner, session, out int docId);
            Assert.Equal(docId, Assert.Single(scanner.GetDocuments(batchId)).Id);
            scanner.ProcessBatch(session, batchId);
            var listed = Assert.Single(scanner.GetDetailedBatches(1, userId, true), b => b.Id == batchId);
            // After processing, the listed batch has one document with one page and sits at stage
            // 400.
            Assert.Equal(1, listed.DocumentsCount);
            Assert.Equal(1, listed.PagesCount);
            Assert.Equal(400, listed.StageExternalId);

            var verifier = Server.Api("verifier", "verifier");
            int vSession = verifier.OpenSessionEx(DataVerifier, VerificationStation);
            var task = Assert.Single(verifier.GetAvailableTasksExt(vSession, 1, 400, false).Tasks, t => t.BatchId == batchId);
            Assert.True(verifier.OpenTask(vSession, task.Id));
            Assert.Equal(task.Id, verifier.GetCurrentTask(vSession));
            var doc = Assert.Single(verifier.GetTaskDocuments(task.Id).Documents);
            Assert.Equal(docId, doc.DocumentId);
            Assert.Equal("page1.png", Assert.Single(doc.Pages).ImageFileName);
            // Closing the task with 410 moves the batch to stage 500, and its stage-400 task is no
            // longer offered. Tasks may be null, hence the empty-array fallback.
            verifier.CloseTaskEx(vSession, task.Id, 410);
            Assert.Equal(500, verifier.GetDetailedBatch(batchId).StageExternalId);
            Assert.DoesNotContain(verifier.GetAvailableTasksExt(vSession, 1, 400, false).Tasks ?? new TaskExt[0], t => t.BatchId == batchId);
            verifier.CloseSession(vSession);

            // verification commits the task: the documents pass export (a result file each) and are processed
            vSession = verifier.OpenSessionEx(3, VerificationStation);
            // A second verifier session, opened with role type 3, takes the stage-500 task.
            // Closing it with 510 takes the batch to 900 and writes one result file, whose bytes
            // name the page image.
            int next = verifier.GetAvailableTasksExt(vSession, 1, 500, false).Tasks.Single(t => t.BatchId == batchId).Id;
            Assert.True(verifier.OpenTask(vSession, next));
            verifier.CloseTaskEx(vSession, next, 510);
            Assert.Equal(900, verifier.GetDetailedBatch(batchId).StageExternalId);
            string result = Assert.Single(scanner.GetDocumentResultsList(docId));
            Assert.Contains("page1.png", System.Text.Encoding.UTF8.GetString(scanner.LoadDocumentResult(docId, result).Bytes));
            verifier.CloseSession(vSession);

            // Once the batch is deleted, GetBatch throws a SoapException, and a closed session no
            // longer exists.
            Assert.True(scanner.DeleteBatch(session, batchId));
            Assert.Throws<SoapException>(() => scanner.GetBatch(batchId));
            scanner.CloseSession(session);
            Assert.False(scanner.IsSessionExists(session));
        }

        [Fact]
        public void ATaskOpenInOneSessionIsRefusedToAnotherAndComesBackOnCancel()
        {
            var scanner = Server.Api("scanner", "scanner");
            int session = scanner.OpenSessionEx(FrontOffice, FrontOfficeStation);
            int batchId = NewBatch(scanner, session, out _);
            scanner.ProcessBatch(session, batchId);

            var verifier = Server.Api("verifier", "verifier");
            // Two sessions of the same user compete for one task.
            int first = verifier.OpenSessionEx(DataVerifier, VerificationStation), second = verifier.OpenSessionEx(DataVerifier, VerificationStation);
            int taskId = verifier.GetAvailableTasksExt(first, 1, 400, false).Tasks.Single(t => t.BatchId == batchId).Id;
            Assert.Contains(verifier.GetAvailableTasksExt(first, 1, 0, false).Tasks, t => t.Id == taskId); // stage 0: any
            Assert.True(verifier.OpenTask(first, taskId));
            // While the first session holds the task open, the second is refused. CancelTask hands
            // the task back so that the second session can open it.
            Assert.False(verifier.OpenTask(second, taskId));
            verifier.CancelTask(first, taskId);
            Assert.True(verifier.OpenTask(second, taskId));
            // the front office finds the task of its own batch at any stage (011's FindTaskId)
            Assert.Contains(scanner.GetAvailableTasksExt(session, 1, 0, true).Tasks, t => t.Id == taskId);
            verifier.CloseSession(second);
            verifier.CloseSession(first);
            Assert.True(scanner.DeleteBatch(session, batchId));
        }

        [Fact]
        public void SendingToAStageGivesTheDocumentsToAUserThere()
        {
            var scanner = Server.Api("scanner", "scanner");
            int session = scanner.OpenSessionEx(FrontOffice, FrontOfficeStation);
            int batchId = NewBatch(scanner, session, out int docId);
            scanner.ProcessBatch(session, batchId);

            var verifier = Server.Api("verifier", "verifier");
            int vSession = verifier.OpenSessionEx(DataVerifier, VerificationStation);
            int typeId = verifier.GetBatch(batchId).BatchTypeId;
            // The verifier is offered as a user for stage 500 but not for stage 1000.
            var users = verifier.GetAvailableUsers(1, typeId, 500).Users.Select(u => u.Name).ToArray();
            Assert.Contains("verifier", users);
            Assert.DoesNotContain("verifier", verifier.GetAvailableUsers(1, typeId, 1000).Users.Select(u => u.Name));
            int userId = verifier.AddUserIfNotExist();
            // The new task at stage 500 is assigned to the verifier and holds the batch's
            // document. Afterwards no task of the batch is offered at stage 400.
            int taskId = verifier.CreateTask(vSession, 500, 1, "check the total", userId, new[] { docId }, false);
            var task = verifier.GetTaskInfoExt(taskId);
            Assert.Equal(500, task.StageExternalId);
            Assert.Equal(userId, task.UserId);
            Assert.DoesNotContain(verifier.GetAvailableTasksExt(vSession, 1, 400, false).Tasks ?? new TaskExt[0], t => t.BatchId == batchId);
            verifier.CloseSession(vSession);
            Assert.True(scanner.DeleteBatch(session, batchId));
        }

        [Fact]
        public void CallsNeedAnOpenSessionAndTheRightPassword()
        {
            var scanner = Server.Api("scanner", "scanner");
            // An unknown session id fails inside the service as a SoapException. A wrong password
            // fails earlier, at HTTP, as a WebException with status 401.
            Assert.Throws<SoapException>(() => scanner.OpenBatch(987654, 1));
            var ex = Assert.Throws<WebException>(() => Server.Api("scanner", "wrong").GetProjects());
            Assert.Equal(HttpStatusCode.Unauthorized, ((HttpWebResponse)ex.Response).StatusCode);
        }

        [Fact]
        public void LicenceSeatsAreRefused()
        {
            var scanner = Server.Api("scanner", "scanner");
            int session = scanner.OpenSessionEx(FrontOffice, FrontOfficeStation);
            // The ticket request returns false and leaves the ticket id at 0.
            Assert.False(scanner.GetNewTicket(session, FrontOfficeStation, out TicketInfo ticket));
            Assert.Equal(0, ticket.TicketId);
            scanner.CloseSession(session);
        }
    }
}
