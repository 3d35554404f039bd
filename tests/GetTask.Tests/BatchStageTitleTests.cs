/*
 * Checks the GetTask Batch's static title and description generators against batches built in
 * place. Server batches combine a ProcessingStage with a ServerBatchStage. Local batches carry a
 * LocalBatchStage with upload counts, retry notes or an upload time range. Each result is compared
 * with a StringRes resource or with formatted text, so no server or session is involved.
 */
using Torlatix.WelleLia.WebStations.GetTask;
using Xunit;

namespace GetTask.Tests
{
    // The batch list's status column and the properties dialog: stage titles and descriptions.
    public class BatchStageTitleTests
    {
        [Fact]
        public void ServerBatchTitleFollowsStageAndUserStage()
        {
            // This batch's description is built from Confidence alone, so 85 is expected back as
            // "Confidence 85%".
            var verification = new Batch { Stage = Batch.ProcessingStage.Verification, UserStage = Batch.ServerBatchStage.Validation, Confidence = 85 };
            var failedExport = new Batch { Stage = Batch.ProcessingStage.Exceptions, UserStage = Batch.ServerBatchStage.Exporting };
            // No UserStage is set here; a Script title joins a fixed prefix with ScriptStageName,
            // so "Check totals" becomes "Scripting: Check totals".
            var script = new Batch { Stage = Batch.ProcessingStage.Script, ScriptStageName = "Check totals" };
            var exportPending = new Batch { Stage = Batch.ProcessingStage.Postprocessing, UserStage = Batch.ServerBatchStage.Exporting };
            // This pair has no resource among the expected titles, so the title is expected as the
            // two enum names joined by a comma and a space, with an empty description.
            var unknown = new Batch { Stage = Batch.ProcessingStage.Processed, UserStage = Batch.ServerBatchStage.Created };

            Assert.Equal(StringRes.BatchStageVerificationPostponed, Batch.GenerateBatchStageTitle(verification));
            Assert.Equal("Confidence 85%", Batch.GenerateBatchStageDescription(verification));
            Assert.Equal(StringRes.BatchStageErrorExport, Batch.GenerateBatchStageTitle(failedExport));
            Assert.Equal("Scripting: Check totals", Batch.GenerateBatchStageTitle(script));
            Assert.Equal(StringRes.BatchStageExportPending, Batch.GenerateBatchStageTitle(exportPending));
            Assert.Equal("Processed, Created", Batch.GenerateBatchStageTitle(unknown));
            Assert.Equal("", Batch.GenerateBatchStageDescription(unknown));
        }

        [Fact]
        public void LocalBatchTitleAndDescriptionFollowThePlugInStatus()
        {
            // A Pending local batch that already has a ServerID is titled Canceled, and its
            // description counts uploaded pages against all pages, so 3 and 10 give "3 of 10".
            var canceled = new Batch { LocalStage = Batch.LocalBatchStage.Pending, ServerID = 7, UploadedPageCount = 3, PageCount = 10 };
            // The title shows the next attempt, one above the stored count, so 2 becomes "attempt
            // 3"; ProcessingNotes is passed through as the description.
            var retry = new Batch { LocalStage = Batch.LocalBatchStage.Waiting, ProcessingNotes = "Server not reached", RepeatFailedTaskUploadingAttempts = 2 };
            // Range bounds are minutes after midnight: 9 * 60 + 5 = 545 is shown as 09:05, and 18
            // * 60 = 1080 as 18:00.
            var window = new Batch { LocalStage = Batch.LocalBatchStage.Waiting, UploadingTimeRangeStart = 9 * 60 + 5, UploadingTimeRangeStop = 18 * 60 };

            Assert.Equal(StringRes.BatchStageCanceled, Batch.GenerateBatchStageTitle(canceled));
            Assert.Equal("3 of 10", Batch.GenerateBatchStageDescription(canceled));
            Assert.Equal("Repeating the upload, attempt 3", Batch.GenerateBatchStageTitle(retry));
            Assert.Equal("Server not reached", Batch.GenerateBatchStageDescription(retry));
            Assert.Equal(StringRes.BatchStageWaiting, Batch.GenerateBatchStageTitle(window));
            Assert.Equal("Uploading from 09:05 till 18:00", Batch.GenerateBatchStageDescription(window));
        }
    }
}
