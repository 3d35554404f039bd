/*
 * Service tests drive the console's database, clean-up, event log, mail and download pages as the
 * Administrator, then check the outcome through the page and through Browser.Scalar. Tests that
 * change the connected database first close every open server session, and the page refuses the
 * change while any session exists. Tests that switch databases or settings restore them in a
 * finally block, so later tests find the shared database again. Test parallelization is turned off
 * for the assembly, so only one test at a time talks to the console.
 */
using System;
using System.Linq;
using System.Data.SqlClient;
using System.Net;
using System.Text.RegularExpressions;
using Xunit;

// one console: creating a database points every new session at it for a while
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Administration.Service.Tests
{
    /// <summary>The Service menu's jobs, as an administrator does them in the running console.</summary>
    public class ServiceJobTests
    {
        /// <summary>The server's open sessions, closed through the console's own client of the application server
        /// (as the sessions page closes them): the database can be changed only while none is open.</summary>
        static void CloseAllSessions()
        {
            // Sessions are closed through the application server's own web service, using the
            // Administrator's credentials. The database query only says which session ids are
            // still open.
            var server = new WelleLiaWebServices.WelleLiaWebServices
            {
                Url = "http://127.0.0.1/WelleLia11/Server/WebServices.dll?Handler=Default",
                Credentials = new NetworkCredential("Administrator", "admin"), PreAuthenticate = true
            };
            object id;
            // The lowest open session id is read and closed, again and again, until the query
            // returns no row.
            while ((id = Browser.Scalar("SELECT Id FROM Sessions ORDER BY Id LIMIT 1")) != null)
                server.CloseSession(Convert.ToInt32(id));
        }

        [Fact]
        public void DatabaseIsNotChangedWhileASessionIsOpen()
        {
            int session = Stations.OpenSession();
            try
            {
                using (var b = new Browser())
                {
                    // This switches the page to its connect view before the connection form is
                    // filled in.
                    b.Get("DBConnection.aspx").Post("bntConnect=Connect");
                    b.Post("txtSQLServer=127.0.0.1", "txtDBName=WelleLia", "loginTypesList=2", "txtUserName=WelleLia", "txtPassword=WelleLia", "btnConfigure=Configure");
                    // The refusal must show as a validator message, with the exact text asserted.
                    Assert.Contains("You cannot change DB while session exists!", b.Errors);
                }
            }
            finally
            {
                // The session is closed even when an assertion fails, so later tests can change
                // the database.
                Stations.CloseSession(session);
            }
        }

        [Fact]
        public void DatabaseConnectionIsTestedAndConnected()
        {
            CloseAllSessions();
            using (var b = new Browser())
            {
                // a wrong server: the test connection of the creation view reports that it does not answer
                b.Get("DBConnection.aspx").Post("btnCreate=Create");
                // Port 1 is used as a server that gives no answer, so the test connection fails.
                b.Post("txtSQLServer=127.0.0.1,1", "txtDBName=WelleLia", "loginTypesList=2", "txtUserName=WelleLia", "txtPassword=WelleLia", "btnTestConnection=Test");
                Assert.Contains("does not answer", b.Html);
                // a database name with a character SQL Server does not take
                b.Post("txtSQLServer=127.0.0.1", "txtDBName=1base", "loginTypesList=2", "txtUserName=WelleLia", "txtPassword=WelleLia", "btnConfigure=Configure");
                // A name starting with a digit must be refused with this message.
                Assert.Contains("Invalid character in database name", b.Text);

                // connecting the stand-in's database: the server keeps it, and the console shows it with its version
                // the database stand-in, as start.sh starts it
                string server = "127.0.0.1," + (Environment.GetEnvironmentVariable("SQLSERVER_PORT") ?? "1433");
                b.Get("DBConnection.aspx").Post("bntConnect=Connect");
                b.Post("txtSQLServer=" + server, "txtDBName=WelleLia", "loginTypesList=2", "txtUserName=WelleLia", "txtPassword=WelleLia", "btnConfigure=Configure");
                // After connecting, the page shows the server it was given and the database with
                // its version.
                Assert.Contains(server, b.Text);
                Assert.Contains("WelleLia - database version 76", b.Text);
                // Refreshing the projects must fill the list with the Invoices project.
                b.Post("btnRefreshProjects=Refresh");
                Assert.Contains(">Invoices</option>", b.Html);

                // an upgrade script goes to the server
                string script = "Upgrade76to77-" + Guid.NewGuid().ToString("N").Substring(0, 6) + ".sql";
                // The file value "@name:-- upgrade" makes Post send multipart data with a file
                // named after the script. The server's stored path must end with that name.
                b.Post("btnUpgrade=Upgrade").Post("fileUpload=@" + script + ":-- upgrade", "btnSave=Save");
                Assert.EndsWith(script, (string)Browser.Scalar("SELECT Value FROM ServerSettings WHERE Name = 'LastUpgradeScriptPath'"));

                // Oracle: the server has none
                b.Get("DBConnection.aspx").Post("btnCreate=Create");
                // The Oracle radio button posts back, so the page redraws for that database type
                // before the test connection.
                b.PostBack("rbtnOracle", "sqlType=rbtnOracle");
                b.Post("txtSQLServer=127.0.0.1", "loginTypesList=2", "txtUserName=system", "txtPassword=x", "btnTestConnection=Test");
                Assert.Contains("No Oracle server is available", b.Html);
            }
        }

        [Fact]
        public void DatabaseOnAServerThatDoesNotAnswerIsNotConnected()
        {
            CloseAllSessions();
            using (var b = new Browser())
            {
                b.Get("DBConnection.aspx").Post("bntConnect=Connect");
                b.Post("txtSQLServer=127.0.0.1,1", "txtDBName=WelleLia", "loginTypesList=2", "txtUserName=WelleLia", "txtPassword=WelleLia", "btnConfigure=Configure");
                // Configuring against the silent port must fail with this text, and no connection
                // is made.
                Assert.Contains("Cannot connect to the database.", b.Text);
            }
        }

        [Fact]
        public void DatabaseIsCreatedWithTheAdministratorAsItsFirstUser()
        {
            CloseAllSessions();
            string server = "127.0.0.1," + (Environment.GetEnvironmentVariable("SQLSERVER_PORT") ?? "1433");
            // "Made" plus eight hex digits gives a new database name on each run.
            string name = "Made" + Guid.NewGuid().ToString("N").Substring(0, 8);
            using (var b = new Browser())
            {
                try
                {
                    // a database that exists is not made again
                    b.Get("DBConnection.aspx").Post("btnCreate=Create");
                    // Creating a database under the existing name must be refused.
                    b.Post("txtSQLServer=" + server, "txtDBName=WelleLia", "loginTypesList=2", "txtUserName=WelleLia", "txtPassword=WelleLia", "btnConfigure=Configure");
                    Assert.Contains("already exists", b.Text);

                    b.Get("DBConnection.aspx").Post("btnCreate=Create");
                    // The new database's name and version must appear once the server has created
                    // it.
                    b.Post("txtSQLServer=" + server, "txtDBName=" + name, "loginTypesList=2", "txtUserName=WelleLia", "txtPassword=WelleLia", "btnConfigure=Configure");
                    Assert.Contains(name + " - database version 76", b.Text);
                    // its administrator keeps the password he logged on with; the processing server's account is there too
                    using (var c = new SqlConnection("Data Source=" + server + ";Initial Catalog=" + name + ";User ID=WelleLia;Password=WelleLia"))
                    using (var cmd = new SqlCommand("SELECT u.PasswordHash FROM Users u JOIN SystemAdministrators a ON a.UserId = u.Id WHERE u.Name = 'Administrator'", c))
                    {
                        c.Open();
                        // The Administrator in the new database must hold the hash of the password
                        // used to log on, "admin".
                        Assert.Equal(Utility.GetPasswordHash("admin"), cmd.ExecuteScalar());
                        cmd.CommandText = "SELECT COUNT(*) FROM Users";
                        // Two users in total: the Administrator, plus the processing server's
                        // account.
                        Assert.Equal(2, Convert.ToInt32(cmd.ExecuteScalar()));
                    }
                }
                finally
                {
                    // The shared database is connected again whatever happened. Otherwise the
                    // server would stay on the new one.
                    b.Get("DBConnection.aspx").Post("bntConnect=Connect");
                    b.Post("txtSQLServer=" + server, "txtDBName=WelleLia", "loginTypesList=2", "txtUserName=WelleLia", "txtPassword=WelleLia", "btnConfigure=Configure");
                }
            }
            // The stored connection string must name the shared catalog again.
            Assert.Contains("Initial Catalog=WelleLia;", (string)Browser.Scalar("SELECT Value FROM ServerSettings WHERE Name = 'DatabaseConnectionString'"));
        }

        [Fact]
        public void ManualCleanUpRunsToItsEndAndAutomaticSettingsAreKept()
        {
            using (var b = new Browser())
            {
                // A day count of 0 must be refused when the info is requested.
                b.Get("Cleanup.aspx").Post("oldDaysCount$txtCount=0").PostBack("btnShowInfo", "oldDaysCount$txtCount=0");
                Assert.NotEmpty(b.Errors);

                b.Get("Cleanup.aspx").PostBack("btnShowInfo", "oldDaysCount$txtCount=30");
                // Run is posted with both clean-up boxes and the same 30 days.
                b.Post("chkEventLog=on", "chkCompleteBatchs=on", "oldDaysCount$txtCount=30", "btnRun=Run");
                // The Run button's name, closed by a quote, marks the page of an ended run. The
                // timer posts back at most 60 times until that name shows, and the next assertion
                // then requires it.
                for (int i = 0; i < 60 && !b.Html.Contains("ctl00$MonitoringContent$btnRun\""); i++)
                    b.PostBack("ctl00$MonitoringContent$timerProgress");
                Assert.Contains("ctl00$MonitoringContent$btnRun\"", b.Html);
                Assert.Contains("lblErrorValue", b.Html);
                // The error label must be there and must show nothing, which means the run
                // reported no error.
                Assert.Equal("", Regex.Match(b.Html, "id=\"[^\"]*lblErrorValue\"[^>]*>(.*?)</span>", RegexOptions.Singleline).Groups[1].Value.Trim());

                b.Get("Cleanup.aspx").Post("chkAutomatic=on", "chkAEventLog=on", "oldDaysAEvents$txtCount=45", "chkAReportData=on", "oldDaysAReportData$txtCount=120", "btnStore=Store");
                b.Get("Cleanup.aspx");
                // Either order of the name and value attributes is accepted, since the regex
                // allows both.
                Assert.Matches("oldDaysAEvents\\$txtCount\"[^>]*value=\"45\"|value=\"45\"[^>]*oldDaysAEvents\\$txtCount\"", b.Html);
                // The report-data age is stored as a string in Settings.
                Assert.Equal("120", Browser.Scalar("SELECT Value FROM Settings WHERE Name = 'CleanUpReportDataOlderDays'"));
            }
        }

        [Fact]
        public void BatchWithFreeDocumentsGetsItsTasks()
        {
            int batchId = Stations.BatchWithFreeDocument();
            using (var b = new Browser())
            {
                b.Get("OutOfProcDocuments.aspx");
                Assert.Contains("Batches with free documents", b.Text);
                // Run starts processing the batches, and the timer is then posted back until the
                // completion text shows, at most 60 times.
                b.Post("btnRunArchive=Run");
                for (int i = 0; i < 60 && !b.Text.Contains("Processing of the batches is completed."); i++)
                    b.PostBack("ctl00$MonitoringContent$timerProgressBar");
                Assert.Contains("Processing of the batches is completed.", b.Text);
            }
            // Processing must leave exactly one task for the batch.
            Assert.Equal(1, Convert.ToInt32(Browser.Scalar("SELECT COUNT(*) FROM Tasks WHERE BatchId = @p0", batchId)));
        }

        [Fact]
        public void EventLogWriteModeIsChangedAndKept()
        {
            using (var b = new Browser())
            {
                try
                {
                    // The list posts back when it changes, so the new mode is set before the
                    // panel's Ok.
                    b.Get("EventLogWriteMode.aspx").PostBack("ModeList", "ModeList=EmptyEventTypes");
                    b.Post("btnPanelOk=Ok");
                    // This mode must be stored as "0x0".
                    Assert.Equal("0x0", Browser.Scalar("SELECT Value FROM Settings WHERE Name = 'EventLogWriteEventMode'"));
                    b.Get("EventLogWriteMode.aspx");
                    Assert.Contains("selected=\"selected\" value=\"EmptyEventTypes\"", b.Html);
                }
                finally
                {
                    // All event types is set again, so later tests write to the event log as
                    // before.
                    b.Get("EventLogWriteMode.aspx").PostBack("ModeList", "ModeList=AllEventTypes");
                    b.Post("btnPanelOk=Ok");
                }
            }
        }

        [Fact]
        public void MailServerSettingsAreStoredEncryptedAndSubscriptionsKept()
        {
            using (var b = new Browser())
            {
                // a repeated password that differs is refused
                b.Get("Notifications.aspx").Post("txtSmtpServer=127.0.0.1", "txtSMTPLogin=nobody", "txtSMTPPassword=secret", "txtSMTPPasswordRepeat=other", "btnStoreMailSettings=Store");
                // A repeated password that differs must be refused by a validator with this
                // message.
                Assert.Contains("The passwords differ", b.Errors);
                b.Get("Notifications.aspx").Post("txtSmtpServer=127.0.0.1", "txtSMTPPort=25", "txtSMTPLogin=mailer", "txtSMTPPassword=secret", "txtSMTPPasswordRepeat=secret", "btnStoreMailSettings=Store");
                // The stored login must not be the plain text, and decrypting it with the key must
                // give "mailer" back.
                string login = (string)Browser.Scalar("SELECT Value FROM Settings WHERE Name = 'SMTPLogin'");
                Assert.NotEqual("mailer", login);
                Assert.Equal("mailer", Utility.DecryptAES(login, "SMTP_CRYPTO_KEY_PLACEHOLDER"));
                b.Get("Notifications.aspx");
                // On reload, the page shows the decrypted login in its field.
                Assert.Matches("value=\"mailer\"", b.Html);

                // the licence-pages alert: a share over 100 is refused, then the administrator is subscribed
                b.PostBack("chkBoxLicenseNotification", "chkBoxLicenseNotification=on");
                // The first selection box in the notification user list is checked, and the
                // panel's Ok adds that user.
                string box = Regex.Match(b.Html, "name=\"([^\"]*LicensePercentNotifUsersList\\$selectedUsersView\\$ctl\\d+\\$chkSelected)\"").Groups[1].Value;
                b.Post(box + "=on", "LicensePercentNotifUsersList$btnPanelOk=Ok");
                // 150 percent must be refused. 20 percent is then stored as the string "20".
                b.Post("txtPagesPercent=150", "btnStore=Store");
                Assert.NotEmpty(b.Errors);
                b.Post("txtPagesPercent=20", "btnStore=Store");
                Assert.Equal("20", Browser.Scalar("SELECT Value FROM Settings WHERE Name = 'LicencePagesPercentNotification'"));
                // At least one subscription must exist for message type 2.
                Assert.True(Convert.ToInt32(Browser.Scalar("SELECT COUNT(*) FROM MessageSubscriptions WHERE TypeId = 2")) > 0);
                Assert.Equal("Licence pages are running low", Browser.Scalar("SELECT SubjectTemplate FROM MessageTypes WHERE Id = 2"));
            }
        }

        [Fact]
        public void DownloadsLeadToTheScanningStationInstallAndItsHelp()
        {
            using (var b = new Browser())
            {
                b.Get("Downloads.aspx");
                Assert.Contains("Help/English/webstations/monitoringconsole/scanstationreq.htm", b.Html);
                // The install button leads, through redirects, to the launcher manifest, whose
                // codebase names the executable.
                b.PostBack("btnInstall");
                Assert.EndsWith("ScanStationInstall/ScanStationFCLauncher.application", b.Url);
                Assert.Contains("codebase=\"ScanStationFCLauncher.exe\"", b.Html);
                // The executable and the install help page must both be served with 200.
                b.Get("ScanStationInstall/ScanStationFCLauncher.exe");
                Assert.Equal(HttpStatusCode.OK, b.Status);
                b.Get("Help/English/webstations/monitoringconsole/scanstationinstall.htm");
                Assert.Equal(HttpStatusCode.OK, b.Status);
            }
        }
    }
}
