/*
 * Checks the Scanning Batch's static title and description generators on batches built in place. A
 * Pending batch is told apart by ServerID and RescanTaskID. A Waiting batch shows either its retry
 * notes or its upload time range. A Rescan task with nothing uploaded shows its comment. Results
 * are compared with StringRes resources or with formatted text.
 */
using Torlatix.WelleLia.WebStations.Scanning;
using Xunit;

namespace Scanning.Tests
{
    // The batch list's status column: titles and descriptions of local batches and rescan tasks.
    public class BatchStageTests
    {
        [Fact]
        public void PendingBatchTitleTellsNewCanceledAndTaskApart()
        {
            var fresh = new Batch { Stage = Batch.BatchStage.Pending };
            // A ServerID alone selects the Canceled title, while ServerID together with
            // RescanTaskID selects the task-pending one.
            var sentBefore = new Batch { Stage = Batch.BatchStage.Pending, ServerID = 12 };
            var task = new Batch { Stage = Batch.BatchStage.Pending, ServerID = 12, RescanTaskID = 3 };

            Assert.Equal(StringRes.BatchStagePending, Batch.GenerateBatchStageTitle(fresh));
            Assert.Equal(StringRes.BatchStageCanceled, Batch.GenerateBatchStageTitle(sentBefore));
            Assert.Equal(StringRes.BatchStageTaskPending, Batch.GenerateBatchStageTitle(task));
            // No page counts are set, so both numbers in the description are 0.
            Assert.Equal("Uploaded 0 of 0 pages", Batch.GenerateBatchStageDescription(sentBefore));
        }

        [Fact]
        public void WaitingBatchShowsRetryOrTimeRange()
        {
            // The title shows the stored attempt count plus one, so 1 becomes "attempt 2";
            // ProcessingNotes becomes the description.
            var retry = new Batch { Stage = Batch.BatchStage.Waiting, ProcessingNotes = "Server not reached", RepeatFailedTaskUploadingAttempts = 1 };
            // Bounds are minutes after midnight: 545 is shown as 09:05 and 1080 as 18:00.
            var window = new Batch { Stage = Batch.BatchStage.Waiting, UploadingTimeRangeStart = 9 * 60 + 5, UploadingTimeRangeStop = 18 * 60 };

            Assert.Equal("Uploading failed; attempt 2 is waiting", Batch.GenerateBatchStageTitle(retry));
            Assert.Equal("Server not reached", Batch.GenerateBatchStageDescription(retry));
            Assert.Equal(StringRes.BatchStageWaiting, Batch.GenerateBatchStageTitle(window));
            Assert.Equal("Uploading from 09:05 till 18:00", Batch.GenerateBatchStageDescription(window));
        }

        [Fact]
        public void RescanTaskWithNothingUploadedShowsItsComment()
        {
            // With nothing uploaded for the task, the description is the RescanComment exactly as
            // given.
            var task = new Batch { Stage = Batch.BatchStage.Rescan, RescanTaskID = 7, RescanComment = "Page 3 is blurred" };

            Assert.Equal(StringRes.BatchStageRescanTask, Batch.GenerateBatchStageTitle(task));
            Assert.Equal("Page 3 is blurred", Batch.GenerateBatchStageDescription(task));
        }
    }
}
