/*
 * Parses small tasks with TaskXml and registers every symbol and field with a TaskStatistics. It
 * then changes the objects' State and reads back the counters, the progress and how many times
 * StatisticsChanged fired. Only State is assigned and the statistics follow, so the objects'
 * states drive them directly.
 */
using Torlatix.WelleLia.WebStations.DataVerification;
using Xunit;
using static DataVerificationApp.Tests.TaskXml;

namespace DataVerificationApp.Tests
{
    // The statistics line of every verification page: counts and progress follow the objects' states.
    public class TaskStatisticsTests
    {
        [Fact]
        public void ProgressFollowsStateChangesAndIsDoneWithOneFieldLeft()
        {
            // One symbol of group 7 plus the fields "7a2" and "9" make 5 characters. Deleting the
            // symbol corrects 1 of them, and 1 of 5 fits the 20 percent asserted below.
            Parsed task = Load(Session(
                Group("7", Symbol("F1_0", "Initial", "p1", "[12, 10, 20, 30]", Region("p1", "[10, 5, 100, 35]"))),
                Context("VerifyAlways", TextField("F1", "Initial", "7a2", "101", null, Region("p1", "[10, 5, 100, 35]")),
                    TextField("F2", "Initial", "9", "0", null, Region("p1", "[10, 5, 100, 35]")))));
            var stats = new TaskStatistics();
            GroupVerificationObject symbol = task.Groups[0].Symbols[0];
            ContextVerificationObject field = task.Contexts[0].Fields[0];
            stats.InitStatisticsForGroupVerificationObject(symbol);
            stats.InitStatisticsForContextVerificationObject(field);
            stats.InitStatisticsForContextVerificationObject(task.Contexts[0].Fields[1]);
            int changes = 0;
            // Subscribed after the Init calls, so changes counts only the three State assignments
            // below, one event each.
            stats.StatisticsChanged += (s, e) => changes++;

            Assert.Equal(0, stats.ProgressPercentage);
            symbol.State = VerificationObjectState.Deleted;
            Assert.Equal(1, stats.CorrectedCharacterCount);
            Assert.Equal(20, stats.ProgressPercentage);

            field.State = VerificationObjectState.Postponed;
            Assert.Equal(3, stats.PostponedCharacterCount);
            // one field is left: it can be handled now, so the task counts as done
            Assert.Equal(100, stats.ProgressPercentage);

            field.State = VerificationObjectState.Confirmed;
            Assert.Equal(0, stats.PostponedCharacterCount);
            Assert.Equal(3, stats.ConfirmedCharacterCount);
            Assert.Equal(3, changes);
        }

        [Fact]
        public void TaskWithEveryFieldCorrectedIsDone()
        {
            // Every field ends up corrected rather than confirmed or postponed, and progress must
            // still reach 100.
            Parsed task = Load(Session(Context("VerifyAlways",
                TextField("F1", "Initial", "7a2", "101", null, Region("p1", "[10, 5, 100, 35]")),
                TextField("F2", "Initial", "9", "1", null, Region("p1", "[10, 5, 100, 35]")))));
            var stats = new TaskStatistics();
            foreach (ContextVerificationObject field in task.Contexts[0].Fields)
                stats.InitStatisticsForContextVerificationObject(field);

            foreach (ContextVerificationObject field in task.Contexts[0].Fields)
                field.State = VerificationObjectState.Corrected;

            Assert.Equal(100, stats.ProgressPercentage);
        }
    }
}
