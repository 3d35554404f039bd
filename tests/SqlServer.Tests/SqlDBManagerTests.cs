// The console's database jobs run through 013's SqlDBManager and Mono's SqlClient against the TDS stand-in.
using System;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using Mono.Data.Sqlite;
using Xunit;

namespace SqlServer.Tests
{
    /// <summary>
    /// xUnit makes a new instance for each test, so the field initializer gives every test its own
    /// server and store file, and Dispose stops that server. Each test therefore starts from the
    /// seeded rows only; the test on groups shows the seed holds no groups.
    /// </summary>
    public sealed class SqlDBManagerTests : IDisposable
    {
        readonly StandInServer server = new StandInServer();
        string Conn { get { return server.ConnectionString; } }

        public void Dispose() { server.Dispose(); }

        /// <summary>
        /// Each row's Id is read through ColumnToInt, in the order the query returns the rows, so
        /// tests can compare ids as arrays.
        /// </summary>
        static int[] Ids(DataTable t) { return t.Rows.Cast<DataRow>().Select(r => SqlDBManager.ColumnToInt(r["Id"])).ToArray(); }

        [Fact]
        public void AddedUserIsFound()
        {
            // GetUser returns -1 for a login that is not there yet.
            Assert.Equal(-1, SqlDBManager.GetUser("jdoe", Conn));
            int id = SqlDBManager.AddUser(Conn, "jdoe", "John Doe", "jdoe@example.com");

            Assert.Equal(id, SqlDBManager.GetUser("jdoe", Conn));
            Assert.Equal("jdoe", SqlDBManager.GetUserName(id, Conn));
            Assert.Equal("John Doe", SqlDBManager.GetFullUserName(id, Conn));
            // A user added this way is not a system administrator.
            Assert.False(SqlDBManager.IsSystemAdministrator(id, Conn));
            // The direct cast shows that the Id column comes back as a 32-bit int.
            DataRow row = SqlDBManager.GetUsers(Conn).Rows.Cast<DataRow>().Single(r => (int)r["Id"] == id);
            Assert.Equal("jdoe@example.com", row["Email"]);
        }

        [Fact]
        public void EnsureUserExistsAddsOnlyOnce()
        {
            // The first call adds the login and the second finds it, so the count grows by exactly
            // one.
            int before = SqlDBManager.GetUsers(Conn).Rows.Count;
            SqlDBManager.EnsureUserExists("operator", Conn);
            SqlDBManager.EnsureUserExists("operator", Conn);
            Assert.Equal(before + 1, SqlDBManager.GetUsers(Conn).Rows.Count);
        }

        [Fact]
        public void UserJoinsGroup()
        {
            int user = SqlDBManager.AddUser(Conn, "jdoe", "John Doe");
            int group = SqlDBManager.AddGroup(Conn, "Verifiers", "Verification team");
            SqlDBManager.AddPrincipalToGroup(Conn, group, user);

            Assert.Equal(group, SqlDBManager.GetGroup(Conn, "Verifiers", -1));
            Assert.Equal("Verifiers", SqlDBManager.GetGroupName(group, Conn));
            Assert.Equal(new[] { user }, Ids(SqlDBManager.GetUsersInGroup(Conn, group)));
            Assert.Equal(new[] { group }, Ids(SqlDBManager.GetGroupsForUser(Conn, -1, user)));
            // GetGroups returning only the new id shows that the seeded store holds no groups.
            Assert.Equal(new[] { group }, Ids(SqlDBManager.GetGroups(Conn)));

            SqlDBManager.DeletePrincipalFromGroup(Conn, group, user);
            // Removing the membership leaves the user in no group at all.
            Assert.Empty(Ids(SqlDBManager.GetGroupsForUser(Conn, -1, user)));
        }

        [Fact]
        public void NestedGroupsAreChildGroups()
        {
            int outer = SqlDBManager.AddGroup(Conn, "All", "");
            int inner = SqlDBManager.AddGroup(Conn, "Scanning", "");
            SqlDBManager.AddPrincipalToGroup(Conn, outer, inner);
            // GetAllChildGroups includes the outer group itself along with the nested one, so the
            // ids are sorted before comparing; GetChildGroups lists only the direct member group.
            Assert.Equal(new[] { outer, inner }, Ids(SqlDBManager.GetAllChildGroups(Conn, outer)).OrderBy(i => i));
            Assert.Equal(new[] { inner }, Ids(SqlDBManager.GetChildGroups(Conn, outer)));
        }

