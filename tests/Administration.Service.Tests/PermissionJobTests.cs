/*
 * Permission tests drive the console as an administrator would, through the pages only.
 * Administrator first gives user 1 a role for all projects, so project-bound pages open. Each test
 * then fills forms with Browser.Post and PostBack and checks the stored rows with Browser.Scalar.
 * Unique gives every created login, group or request text a fresh suffix, so repeated runs do not
 * collide with rows left behind.
 */
using System;
using System.Linq;
using System.Net;
using System.Text.RegularExpressions;
using Xunit;

namespace Administration.Service.Tests
{
    /// <summary>The Permissions menu's jobs, as an administrator does them in the running console.</summary>
    public class PermissionJobTests
    {
        /// <summary>The administrator gives himself the monitoring role (the role of every project-bound page) on
        /// his user page: the tab of the role, its one box for all projects, Save.</summary>
        static Browser Administrator()
        {
            var b = new Browser();
            b.Get("UserPrincipal.aspx?Id=1");
            // Role tabs are link buttons whose ids hold a ctl index. The capture is the index of
            // the tab whose text is "Monitoring Operator", and it is turned into the tab's
            // postback name roleList$ctlNN$lbtnRole.
            string tab = Regex.Match(b.Html, "id=\"[^\"]*_(ctl\\d+)_lbtnRole\"[^>]*>Monitoring Operator<").Groups[1].Value;
            b.PostBack("roleList$" + tab + "$lbtnRole");
            // The all-projects box is named in its id form. No name attribute matches it, so Post
            // sends it exactly as written, together with Save.
            b.PostBack("btnSave", "ctl00_MonitoringContent_Roles_tvProjects_cs_0=on");
            return b;
        }

        static string Unique(string name)
        {
            // The suffix is the first six hex digits of a new GUID, so "clerk" becomes, for
            // example, "clerk3f9a1c".
            return name + Guid.NewGuid().ToString("N").Substring(0, 6);
        }

        [Fact]
        public void AdministratorGrantsHimselfTheMonitoringRole()
        {
            using (var b = Administrator())
            {
                // A successful save redirects from the user page to the users list, and send
                // follows the redirect, so Url shows the list.
                Assert.EndsWith("UsersPrincipal.aspx", b.Url);
                // Exactly one permission row must exist for principal 1 with no project.
                Assert.Equal(1, Convert.ToInt32(Browser.Scalar("SELECT COUNT(*) FROM AllPermissions WHERE PrincipalId = 1 AND RoleType = 9 AND ProjectId IS NULL")));
                b.Get("PermissionsRequests.aspx");
                Assert.DoesNotContain("You have no permission", b.Text);
            }
        }

        [Fact]
        public void UserIsAddedGivenARoleMailedANewPasswordAndDeleted()
        {
            string login = Unique("clerk");
            using (var b = Administrator())
            {
                // The mail server is stored first, before any step of the test queues a message.
                b.Get("Notifications.aspx").Post("txtSmtpServer=127.0.0.1", "txtSMTPPort=25", "btnStoreMailSettings=Store");

                // a login that is taken and an e-mail address that is none
                b.Get("UserPrincipal.aspx").PostBack("btnSave", "txtUserName=scanner", "txtFullName=Clerk", "txtEmail=clerk.example");
                // Two validators must show: one for the login taken by the user "scanner", and one
                // for the address without "@".
                Assert.Equal(2, b.Errors.Length);

                // a new user with the scanning role for the first batch type of the project
                b.PostBack("btnSave", "txtUserName=" + login, "txtFullName=Clerk One", "txtEmail=clerk@example.org", "ctl00_MonitoringContent_Roles_tvProjects_cs_0_0=on");
                Assert.EndsWith("UsersPrincipal.aspx", b.Url);
                int id = Convert.ToInt32(Browser.Scalar("SELECT Id FROM Users WHERE Name = @p0", login));
                Assert.Equal(1, Convert.ToInt32(Browser.Scalar("SELECT COUNT(*) FROM UserRoles ur JOIN Roles r ON r.Id = ur.RoleId WHERE ur.UserId = @p0 AND r.Type = 1", id)));
                // Saving the new user must queue exactly one message for that user.
                Assert.Equal(1, Convert.ToInt32(Browser.Scalar("SELECT COUNT(*) FROM MessageQueue WHERE PrincipalId = @p0", id)));

                b.Get("UsersPrincipal.aspx").Post("txtName=" + login, "btnSeek=Seek");
                Assert.Contains("Clerk One", b.Text);

                // the new password goes to the mail queue; the user logs on with it
                b.Get("UserPrincipal.aspx?Id=" + id).Post("btnResetPassword=Reset");
                // The newest queued body is the reset mail. Its password is decoded as HTML,
                // because the body may hold entities.
                string body = (string)Browser.Scalar("SELECT Body FROM MessageQueue WHERE PrincipalId = @p0 ORDER BY Id DESC LIMIT 1", id);
                string password = WebUtility.HtmlDecode(Regex.Match(body, "New password is: (\\S+)").Groups[1].Value);
                // The second browser logs on with the mailed password. Anything but 401 counts as
                // a successful logon.
                using (var user = new Browser(login, password))
                    Assert.NotEqual(HttpStatusCode.Unauthorized, user.Get("Summary.aspx").Status);

                b.Get("UsersPrincipal.aspx");
                // The tempered part (?:(?!chkDelete).)* stops the match from reaching past another
                // row's box. That ties the captured box to the row whose link holds this user's
                // id.
                string box = Regex.Match(b.Html, "name=\"([^\"]*usersView\\$ctl\\d+\\$chkDelete)\"(?:(?!chkDelete).)*UserPrincipal.aspx\\?Id=" + id + "\"", RegexOptions.Singleline).Groups[1].Value;
                b.Post(box + "=on", "btnDelete=Delete");
                // Null means the Users row is gone.
                Assert.Null(Browser.Scalar("SELECT Id FROM Users WHERE Name = @p0", login));
            }
        }

