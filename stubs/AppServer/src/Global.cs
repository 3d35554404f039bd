// Part of the application-server stand-in: start-up (store creation) and the authentication of every call.
// A call is authenticated by the log-on ticket cookie WelleLiaTmpPrn (or WelleLiaCustomAuthTicket) that this
// server issued, or by HTTP Basic credentials checked against the store's users (the ticket cookie is issued then);
// otherwise it gets 401 with a Basic challenge, so the callers' proxies send their credentials. The account
// service (AuthService.asmx) and service descriptions (GET) are open.
using System;
using System.Security.Cryptography;
using System.Security.Principal;
using System.Text;
using System.Web;

namespace AppServer
{
    public class Global : HttpApplication
    {
        public const string TicketCookie = "WelleLiaTmpPrn";
        public const string CustomTicketCookie = "WelleLiaCustomAuthTicket";
        static readonly TimeSpan TicketLifetime = TimeSpan.FromHours(12);

        protected void Application_Start(object sender, EventArgs e)
        {
            Store.EnsureCreated();
        }

        protected void Application_AuthenticateRequest(object sender, EventArgs e)
        {
            Store.EnsureCreated();
            HttpRequest req = Request;
            string file = VirtualPathUtility.GetFileName(req.FilePath) ?? "";
            if (file.Equals("AuthService.asmx", StringComparison.OrdinalIgnoreCase) || req.HttpMethod == "GET" && file.EndsWith(".asmx", StringComparison.OrdinalIgnoreCase))
                return;
            int userId = UserFromTicket(req.Cookies[TicketCookie]) ?? UserFromTicket(req.Cookies[CustomTicketCookie]) ?? 0;
            if (userId == 0)
            {
                userId = UserFromBasic(req.Headers["Authorization"]);
                if (userId != 0) IssueTicket(userId);
            }
            if (userId == 0)
            {
                Response.StatusCode = 401;
                Response.AddHeader("WWW-Authenticate", "Basic realm=\"WelleLia\"");
                Response.Write("Unauthorized");
                CompleteRequest();
                return;
            }
            Context.Items["UserId"] = userId;
            Context.User = new GenericPrincipal(new GenericIdentity(Store.Scalar<string>("SELECT Name FROM Users WHERE Id=@p0", userId), "Basic"), new string[0]);
        }

        static int? UserFromTicket(HttpCookie cookie)
        {
            if (cookie == null || string.IsNullOrEmpty(cookie.Value)) return null;
            int id = Store.Scalar<int>("SELECT UserId FROM AuthTickets WHERE Ticket=@p0 AND Expires>@p1", cookie.Value, Store.Now);
            if (id == 0) return null;
            // each use keeps the ticket alive
            Store.Exec("UPDATE AuthTickets SET Expires=@p1 WHERE Ticket=@p0", cookie.Value, DateTime.UtcNow.Add(TicketLifetime).ToFileTimeUtc());
            return id;
        }

        static int UserFromBasic(string header)
        {
            if (header == null || !header.StartsWith("Basic ", StringComparison.OrdinalIgnoreCase)) return 0;
            string pair;
            try { pair = Encoding.UTF8.GetString(Convert.FromBase64String(header.Substring(6).Trim())); }
            catch (FormatException) { return 0; }
            int colon = pair.IndexOf(':');
            if (colon < 0) return 0;
            string name = pair.Substring(0, colon), password = pair.Substring(colon + 1);
            int slash = name.IndexOf('\\');
            if (slash >= 0) name = name.Substring(slash + 1);
            return CheckPassword(name, password);
        }

        /// <summary>The user's id when the password (or its hash) is right and the account is enabled, else 0.</summary>
        public static int CheckPassword(string name, string password)
        {
            var u = Store.One("SELECT Id, PasswordHash FROM Users WHERE Name=@p0 AND IsDisabled=0",
                r => new { Id = r.I("Id"), Hash = r.S("PasswordHash") }, name);
            if (u == null || password == null) return 0;
            return string.Equals(u.Hash, PasswordHash(password), StringComparison.OrdinalIgnoreCase)
                || string.Equals(u.Hash, password, StringComparison.OrdinalIgnoreCase) && password.Length == 40 ? u.Id : 0;
        }

        /// <summary>Hex SHA-1 of the UTF-16 password, the form the console (013) keeps in the users table.</summary>
        public static string PasswordHash(string password)
        {
            using (var sha = SHA1.Create())
                return BitConverter.ToString(sha.ComputeHash(Encoding.Unicode.GetBytes(password))).Replace("-", "");
        }

        void IssueTicket(int userId)
        {
            string ticket = Guid.NewGuid().ToString("N");
            Store.Exec("INSERT INTO AuthTickets (Ticket, UserId, Expires) VALUES (@p0,@p1,@p2)", ticket, userId, DateTime.UtcNow.Add(TicketLifetime).ToFileTimeUtc());
            Response.Cookies.Add(new HttpCookie(TicketCookie, ticket) { Path = "/" });
        }

        /// <summary>The authenticated caller of the current request.</summary>
        public static int CurrentUserId
        {
            get { object o = HttpContext.Current.Items["UserId"]; return o == null ? 0 : (int)o; }
        }
    }
}