        [Fact]
        public void GrantedRoleIsChecked()
        {
            int user = SqlDBManager.AddUser(Conn, "jdoe", "John Doe");
            // Before any grant, the check reports no monitoring role.
            Assert.False(SqlDBManager.HasMonitoringPermission(Conn, user));

            SqlDBManager.AddUserPermission(Conn, -1, user, (int)SqlDBManager.RoleType.MonitoringOperator, -1);
            Assert.True(SqlDBManager.HasMonitoringPermission(Conn, user));
            // The monitoring role does not also grant administration.
            Assert.False(SqlDBManager.HasAdminPermission(Conn, user));

            // UpdateUserPermission with false withdraws the role it names.
            SqlDBManager.UpdateUserPermission(false, Conn, -1, user, (int)SqlDBManager.RoleType.MonitoringOperator, -1);
            Assert.False(SqlDBManager.HasMonitoringPermission(Conn, user));
        }

        [Fact]
        public void ProjectRoleIsTheApplicationServersUserRole()
        {
            int user = SqlDBManager.AddUser(Conn, "jdoe", "John Doe");
            // The second argument decides where the role applies: granted with 1, it is found with
            // 1 and not with -1, as the checks below show.
            SqlDBManager.AddUserPermission(Conn, 1, user, (int)SqlDBManager.RoleType.ScanningOperator, -1);

            // the application-server stand-in reads a user's roles in a project this way (Workflow.UserRoleTypes)
            using (var c = new SqliteConnection("Data Source=" + server.StorePath + ";Version=3"))
            {
                c.Open();
                // Reads the distinct role types this user holds in project 1; SQLite returns
                // integers as 64-bit values, hence Convert.ToInt64 and 1L.
                var cmd = new SqliteCommand("SELECT DISTINCT r.Type FROM UserRoles ur JOIN Roles r ON r.Id=ur.RoleId WHERE ur.UserId=@u AND r.ProjectId=1", c);
                cmd.Parameters.AddWithValue("@u", user);
                Assert.Equal(1L, Convert.ToInt64(cmd.ExecuteScalar()));
            }
            Assert.True(SqlDBManager.HasPrincipalOwnPermission(Conn, 1, user, (int)SqlDBManager.RoleType.ScanningOperator, -1));
            Assert.False(SqlDBManager.HasPrincipalOwnPermission(Conn, -1, user, (int)SqlDBManager.RoleType.ScanningOperator, -1));

            // Deleting the grant with the same arguments removes it.
            SqlDBManager.DeleteUserPermission(Conn, 1, user, (int)SqlDBManager.RoleType.ScanningOperator, -1);
            Assert.False(SqlDBManager.HasPrincipalOwnPermission(Conn, 1, user, (int)SqlDBManager.RoleType.ScanningOperator, -1));
        }

        [Fact]
        public void RoleOfAGroupReachesItsMembersAtAnyLevel()
        {
            int user = SqlDBManager.AddUser(Conn, "jdoe", "John Doe");
            int outer = SqlDBManager.AddGroup(Conn, "Admins", "");
            int inner = SqlDBManager.AddGroup(Conn, "Night shift", "");
            SqlDBManager.AddPrincipalToGroup(Conn, outer, inner);
            SqlDBManager.AddPrincipalToGroup(Conn, inner, user);
            // The grant sits on the outer group while the user is two levels down, in the inner
            // group; HasAdminPermission follows the nesting, but HasPrincipalOwnPermission counts
            // only grants made to the user directly.
            SqlDBManager.AddGroupPermission(Conn, -1, outer, (int)SqlDBManager.RoleType.Administrator, -1);

            Assert.True(SqlDBManager.HasAdminPermission(Conn, user));
            Assert.True(SqlDBManager.HasGroupPermission(Conn, -1, outer, (int)SqlDBManager.RoleType.Administrator, -1));
            Assert.False(SqlDBManager.HasPrincipalOwnPermission(Conn, -1, user, (int)SqlDBManager.RoleType.Administrator, -1));
        }

        [Fact]
        public void SystemAdministratorKeepsAdministratorRole()
        {
            SqlDBManager.AddAdminUser("admin", Conn);
            int admin = SqlDBManager.GetUser("admin", Conn);
            // The administrator role is removed from the built-in admin, yet both checks below are
            // expected to stay true.
            SqlDBManager.DeleteUserPermission(Conn, -1, admin, (int)SqlDBManager.RoleType.Administrator, -1);
            Assert.True(SqlDBManager.IsSystemAdministrator(admin, Conn));
            Assert.True(SqlDBManager.HasAdminPermission(Conn, admin));
        }

