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
            Assert.False(console.CheckServerConnection("127.0.0.1,1", "sa", "x", out string error));
            Assert.False(string.IsNullOrEmpty(error));
        }

        [Fact]
        public void FreeDocumentsGetTasksAndTheConsoleDeletesTheBatch()
        {
            var scanner = Server.Api("scanner", "scanner");
            int session = scanner.OpenSessionEx(13, 11);
            int batchId = scanner.AddNewBatchExt(session, 1, new Batch { Name = "free", BatchTypeId = scanner.GetBatchTypes(1)[0].Id }, 0);
            scanner.AddNewDocumentEx(session, batchId, new DocumentEx(), Server.Image("a.png"), false);
            scanner.CloseSession(session);

            var console = Server.Console("Administrator", "admin");
            console.CreateTasksForFreeDocuments(batchId);
            var verifier = Server.Api("verifier", "verifier");
            int vSession = verifier.OpenSessionEx(2, 12);
            Assert.Contains(verifier.GetAvailableTasksExt(vSession, 1, 400, false).Tasks, t => t.BatchId == batchId);
            verifier.CloseSession(vSession);

            int cSession = console.OpenSession();
            Assert.True(console.DeleteBatch(cSession, batchId));
            Assert.False(console.DeleteBatch(cSession, batchId));
            console.CloseSession(cSession);
            Assert.DoesNotContain(scanner.GetDetailedBatches(1, 0, false), b => b.Id == batchId);
        }
    }
}
