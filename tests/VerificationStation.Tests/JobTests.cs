/*
 * Drives the web Verification station end to end through Browser, the way a user clicks through
 * it: log-on, project and role choice, queues, batch and document pages, dialogs that change a
 * batch, the verify page, e-forms and the monitoring console. Most tests first make their own
 * batch through Server.NewBatch, with a random name so it can be found among batches left by
 * earlier runs. They then check the result both in the page and through the application server
 * API. Postbacks are made by posting form fields and __EVENTTARGET values that regular expressions
 * pick out of the HTML.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Text.RegularExpressions;
using Xunit;

namespace VerificationStation.Tests
{
    /// <summary>The station's jobs as a user does them at /Verification/, against the application-server stand-in.</summary>
    public class JobTests
    {
        [Fact]
        public void LogOnWithWrongPasswordStaysOnTheLogOnPage()
        {
            var b = new Browser();
            b.Get("Login.aspx");
            // A failed log-on must answer on the log-on page itself with the message, without
            // moving on.
            b.Post(new Dictionary<string, string> { { "LoginTextBox", "verifier" }, { "PasswordTextBox", "wrong" }, { "LogOnButton", "Log on" } });
            Assert.Contains("Login.aspx", b.Url);
            Assert.Contains("The login or password is wrong.", b.Text);
        }

        [Fact]
        public void LogOnThenProjectAndRoleLeadToTheQueueList()
        {
            var b = new Browser();
            // With a null role, LogOn stops after posting the log-on form, so the test can inspect
            // the project and role lists itself.
            b.LogOn("verifier", null);
            // Opened with noRedirect=True, the same address that ChooseRole uses when the log-on
            // did not land on this page.
            b.Get("SelectProjectAndRole.aspx?noRedirect=True");
            Assert.NotNull(b.Option("ProjectComboBox", "Invoices"));
            Assert.NotNull(b.Option("RoleComboBox", "Data Verifier"));
            // Choosing the role must lead on to the queue list.
            b.ChooseRole("Data Verifier");
            Assert.Contains("QueueList.aspx", b.Url);
            // The queue list can come up without its table. Posting ShowTableButton as the event
            // target brings the table up before the asserts.
            if (!b.Text.Contains("All queues"))
                b.Post(new Dictionary<string, string> { { "__EVENTTARGET", "ShowTableButton" } });
            Assert.Contains("All queues", b.Text);
            Assert.Contains("Data Verification", b.Text);
        }

        [Fact]
        public void UserWithoutVerificationRoleHasNoProject()
        {
            var b = new Browser();
            b.Get("Login.aspx");
            // scanner has no verification role, so the log-on must stay on Login.aspx and show the
            // no-project message.
            b.Post(new Dictionary<string, string> { { "LoginTextBox", "scanner" }, { "PasswordTextBox", "scanner" }, { "LogOnButton", "Log on" } });
            Assert.Contains("Login.aspx", b.Url);
            Assert.Contains("No project is available to you.", b.Text);
        }

        [Fact]
        public void LanguageChoiceIsKept()
        {
            var b = new Browser();
            b.Get("Login.aspx");
            // Setting __EVENTTARGET to LanguageCombo triggers the list's change postback. The
            // fresh GET below carries only the cookies Browser kept, so a German choice there
            // shows that the choice outlived the request.
            b.Post(new Dictionary<string, string> { { "LanguageCombo", "de" }, { "__EVENTTARGET", "LanguageCombo" } });
            Assert.Equal("de", b.FormFields()["LanguageCombo"]);
            b.Get("Login.aspx");
            Assert.Equal("de", b.FormFields()["LanguageCombo"]);
        }

        [Fact]
        public void BatchListAndDocumentsShowTheSharedBatches()
        {
            // A random eight-character suffix keeps the name unique among batches from earlier
            // runs, so finding it in the page means this very batch was listed.
            string name = "Listed " + Guid.NewGuid().ToString("N").Substring(0, 8);
            int batchId = Server.NewBatch(name, 1);
            var b = new Browser().LogOn("verifier", "Verifier");
            b.Get("Batches.aspx");
            Assert.Contains("Batches.aspx", b.Url);
            Assert.Contains(name, b.Text);
            b.Get("Documents.aspx");
            Assert.Contains("Documents.aspx", b.Url);
        }

        [Fact]
        public void QueueExploreListsTheTasksAndOpensOne()
        {
            string name = "Queued " + Guid.NewGuid().ToString("N").Substring(0, 8);
            int batchId = Server.NewBatch(name, 1);
            var api = Server.Api("verifier");
            int session = api.OpenSessionEx(2, 12);                   // data verification passes the batch on to verification
            // The batch's first document gives the task that data verification works on.
            int dataTask = api.GetDocuments2(batchId).First().TaskId;
            // Opening and then closing the task is what moves the batch on, so it shows up in the
            // Verifier role's queue.
            Assert.True(api.OpenTask(session, dataTask));
            api.CloseTask(session, dataTask);
            api.CloseSession(session);
            var b = new Browser().LogOn("verifier", "Verifier");
            if (!b.Text.Contains("All queues"))
                b.Post(new Dictionary<string, string> { { "__EVENTTARGET", "ShowTableButton" } });
            // Takes the event target of the first link whose whole text is a number. The quotes
            // inside the __doPostBack call are HTML-encoded as &#39;, so the pattern matches them
            // in that form.
            string explore = Regex.Match(b.Html, "__doPostBack\\(&#39;([^&]*)&#39;,&#39;&#39;\\)\">\\d+</a>").Groups[1].Value;
            b.Post(new Dictionary<string, string> { { "__EVENTTARGET", explore } });
            Assert.Contains("Tasks.aspx?postponed=False", b.Url);
            // The explore address is kept so the test can come back to it after visiting another
            // queue.
            string explored = b.Url;
            // the stage ids of another queue (Exceptions) in the address: the title names that queue
            b.Get(Regex.Replace(explored, "ids=[^&]*", "ids=11"));
            Assert.Contains("Exceptions", Regex.Match(b.Html, "<title>(.*?)</title>", RegexOptions.Singleline).Groups[1].Value);
            b.Get(explored);
            // Finds the table row that holds this test's batch name, then its Open task link,
            // whose second group is the task id.
            var row = Regex.Matches(b.Html, "<tr.*?</tr>", RegexOptions.Singleline).Cast<Match>().First(r => r.Value.Contains(name)).Value;
            var open = Regex.Match(row, "__doPostBack\\(&#39;([^&]*)&#39;,&#39;&#39;\\)\">Open task (\\d+)</a>");
            b.Post(new Dictionary<string, string> { { "__EVENTTARGET", open.Groups[1].Value } });
            Assert.Contains("Verify.aspx?taskId=" + open.Groups[2].Value, b.Url);
            // The task id read from the link must belong to the batch created above.
            Assert.Equal(batchId, api.GetTaskInfoExt(int.Parse(open.Groups[2].Value)).BatchId);
        }

        [Fact]
        public void BatchAndDocumentPropertiesShowTheBatch()
        {
            string name = "Props " + Guid.NewGuid().ToString("N").Substring(0, 8);
            // Two documents, each given one page by NewBatch, hence the text "2 documents, 2
            // pages".
            int batchId = Server.NewBatch(name, 2);
            int documentId = Server.Api("verifier").GetDocuments2(batchId).First().Id;
            var b = new Browser().LogOn("verifier", "Verifier");
            b.Get("BatchPropertiesPage.aspx?batchId=" + batchId);
            Assert.Contains(name, b.Text);
            Assert.Contains("2 documents, 2 pages", b.Text);
            Assert.Contains("Supplier", b.Text);
            b.Get("DocumentPropertiesPage.aspx?documentId=" + documentId);
            // The document page is reached by the id of the batch's first document, read from the
            // API.
            Assert.Contains("Document ID " + documentId, b.Text);
        }

        [Fact]
        public void ChangePriorityDialogChangesTheBatchPriority()
        {
            int batchId = Server.NewBatch("Priority " + Guid.NewGuid().ToString("N").Substring(0, 8), 1);
            var b = new Browser().LogOn("verifier", "Verifier");
            b.Get("ChangePriority.aspx?type=batch&ids=" + batchId);
            // The OK button's name is read from the submit input whose value is OK, instead of
            // being written out.
            string ok = Regex.Match(b.Html, "<input type=\"submit\" name=\"([^\"]*)\" value=\"OK\"").Groups[1].Value;
            b.Post(new Dictionary<string, string> { { "PriorityList", "-2" }, { ok, "OK" } });
            // The test treats $(closeByOk) in the response as the sign that the dialog closed
            // through OK. The priority is then read back from the server.
            Assert.Contains("$(closeByOk)", b.Html);
            Assert.Equal(-2, Server.Api("verifier").GetBatch(batchId).Priority);
        }

        [Fact]
        public void SendToExceptionsMovesTheBatch()
        {
            int batchId = Server.NewBatch("Exceptions " + Guid.NewGuid().ToString("N").Substring(0, 8), 1);
            var b = new Browser().LogOn("verifier", "Verifier");
            b.Get("SendToExceptions.aspx?type=batch&ids=" + batchId);
            b.Post(new Dictionary<string, string> { { "CommentTextBox", "unreadable" }, { "OkButton", "OK" } });
            Assert.Contains("$(closeByOk)", b.Html);
            // After sending to exceptions, the batch's stage external id must be 1000, the same
            // value the SendToStage test posts for its Exceptions option.
            Assert.Equal(1000, Server.Api("verifier").GetDetailedBatch2(batchId).StageExternalId);
        }

        [Fact]
        public void SendToStageOffersTheStageExitsAndSendsTheBatch()
        {
            int batchId = Server.NewBatch("Stage " + Guid.NewGuid().ToString("N").Substring(0, 8), 1);
            var b = new Browser().LogOn("verifier", "Verifier");
            b.Get("SendToStage.aspx?type=batch&ids=" + batchId);
            Assert.NotNull(b.Option("StageListBox", "Exceptions"));
            // 1000 is posted as the Exceptions choice, so this moves the batch just as
            // SendToExceptions does.
            b.Post(new Dictionary<string, string> { { "StageListBox", "1000" }, { "OkButton", "OK" } });
            Assert.Contains("$(closeByOk)", b.Html);
            Assert.Equal(1000, Server.Api("verifier").GetDetailedBatch2(batchId).StageExternalId);
        }

        [Fact]
        public void VerifyPageHandsTheTaskToTheApplication()
        {
            int batchId = Server.NewBatch("Verify " + Guid.NewGuid().ToString("N").Substring(0, 8), 1);
            int taskId = Server.Api("verifier").GetDocuments2(batchId).First().TaskId;
            var b = new Browser().LogOn("verifier", "Data Verifier");
            b.Get("Verify.aspx?taskId=" + taskId);
            Assert.Contains("Verify.aspx", b.Url);
            // The page hands the task to the client application through attributes of its body
            // element. The test expects the task id, project 1 and, for Data Verifier, role 2.
            Assert.Equal(taskId.ToString(), b.BodyAttribute("taskId"));
            Assert.Equal("1", b.BodyAttribute("projectId"));
            Assert.Equal("2", b.BodyAttribute("userRole"));
        }

        [Fact]
        public void ServerActionChecksTheBatchThroughARequest()
        {
            int batchId = Server.NewBatch("Check " + Guid.NewGuid().ToString("N").Substring(0, 8), 1);
            var api = Server.Api("verifier");
            int session = api.OpenSessionEx(3, 12);
            var b = new Browser().LogOn("verifier", "Verifier");
            // The argument is the session id, 0 and the batch id, separated by spaces.
            // ServerAction answers with a form whose attributes carry the request id and status.
            b.PostRaw("ServerAction.aspx", "type=CheckErrorsForBatch&argument=" + session + " 0 " + batchId);
            string form = Regex.Match(b.Html, "<form[^>]*>").Value;
            Assert.True(int.Parse(Browser.Attr(form, "requestId")) > 0);
            Assert.Equal("2", Browser.Attr(form, "requestStatus"));
            api.CloseSession(session);
        }

        [Fact]
        public void SaveAttachmentDownloadsTheBatchAttachment()
        {
            int batchId = Server.NewBatch("Attachment " + Guid.NewGuid().ToString("N").Substring(0, 8), 1);
            var api = Server.Api("verifier");
            int session = api.OpenSessionEx(3, 12);
            // The attachment is stored under type 11 with the batch id in both id places. The
            // download below asks for type 11 with documentId and pageId 0.
            api.SaveAttachment(session, 11, batchId, batchId, 1, new Torlatix.WelleLia.WebStations.ApplicationServerApi.File { Name = "note.txt", Bytes = System.Text.Encoding.ASCII.GetBytes("attached") });
            api.CloseSession(session);
            var b = new Browser().LogOn("verifier", "Verifier");
            b.Get("SaveAttachment.aspx?type=11&documentId=0&pageId=0&name=note.txt&batchId=" + batchId);
            // The response body is the file's raw bytes, so Html holds exactly the text that was
            // stored.
            Assert.Equal("attached", b.Html);
        }

        [Fact]
        public void CloseSessionHandlerEndsTheSession()
        {
            var api = Server.Api("verifier");
            int session = api.OpenSessionEx(3, 12);
            var b = new Browser().LogOn("verifier", "Verifier");
            // The handler ends the session given in id, so the API no longer finds it.
            // UpdateAuthTicket must still answer 200 afterwards, which shows the site log-on
            // outlives that session.
            b.Get("CloseSessionHandler.ashx?id=" + session);
            Assert.False(api.IsSessionExists(session));
            b.Get("UpdateAuthTicket.ashx");
            Assert.Equal(200, b.Status);
        }

        [Fact]
        public void EFormIsMadeForTheChosenTemplate()
        {
            var b = new Browser();
            // EForm=True on the log-on page leads to template selection instead of role selection.
            b.Get("Login.aspx?EForm=True");
            b.Post(new Dictionary<string, string> { { "LoginTextBox", "scanner" }, { "PasswordTextBox", "scanner" }, { "LogOnButton", "Log on" } });
            b.Get("SelectProjectAndTemplate.aspx?noRedirect=True");
            Assert.NotNull(b.Option("TemplateComboBox", "Contract"));
            // Select is posted with the form's current template choice. The test only checks that
            // Contract is offered.
            b.Post(new Dictionary<string, string> { { "SelectButton", "Select" } });
            Assert.Contains("EFormTask.aspx", b.Url);
            if (b.Html.Contains("name=\"GetTaskButton\""))    // the e-form of an earlier run waits at verification
                b.Post(new Dictionary<string, string> { { "GetTaskButton", "Get task" } });
            else                                                // made from the template, its task opens at once
                b.Post(new Dictionary<string, string> { { "CreateTaskButton", "Create task" } });
            Assert.Contains("Verify.aspx?EForm=true&taskId=", b.Url);
            // needEForm marks the page as an e-form task, and no "Generating" text may be left
            // once the task has opened.
            Assert.Contains("needEForm=\"true\"", b.Html);
            Assert.DoesNotContain("Generating", b.Text);
        }

        [Fact]
        public void ConsoleOpensForTheAdministratorAfterTheStation()
        {
            // The Administrator's password differs from the login, so it is given explicitly.
            var b = new Browser().LogOn("Administrator", "Verifier", password: "admin");
            Assert.Contains("QueueList.aspx", b.Url);
            // The console is reached with Basic credentials instead of the station's log-on form,
            // so a fresh Browser sends them with every request.
            var console = new Browser { Credentials = new NetworkCredential("Administrator", "admin") };
            console.Get("/Monitoring/Summary.aspx");     // the console reads the project the station chose from the same settings
            Assert.Contains("Productivity", console.Text);
            console.Get("/Monitoring/UsersPrincipal.aspx");
            Assert.Contains("UsersPrincipal.aspx", console.Url);
            Assert.Contains("Verification Operator", console.Text);
        }

        [Fact]
        public void EFormTaskIsMadeAfterABatchAtTheCaptureStation()
        {
            var api = Server.Api("scanner");
            api.SetSettingValue(api.AddUserIfNotExist(), 1, 0, "WebFOCreatingBatchDescs", "");     // no batch in creation yet
            var b = new Browser();
            b.Get("/Capture/Login.aspx");
            b.Post(new Dictionary<string, string> { { "LoginTextBox", "scanner" }, { "PasswordTextBox", "scanner" }, { "LogOnButton", "Log On" } });
            // The capture station may ask for the EULA first. The accept button's name is read
            // from the page.
            if (b.Url.Contains("EULAPage.aspx"))
                b.Post(new Dictionary<string, string> { { Regex.Match(b.Html, "name=\"([^\"]*)\" value=\"Accept the EULA\"").Groups[1].Value, "Accept the EULA" } });
            b.Get("/Capture/SelectProjectPage.aspx");
            // WithoutScanning, then the Invoices project link, then batch type 1 and Create follow
            // the capture pages' own postbacks. Digits in BatchIdLabel show that the batch was
            // made.
            b.Post(new Dictionary<string, string> { { "pluginCombo", "WithoutScanning" }, { "__EVENTTARGET", "pluginCombo" } });
            b.Post(new Dictionary<string, string> { { "__EVENTTARGET", Regex.Match(b.Html, "__doPostBack\\(&#39;([^&]*)&#39;[^>]*>Invoices</a>").Groups[1].Value } });
            b.Get("/Capture/Scanning.aspx");
            b.Post(new Dictionary<string, string> { { "batchTypeList", "1" }, { "__EVENTTARGET", "batchTypeList" } });
            b.Post(new Dictionary<string, string> { { "batchTypeList", "1" }, { Regex.Match(b.Html, "name=\"([^\"]*CreateButton)\"").Groups[1].Value, "Create" } });
            Assert.Matches("id=\"BatchIdLabel\"[^>]*>\\d+<", b.Html);

            // The same Browser now logs on at the verification station with the EForm query,
            // keeping the cookies from the capture log-on.
            b.LogOn("scanner", null, "?EForm=True");
            b.Get("SelectProjectAndTemplate.aspx?noRedirect=True");
            b.Post(new Dictionary<string, string> { { "SelectButton", "Select" } });
            Assert.Contains("EFormTask.aspx", b.Url);
            if (b.Html.Contains("name=\"GetTaskButton\""))
                b.Post(new Dictionary<string, string> { { "GetTaskButton", "Get task" } });
            else
                b.Post(new Dictionary<string, string> { { "CreateTaskButton", "Create task" } });
            Assert.Contains("Verify.aspx?EForm=true&taskId=", b.Url);
        }

        [Fact]
        public void PersonalPageLinkSignsInAtTheStation()
        {
            var api = Server.Api("verifier");
            api.SetSettingValue(api.AddUserIfNotExist(), 0, 0, "CurrentVerificationUserRole", "");   // no role chosen before
            var b = new Browser();
            b.Get("/Login/Login.aspx");
            b.Post(new Dictionary<string, string> { { "LoginTextBox", "verifier" }, { "PasswordTextBox", "verifier" }, { "LogOnButton", "Log On" } });
            // Follows the personal page's link to the web Verification Station. With no role
            // stored, it must land on project and role selection.
            b.Post(new Dictionary<string, string> { { "__EVENTTARGET", Regex.Match(b.Html, "__doPostBack\\(&#39;([^&]*)&#39;[^>]*>Verification Station \\(web\\)</a>").Groups[1].Value } });
            Assert.Contains("/Verification/SelectProjectAndRole.aspx", b.Url);
            Assert.NotNull(b.Option("RoleComboBox", "Verifier"));
        }

        [Fact]
        public void PagesWithoutSignInRedirectAndErrorPagesShow()
        {
            var b = new Browser();
            // Without a log-on, the queue list sends the browser to Login.aspx.
            b.Get("QueueList.aspx");
            Assert.Contains("Login.aspx", b.Url);
            b.Get("PageNotFound.aspx");
            Assert.Contains("was not found", b.Text);
            b.Get("RestartBrowser.aspx");
            Assert.Contains("The browser must be restarted.", b.Text);
            b.Get("UpgradeSilverlight.aspx");
            Assert.Contains("newer Microsoft Silverlight", b.Text);
        }

        [Fact]
        public void ErrorInAHandlerWithoutSessionShowsTheErrorPage()
        {
            var b = new Browser();
            // id=x is not a number and there is no log-on; the handler's failure must end on the
            // error page.
            b.Get("CloseSessionHandler.ashx?id=x");
            Assert.Contains("An error has occurred.", b.Text);
        }
    }
}