        [Fact]
        public void WrittenEventIsReadWithItsCount()
        {
            SqlDBManager.WriteEntryEventToLog("jdoe");           // event 12 (Information), as at the start of a session
            SqlDBManager.AddGroup(Conn, "Verifiers", "");        // event 22 (GroupAdded)

            // With every other filter null, the count must see both events just written.
            int count = SqlDBManager.GetEventsCount(Conn, "1", null, null, null, null, null, null, null, "2");
            // 0 and 10 ask for the first ten rows; the later group event, 22, comes before the
            // session event, 12.
            DataTable events = SqlDBManager.GetSortedEvents(Conn, "1", null, null, null, null, null, null, null, "2", 0, 10, null);

            Assert.Equal(2, count);
            Assert.Equal(new[] { 22, 12 }, events.Rows.Cast<DataRow>().Select(r => Convert.ToInt32(r["EventType"])));
            Assert.Equal("Verifiers", events.Rows[0]["Comment"]);
            // The stored time comes back as a DateTime close to the local now.
            Assert.IsType<DateTime>(events.Rows[0]["Date"]);
            Assert.True(Math.Abs(((DateTime)events.Rows[0]["Date"] - DateTime.Now).TotalMinutes) < 1);
        }

        [Fact]
        public void EventsOfTheConsoleHaveNoProject()
        {
            SqlDBManager.AddUser(Conn, "jdoe", "John Doe");
            // AddUser writes one event: the filter "0" finds nothing, "1" with 17 finds it, 18
            // does not, and a time bound a day ahead excludes it.
            Assert.Equal(0, SqlDBManager.GetEventsCount(Conn, "1", null, null, null, null, null, null, null, "0"));
            Assert.Equal(1, SqlDBManager.GetEventsCount(Conn, "1", 17, null, null, null, null, null, null, "1"));
            Assert.Equal(0, SqlDBManager.GetEventsCount(Conn, "1", 18, null, null, null, null, null, null, "1"));
            Assert.Equal(0, SqlDBManager.GetEventsCount(Conn, "1", null, null, null, DateTime.Now.AddDays(1), null, null, null, "2"));
        }

        [Fact]
        public void LongEventTextKeepsItsLength()
        {
            string name = new string('x', 5000);                 // over 255: written to Details; over 4000: nvarchar(max)
            SqlDBManager.AddGroup(Conn, name, "");
            DataRow row = SqlDBManager.GetSortedEvents(Conn, "1", 22, null, null, null, null, null, null, "2", 0, 10, null).Rows[0];
            // When the text goes to Details, Comment is left empty.
            Assert.Equal("", row["Comment"]);
            Assert.Equal(name, row["Details"]);
        }

        [Fact]
        public void CleanUpRemovesOnlyOldEvents()
        {
            SqlDBManager.AddUser(Conn, "jdoe", "John Doe");
            using (var c = new SqliteConnection("Data Source=" + server.StorePath + ";Version=3"))
            {
                c.Open();
                // This event is written directly into the store, 40 days old, so it is older than
                // the 30-day window used below, while AddUser's event is recent.
                var cmd = new SqliteCommand("INSERT INTO EventLog (Time, Type, Message) VALUES (@t, 12, 'old')", c);
                cmd.Parameters.AddWithValue("@t", DateTime.Now.AddDays(-40).ToFileTimeUtc());
                cmd.ExecuteNonQuery();
            }
            // With 30, only the old record is counted, and the start date reported is that
            // record's time.
            DataRow info = SqlDBManager.GetPotentialCleanUpInfo(Conn, 30).Rows[0];
            Assert.Equal(1, info["EventRecordsCount"]);
            DateTime oldest = (DateTime)info["EventRecordsStartDate"];

            int run = SqlDBManager.AddCleanUpHistory(Conn, 1);
            // Passing the oldest record's own time removes it, so the bound is inclusive; the
            // cleanup runs between AddCleanUpHistory and CompleteCleanUpHistory.
            SqlDBManager.EventLogCleanUp(Conn, oldest);
            SqlDBManager.CompleteCleanUpHistory(Conn, run, "");

            info = SqlDBManager.GetPotentialCleanUpInfo(Conn, 30).Rows[0];
            Assert.Equal(0, info["EventRecordsCount"]);
            // After a completed run, the info reports its cleanup date as a DateTime.
            Assert.IsType<DateTime>(info["EventRecordsCleanUpDate"]);
            // Only AddUser's recent event is left.
            Assert.Equal(1, SqlDBManager.GetEventsCount(Conn, "1", null, null, null, null, null, null, null, "2"));
        }

