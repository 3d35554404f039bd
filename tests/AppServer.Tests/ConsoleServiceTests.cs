/*
 * Exercises the administration console's calls through ConsoleProxy: reading the database
 * connection and licence, failing a server connection check, creating tasks for a batch's free
 * documents, and deleting that batch, with each effect checked through the scanner's station API.
 */
using System.Linq;
using Torlatix.WelleLia.WebStations.ApplicationServerApi;
using Xunit;

namespace AppServer.Tests
{
    /// <summary>The console's (013) jobs through its own proxy of WelleLiaWebServices.</summary>
    public class ConsoleServiceTests
    {
        [Fact]
        public void TheConsoleFindsItsDatabaseButNoLicence()
        {
            var console = Server.Console("Administrator", "admin");
            string cs = console.GetDatabaseConnectionString(out int sqlType);
            Assert.Equal(1, sqlType);
            Assert.Contains("127.0.0.1", cs);
            Assert.Null(console.GetLicenseParameters());
            // A server address the check cannot reach must return false and fill the out error
            // with a message.
            Assert.False(console.CheckServerConnection("127.0.0.1,1", "sa", "x", out string error));
            Assert.False(string.IsNullOrEmpty(error));
        }

        [Fact]
        public void FreeDocumentsGetTasksAndTheConsoleDeletesTheBatch()
        {
            // a batch never sent to processing: its document stays at import in no task
            var scanner = Server.Api("scanner", "scanner");
            int session = scanner.OpenSessionEx(13, 11);
            int batchId = scanner.AddNewBatchExt(session, 1, new Batch { Name = "free", BatchTypeId = scanner.GetBatchTypes(1)[0].Id }, 0);
            scanner.AddNewDocumentEx(session, batchId, new DocumentEx(), Server.Image("a.png"), false);
            // Tasks can be null when nothing is available, so an empty array stands in for the
            // check.
            Assert.DoesNotContain(scanner.GetAvailableTasks(session, 1, 100).Tasks ?? new Task[0], t => t.BatchId == batchId);

            var console = Server.Console("Administrator", "admin");
            // Only after this call does the batch's document get a task that the scanner's session
            // can see.
            console.CreateTasksForFreeDocuments(batchId);
            Assert.Contains(scanner.GetAvailableTasks(session, 1, 100).Tasks, t => t.BatchId == batchId);
            scanner.CloseSession(session);

            int cSession = console.OpenSession();
            Assert.True(console.DeleteBatch(cSession, batchId));
            // Deleting the same batch a second time returns false, so the result reports whether a
            // batch was removed.
            Assert.False(console.DeleteBatch(cSession, batchId));
            console.CloseSession(cSession);
            Assert.DoesNotContain(scanner.GetDetailedBatches(1, 0, false), b => b.Id == batchId);
        }
    }
}