        [Fact]
        public void NewUserGivenTheAdministratorRoleOpensTheConsole()
        {
            string login = Unique("chief");
            // This test starts from a plain Browser and does not call Administrator, so the
            // Administrator tab is found the same way on the new-user page.
            using (var b = new Browser())
            {
                b.Get("Notifications.aspx").Post("txtSmtpServer=127.0.0.1", "txtSMTPPort=25", "btnStoreMailSettings=Store");
                b.Get("UserPrincipal.aspx");
                string tab = Regex.Match(b.Html, "id=\"[^\"]*_(ctl\\d+)_lbtnRole\"[^>]*>Administrator<").Groups[1].Value;
                b.PostBack("roleList$" + tab + "$lbtnRole");
                b.PostBack("btnSave", "txtUserName=" + login, "txtFullName=Chief", "txtEmail=chief@example.org", "ctl00_MonitoringContent_Roles_tvProjects_cs_0=on");
                int id = Convert.ToInt32(Browser.Scalar("SELECT Id FROM Users WHERE Name = @p0", login));
                // The new user must hold one permission with no project, of the type this test
                // checks.
                Assert.Equal(1, Convert.ToInt32(Browser.Scalar("SELECT COUNT(*) FROM AllPermissions WHERE PrincipalId = @p0 AND RoleType = 10 AND ProjectId IS NULL", id)));
                string body = (string)Browser.Scalar("SELECT Body FROM MessageQueue WHERE PrincipalId = @p0 ORDER BY Id DESC LIMIT 1", id);
                using (var chief = new Browser(login, WebUtility.HtmlDecode(Regex.Match(body, "New password is: (\\S+)").Groups[1].Value)))
                    Assert.DoesNotContain("Access denied", chief.Get("UsersPrincipal.aspx").Text);
            }
        }

        [Fact]
        public void GroupIsAddedWithAMemberAndDeleted()
        {
            string name = Unique("Clerks");
            using (var b = Administrator())
            {
                // An empty name must be refused by a validator.
                b.Get("GroupPrincipal.aspx").PostBack("btnSave", "txtUserName=");
                Assert.NotEmpty(b.Errors);

                // The lazy match takes the first chkSelected box that comes before the text
                // "scanner" with no other box in between. That is the selection box on the scanner
                // user's row.
                string scanner = Regex.Match(b.Html, "name=\"([^\"]*Users\\$selectedUsersView\\$ctl\\d+\\$chkSelected)\"(?:(?!chkSelected).)*?>scanner<", RegexOptions.Singleline).Groups[1].Value;
                // Name, full name and the selected member go in one post with the panel's Ok
                // button.
                b.Post("txtUserName=" + name, "txtFullName=Clerk group", scanner + "=on", "Users$btnPanelOk=Ok");
                // with the scanning role for the first batch type of the project
                b.PostBack("btnSave", "ctl00_MonitoringContent_Roles_tvProjects_cs_0_0=on");
                Assert.EndsWith("GroupsPrincipal.aspx", b.Url);
                int id = Convert.ToInt32(Browser.Scalar("SELECT Id FROM Groups WHERE Name = @p0", name));
                // The group must end up with one permission row that has a project.
                Assert.Equal(1, Convert.ToInt32(Browser.Scalar("SELECT COUNT(*) FROM Permissions WHERE PrincipalId = @p0 AND RoleType = 1 AND ProjectId IS NOT NULL", id)));
                Assert.Equal("scanner", Browser.Scalar("SELECT u.Name FROM GroupMembers gm JOIN Users u ON u.Id = gm.PrincipalId WHERE gm.GroupId = @p0", id));

                // The same name in lower case must be refused, so names are compared here without
                // regard to case.
                b.Get("GroupPrincipal.aspx").PostBack("btnSave", "txtUserName=" + name.ToLowerInvariant());
                Assert.NotEmpty(b.Errors);

                b.Get("GroupsPrincipal.aspx").Post("txtName=" + name, "btnSeek=Search");
                // The search leaves only the group just made, so the first delete box on the page
                // is its box.
                string box = Regex.Match(b.Html, "name=\"([^\"]*groupsView\\$ctl\\d+\\$chkDelete)\"").Groups[1].Value;
                b.Post(box + "=on", "btnDelete=Delete");
                Assert.Null(Browser.Scalar("SELECT Id FROM Groups WHERE Name = @p0", name));
            }
        }

        [Fact]
        public void PermissionRequestIsListedAndMarkedProcessed()
        {
            // The text ends with a fresh suffix, so this run's request can be told apart from
            // earlier ones on the list.
            string text = Unique("Please let me verify contracts ");
            Stations.RequestPermissions("verifier", text);
            using (var b = Administrator())
            {
                b.Get("PermissionsRequests.aspx");
                Assert.Contains(text, b.Text);
                // The capture is the name of the first Process button after the request's text,
                // which is that request's button.
                string button = Regex.Match(b.Html, Regex.Escape(text) + "(?:(?!btnProcess).)*name=\"([^\"]*btnProcess)\"", RegexOptions.Singleline).Groups[1].Value;
                b.Post(button + "=Process");
                Assert.Equal(1, Convert.ToInt32(Browser.Scalar("SELECT IsProcessed FROM PermissionRequests WHERE Text = @p0", text)));
                // Once a request is processed, it leaves the list.
                Assert.DoesNotContain(text, b.Text);
            }
        }
    }
}