        /// <summary>
        /// A batch as the application-server stand-in writes it (CreateBatch, AddDocument, routing): seeded project 1,
        /// batch type 1, FILETIME creation date, documents and pages at a stage named by its ExternalId.
        /// </summary>
        void MakeBatch(int id, string name, int stage, int pages)
        {
            using (var c = new SqliteConnection("Data Source=" + server.StorePath + ";Version=3"))
            {
                c.Open();
                var cmd = c.CreateCommand();
                // The first document gets pages 0 to @pages - 1, so at most 4, and the second
                // always one page; @pages 3 therefore gives 4 pages. Document ids are id * 10 and
                // id * 10 + 1.
                cmd.CommandText =
                    "INSERT INTO Batches (Id, ProjectId, BatchTypeId, Name, Priority, CreationDate, OwnerId, StageExternalId) VALUES (@id, 1, 1, @name, 2, @created, 2, @stage);" +
                    "INSERT INTO Documents (Id, BatchId, DocIndex, StageExternalId) VALUES (@id * 10, @id, 0, @stage), (@id * 10 + 1, @id, 1, @stage);" +
                    "INSERT INTO Pages (DocumentId, PageIndex) SELECT @id * 10, value FROM (SELECT 0 AS value UNION SELECT 1 UNION SELECT 2 UNION SELECT 3) WHERE value < @pages;" +
                    "INSERT INTO Pages (DocumentId, PageIndex) VALUES (@id * 10 + 1, 0);";
                cmd.Parameters.AddWithValue("@id", id);
                cmd.Parameters.AddWithValue("@name", name);
                cmd.Parameters.AddWithValue("@stage", stage);
                cmd.Parameters.AddWithValue("@pages", pages);
                // The creation time is a local time stored as a UTC FILETIME, and the listing
                // returns it as the same local time.
                cmd.Parameters.AddWithValue("@created", new DateTime(2026, 12, 14, 10, 0, 0, DateTimeKind.Local).ToFileTimeUtc());
                cmd.ExecuteNonQuery();
            }
        }

        [Fact]
        public void MadeBatchIsListedWithItsStage()
        {
            // Stage 500 is listed with the name Verification and the type 500, taken from the
            // seeded stages.
            MakeBatch(7, "Batch 7", 500, 3);

            DataTable batches = SqlDBManager.GetSortedBatches(Conn, "1", null, null, null, null, null, null, null, 0, 10, null);
            Assert.Equal(1, SqlDBManager.GetBatchesCount(Conn, "1", null, null, null, null, null, null, null));
            DataRow row = batches.Rows.Cast<DataRow>().Single();
            Assert.Equal(7, row["BatchId"]);
            Assert.Equal("Verification", row["StageName"]);
            Assert.Equal(500, row["StageType"]);
            Assert.Equal("Supplier invoices", row["BatchTypeName"]);
            Assert.Equal(2, row["DocCount"]);
            // Three pages in the first document plus one in the second make 4.
            Assert.Equal(4, row["PageCount"]);
            Assert.Equal(new DateTime(2026, 12, 14, 10, 0, 0), row["CreationDate"]);
        }

        [Fact]
        public void BatchesAreFilteredSortedAndPaged()
        {
            MakeBatch(1, "A", 100, 1);
            MakeBatch(2, "B", 500, 1);
            MakeBatch(3, "C", 500, 1);

            // The stage filter 500 matches batches 2 and 3.
            Assert.Equal(2, SqlDBManager.GetBatchesCount(Conn, "1", null, null, 500, null, null, null, null));
            // Ids 3, 2, 1 sorted descending; an offset of 1 with a page size of 2 skips batch 3
            // and gives 2, 1.
            DataTable page = SqlDBManager.GetSortedBatches(Conn, "1", null, null, null, null, null, null, null, 1, 2, "vBatches.Id desc");
            Assert.Equal(new[] { 2, 1 }, Ids(page));
            // The time window and the name filter "B" together leave only batch 2.
            DataTable since = SqlDBManager.GetSortedBatches(Conn, "1", null, null, null, "2026-12-14 09:00:00", "2026-12-14 11:00:00", "B", null, 0, 10, null);
            Assert.Equal(new[] { 2 }, Ids(since));
        }

