/*
 * Runs the account site's path through the auth service. A user name made unique by the clock's
 * ticks is first absent, then created, found and read back. A second creation is refused. The user
 * logs on only with the right password and changes it only with the old one. The station API then
 * accepts the new password and finds the same id. A permission request is stored and listed, and
 * the seeded scanner's roles include front office on Invoices.
 */
using System;
using Xunit;

namespace AppServer.Tests
{
    /// <summary>The account site's jobs through 011's auth-service proxy.</summary>
    public class AuthServiceTests
    {
        [Fact]
        public void ANewUserIsFoundAndLogsOnAndAWrongPasswordIsRefused()
        {
            var auth = Server.Auth();
            string name = "user" + DateTime.Now.Ticks;
            Assert.True(auth.FindUser(name) <= 0);
            int id = auth.CreateUser(name, "New User", "secret", "new@localhost");
            Assert.True(id > 0);
            Assert.Equal(id, auth.FindUser(name));
            Assert.Equal("New User", auth.GetUser(name).FullName);
            Assert.True(auth.CreateUser(name, "Again", "x", "") <= 0);
            Assert.True(auth.ValidateUser(name, "secret"));
            Assert.False(auth.ValidateUser(name, "wrong"));
            Assert.False(auth.ChangePassword(name, "wrong", "other"));
            Assert.True(auth.ChangePassword(name, "secret", "other"));
            Assert.Equal(id, Server.Api(name, "other").AddUserIfNotExist());
            Assert.True(auth.CreatePermissionRequest(name, "Please let me scan"));
            Assert.Equal("Please let me scan", Assert.Single(auth.GetUserRequests(name)).Text);
            Assert.Contains(auth.GetUserPermissions("scanner"), p => p.RoleType == 13 && p.ProjectName == "Invoices");
        }
    }
}
