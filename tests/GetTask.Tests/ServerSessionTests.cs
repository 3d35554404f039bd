/*
 * Exercises the application-server calls behind the batch list over the generated proxy. The
 * refresh pass round-trips the user setting that tracks batches, then reads a detailed batch, the
 * project's processing stages, its batch types and today's user statistics. The properties test
 * edits a fetched batch's priority, description and one registration property, and writes all
 * three back with one UpdateBatch. The delete test removes a batch and checks the list. Each test
 * creates its own GUID-named batch, and UpdateBatch and DeleteBatch run inside a session opened
 * just before them and closed right after.
 */
using System;
using System.ComponentModel;
using System.Linq;
using Torlatix.WelleLia.WebStations.GetTask.ApplicationServer;
using Xunit;

namespace GetTask.Tests
{
    // The server side of the batch list's jobs, call by call as ServerWrapper makes them, through the app's
    // proxy (its message, data and event-args types) against the application-server stand-in.
    public class ServerSessionTests
    {
        [Fact]
        public void RefreshPassReadsUserStagesBatchesStagesTypesAndStatistics()
        {
            int id = AppServer.NewBatch("Refresh " + Guid.NewGuid().ToString("N"), "Acme");

            // the user's tracked batches ("id;stage;id;stage"), kept in the FrontOfficeBatchStages setting
            string stages = id + ";0";
            AppServer.Call<AsyncCompletedEventArgs>((c, h) => c.SetSettingValueCompleted += h,
                c => c.SetSettingValueAsync(AppServer.UserId, AppServer.ProjectId, 0, "FrontOfficeBatchStages", stages));
            string read = AppServer.Call<GetSettingValueCompletedEventArgs>((c, h) => c.GetSettingValueCompleted += h,
                c => c.GetSettingValueAsync(AppServer.UserId, AppServer.ProjectId, 0, "FrontOfficeBatchStages")).Result;
            Assert.Equal(stages, read);

            // Single fails unless the new batch appears exactly once in the detailed list.
            DetailedBatch batch = AppServer.DetailedBatches().Single(b => b.Id == id);
            Assert.Equal(AppServer.BatchTypeId, batch.BatchTypeId);
            // A newly created batch is expected at StageExternalId 100.
            Assert.Equal(100, batch.StageExternalId);
            // CreationDate is a Windows FILETIME; converted to local time it must lie within 24
            // hours of now, which leaves room for the clock and the time zone.
            Assert.True(Math.Abs((DateTime.FromFileTime(batch.CreationDate) - DateTime.Now).TotalHours) < 24);
            // The supplier passed to NewBatch comes back as the value of the Supplier registration
            // property.
            Assert.Equal("Acme", batch.Properties.Single(p => p.Name == "Supplier").Value);

            stagesExt processingStages = AppServer.Call<GetProcessingStagesExtCompletedEventArgs>((c, h) => c.GetProcessingStagesExtCompleted += h,
                c => c.GetProcessingStagesExtAsync(AppServer.ProjectId, -1, -1, "")).Result;
            // Only the presence of these stages is checked, by Type and ExternalId or by a
            // non-empty Name, not the full list.
            Assert.Contains(processingStages, s => s.Type == 490 && s.ExternalId == 490);
            Assert.Contains(processingStages, s => s.Type == 510 && !string.IsNullOrEmpty(s.Name));

            batchTypes types = AppServer.Call<GetBatchTypesCompletedEventArgs>((c, h) => c.GetBatchTypesCompleted += h,
                c => c.GetBatchTypesAsync(AppServer.ProjectId)).Result;
            // The batch's BatchTypeId must resolve, within the project, to exactly one batch type
            // with this name.
            Assert.Equal("Supplier invoices", types.Single(t => t.Id == batch.BatchTypeId).Name);

            UserStatistics today = AppServer.Call<GetUserStatisticsCompletedEventArgs>((c, h) => c.GetUserStatisticsCompleted += h,
                c => c.GetUserStatisticsAsync(AppServer.UserId, DateTime.Now.Date.ToFileTime(), DateTime.Now.Date.AddDays(1).ToFileTime())).Result;
            Assert.NotNull(today);
        }

        [Fact]
        public void PropertiesDialogSavesPriorityCommentAndKnownParameters()
        {
            int id = AppServer.NewBatch("Properties " + Guid.NewGuid().ToString("N"), "Acme");

            int sessionId = AppServer.OpenSession();
            Batch serverBatch = AppServer.GetBatch(id);
            // PropertiesCount must be above zero so that the loop below finds properties; Supplier
            // is changed in place on the fetched object, which is then sent whole.
            Assert.True(serverBatch.PropertiesCount > 0);
            serverBatch.Priority = 2;
            serverBatch.Description = "Rush: month end";
            foreach (RegistrationProperty prop in serverBatch.Properties)
                if (prop.Name == "Supplier")
                    prop.Value = "Acme Ltd";
            AppServer.Call<AsyncCompletedEventArgs>((c, h) => c.UpdateBatchCompleted += h, c => c.UpdateBatchAsync(sessionId, serverBatch));
            AppServer.CloseSession(sessionId);

            // Fetching the batch again after the session is closed shows the values were stored on
            // the server, not just kept on the local object.
            Batch saved = AppServer.GetBatch(id);
            Assert.Equal(2, saved.Priority);
            Assert.Equal("Rush: month end", saved.Description);
            Assert.Equal("Acme Ltd", saved.Properties.Single(p => p.Name == "Supplier").Value);
        }

        [Fact]
        public void DeletedServerBatchLeavesTheList()
        {
            int id = AppServer.NewBatch("Delete " + Guid.NewGuid().ToString("N"), "Acme");

            int sessionId = AppServer.OpenSession();
            // DeleteBatch reports its outcome through Result, and the list check below confirms it
            // separately.
            bool ok = AppServer.Call<DeleteBatchCompletedEventArgs>((c, h) => c.DeleteBatchCompleted += h, c => c.DeleteBatchAsync(sessionId, id)).Result;
            AppServer.CloseSession(sessionId);

            Assert.True(ok);
            Assert.DoesNotContain(AppServer.DetailedBatches(), b => b.Id == id);
        }
    }
}