        [Fact]
        public void SortExpressionIsOnlyAColumn()
        {
            MakeBatch(1, "A", 100, 1);
            // A sort expression carrying extra SQL raises SqlException 1038 and is not run, so the
            // batch table still holds its one batch.
            var ex = Assert.Throws<SqlException>(() =>
                SqlDBManager.GetSortedBatches(Conn, "1", null, null, null, null, null, null, null, 0, 10, "Id; DROP TABLE Batches"));
            Assert.Equal(1038, ex.Number);
            Assert.Equal(1, SqlDBManager.GetBatchesCount(Conn, "1", null, null, null, null, null, null, null));
        }

        [Fact]
        public void FailingProcedureReportsItsError()
        {
            SqlDBManager.AddUser(Conn, "jdoe", "John Doe");
            int before = SqlDBManager.GetUsers(Conn).Rows.Count;
            var duplicate = Assert.Throws<SqlException>(() => SqlDBManager.AddUser(Conn, "JDOE", "Again"));
            // 2627 is SQL Server's number for a unique-key violation; "JDOE" collides with the
            // existing login, so logins compare without regard to case.
            Assert.Equal(2627, duplicate.Number);
            Assert.Contains("UNIQUE", duplicate.Message, StringComparison.OrdinalIgnoreCase);

            var missing = Assert.Throws<SqlException>(() => SqlDBManager.AddPrincipalToGroup(Conn, 999, 1));
            // The error text raised for the missing group is passed through unchanged, and the
            // user count shows that neither failure added a row.
            Assert.Equal("The group 999 does not exist.", missing.Errors[0].Message);
            Assert.Equal(before, SqlDBManager.GetUsers(Conn).Rows.Count);
        }

        [Fact]
        public void UnreachableDatabaseIsReportedByTheConsole()
        {
            // Port 1 with a two-second timeout cannot connect; the SqlException arrives wrapped in
            // an ApplicationException, while the working connection string passes without
            // throwing.
            var ex = Assert.Throws<ApplicationException>(() => SqlDBManager.CheckDBConnection("Data Source=127.0.0.1,1;Connect Timeout=2;User Id=sa;Password=sa;"));
            Assert.IsType<SqlException>(ex.InnerException);
            SqlDBManager.CheckDBConnection(Conn);
        }

        [Fact]
        public void SettingIsOverwritten()
        {
            // An unset setting reads as "", a second save replaces the first, and user -1 has
            // none.
            Assert.Equal("", SqlDBManager.GetUserSetting(Conn, 3, "Culture"));
            SqlDBManager.SaveUserSetting(Conn, 3, "Culture", "de-DE");
            SqlDBManager.SaveUserSetting(Conn, 3, "Culture", "en-US");
            Assert.Equal("en-US", SqlDBManager.GetUserSetting(Conn, 3, "Culture"));
            Assert.Equal("", SqlDBManager.GetUserSetting(Conn, -1, "Culture"));
        }

        [Fact]
        public void PasswordChangesOnlyWithTheOldOne()
        {
            SqlDBManager.AddUserWithPassword(Conn, "jdoe", "old", "jdoe@example.com");
            // A wrong old password returns 1 and changes nothing; the right one returns 0, and
            // GetUserPasswordHash then returns the value exactly as it was passed.
            Assert.Equal(1, SqlDBManager.ChangeUserPassword(Conn, "jdoe", "wrong", "new"));
            Assert.Equal(0, SqlDBManager.ChangeUserPassword(Conn, "jdoe", "old", "new"));
            Assert.Equal("new", SqlDBManager.GetUserPasswordHash(Conn, "jdoe").Rows[0]["PasswordHash"]);
        }

        [Fact]
        public void FilterNameIsFoundPerUserAndType()
        {
            int id = SqlDBManager.AddFilter(Conn, 1, 3, SqlDBManager.FilterType.Batch, "Urgent");
            SqlDBManager.SetFilterSetting(Conn, id, SqlDBManager.FilterSettingType.Priority, "2");
            Assert.Equal(id, SqlDBManager.GetFilter(Conn, 1, 3, SqlDBManager.FilterType.Batch, "Urgent"));
            // A filter is found by the two numbers, the type and the name; changing the second
            // number to 4 gives -1.
            Assert.Equal(-1, SqlDBManager.GetFilter(Conn, 1, 4, SqlDBManager.FilterType.Batch, "Urgent"));
            Assert.Equal("2", SqlDBManager.GetFilterSetting(Conn, id, SqlDBManager.FilterSettingType.Priority));
            SqlDBManager.SetFilterSetting(Conn, id, SqlDBManager.FilterSettingType.Priority, "");
            // A setting saved as "" reads back as "".
            Assert.Equal("", SqlDBManager.GetFilterSetting(Conn, id, SqlDBManager.FilterSettingType.Priority));
        }
    }
}
