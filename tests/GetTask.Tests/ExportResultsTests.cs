/*
 * Drives one batch from creation through verification and then reads back its exported result over
 * the generated proxy. A first session adds a one-page document, starts processing and closes. A
 * second session under the "verifier" identity finds the batch's task among the available tasks,
 * opens it and closes it with 800, after which the batch must report stage 900. The document list
 * and its result list are then read, and the single result file's text must contain the batch
 * name. Each AppServer.Call subscribes a handler to one Completed event, starts the matching Async
 * call and yields that event's args.
 */
using System;
using System.ComponentModel;
using System.Linq;
using System.Text;
using Torlatix.WelleLia.WebStations.GetTask.ApplicationServer;
using Xunit;

namespace GetTask.Tests
{
    // "Download results": the calls of ServerWrapper.getExportedBatches / loadBatchExportResults for a batch whose
    // document has passed Export (stage 900, one result file per document).
    public class ExportResultsTests
    {
        [Fact]
        public void ExportedBatchListsItsDocumentsResultFiles()
        {
            // The GUID makes the batch name unique across runs, and the last assertion relies on
            // that when it searches the result file's text for the name.
            string name = "Export " + Guid.NewGuid().ToString("N");
            int batchId = AppServer.NewBatch(name, "Acme");
            int sessionId = AppServer.OpenSession();
            var page = new File { Name = "page1.tif", Bytes = new byte[] { 0x49, 0x49, 0x2A, 0x00 } };
            AppServer.Call<AddNewDocumentExCompletedEventArgs>((c, h) => c.AddNewDocumentExCompleted += h,
                c => c.AddNewDocumentExAsync(sessionId, batchId, new DocumentEx(), page, false));
            // ProcessBatch is sent before the session closes, so the batch is already handed on
            // when the verifier's session looks for tasks.
            AppServer.Call<AsyncCompletedEventArgs>((c, h) => c.ProcessBatchCompleted += h, c => c.ProcessBatchAsync(sessionId, batchId));
            AppServer.CloseSession(sessionId);

            // the data verifier takes the batch's task and sends it on to Export
            int verifierSession = AppServer.Call<OpenSessionExCompletedEventArgs>("verifier", (c, h) => c.OpenSessionExCompleted += h, c => c.OpenSessionExAsync(2, 2)).Result;
            TaskListExt tasks = AppServer.Call<GetAvailableTasksExtCompletedEventArgs>("verifier", (c, h) => c.GetAvailableTasksExtCompleted += h,
                c => c.GetAvailableTasksExtAsync(verifierSession, AppServer.ProjectId, 400, false)).Result;
            // Single selects this batch's task and fails the test if the list holds none or
            // several for it.
            int taskId = tasks.Tasks.Single(t => t.BatchId == batchId).Id;
            // The task is opened before CloseTaskEx, and the open call's Result must be true, so a
            // refused open stops the test here.
            Assert.True(AppServer.Call<OpenTaskCompletedEventArgs>("verifier", (c, h) => c.OpenTaskCompleted += h, c => c.OpenTaskAsync(verifierSession, taskId)).Result);
            AppServer.Call<AsyncCompletedEventArgs>("verifier", (c, h) => c.CloseTaskExCompleted += h, c => c.CloseTaskExAsync(verifierSession, taskId, 800));
            AppServer.Call<AsyncCompletedEventArgs>("verifier", (c, h) => c.CloseSessionCompleted += h, c => c.CloseSessionAsync(verifierSession));

            // The detailed batch list is read after the verifier's session is closed, and it must
            // show StageExternalId 900 before any result is requested.
            Assert.Equal(900, AppServer.DetailedBatches().Single(b => b.Id == batchId).StageExternalId);
            documents docs = AppServer.Call<GetDocumentsCompletedEventArgs>((c, h) => c.GetDocumentsCompleted += h, c => c.GetDocumentsAsync(batchId)).Result;
            int documentId = docs.Single().Id;
            fileNames results = AppServer.Call<GetDocumentResultsListCompletedEventArgs>((c, h) => c.GetDocumentResultsListCompleted += h,
                c => c.GetDocumentResultsListAsync(documentId)).Result;
            // With one result file per document, Single both picks that file and fails on zero or
            // several names.
            string fileName = results.Single();
            File result = AppServer.Call<LoadDocumentResultCompletedEventArgs>((c, h) => c.LoadDocumentResultCompleted += h,
                c => c.LoadDocumentResultAsync(documentId, fileName)).Result;
            // The result bytes are decoded as UTF-8, and the unique batch name must appear in the
            // text.
            Assert.Contains(name, Encoding.UTF8.GetString(result.Bytes));
        }
    }
}
