// Stand-in for IIS Windows authentication, which can't be had here: an HTTP module that sets the
// request's user from HTTP Basic credentials, checked by the application-server stand-in's account
// service (ValidateUser), or from the application server's log-on ticket cookie WelleLiaTmpPrn, whose user the
// server's API names (AddUserIfNotExist, GetUser; appSetting "BasicAuthentication.ApiUrl"). A request without
// valid credentials gets 401 with a Basic challenge, so the browser asks for the user name and password. web.config:
//   <httpModules><add name="BasicAuthentication" type="WindowsAuthenticationStandIn.BasicAuthenticationModule, WindowsAuthenticationStandIn"/></httpModules>
//   appSetting "BasicAuthentication.ValidateUrl": the account service (default below, on this machine).
using System;
using System.Collections.Concurrent;
using System.Configuration;
using System.IO;
using System.Net;
using System.Security.Principal;
using System.Text;
using System.Web;
using System.Xml;

namespace WindowsAuthenticationStandIn
{
    public class BasicAuthenticationModule : IHttpModule
    {
        private const string DefaultValidateUrl = "http://127.0.0.1/WelleLia11/Server/AuthService.dll?Handler=AuthService";
        private static readonly ConcurrentDictionary<string, DateTime> _valid = new ConcurrentDictionary<string, DateTime>();
        private const string DefaultApiUrl = "http://127.0.0.1/WelleLia11/Server/WebServices.dll?Handler=Version2";
        private const string TicketCookie = "WelleLiaTmpPrn";
        private static readonly ConcurrentDictionary<string, Tuple<string, DateTime>> _tickets = new ConcurrentDictionary<string, Tuple<string, DateTime>>();
        private static readonly TimeSpan CacheTime = TimeSpan.FromMinutes(5);

        public void Init(HttpApplication application)
        {
            application.AuthenticateRequest += onAuthenticateRequest;
            application.EndRequest += onEndRequest;
        }

        public void Dispose()
        {
        }

        private static void onAuthenticateRequest(object sender, EventArgs e)
        {
            HttpApplication app = (HttpApplication)sender;
            string user, password;
            if ((!ParseBasic(app.Request.Headers["Authorization"], out user, out password) || !isValid(user, password)) &&
                (user = userOfTicket(app.Request.Cookies[TicketCookie])) == null)
            {
                app.Response.StatusCode = 401;
                app.Response.Write("Unauthorized");
                app.CompleteRequest();
                return;
            }
            // a Windows identity, as IIS Windows authentication gives (the console's DB-connection page asks for one)
            app.Context.User = new GenericPrincipal(new BasicWindowsIdentity(user), new string[0]);
        }

        private static void onEndRequest(object sender, EventArgs e)
        {
            HttpApplication app = (HttpApplication)sender;
            if (app.Response.StatusCode == 401)
                app.Response.AppendHeader("WWW-Authenticate", "Basic realm=\"WelleLia\"");
        }

        /// <summary>Splits a Basic authorization header into user name and password.</summary>
        public static bool ParseBasic(string header, out string user, out string password)
        {
            user = password = null;
            if (header == null || !header.StartsWith("Basic ", StringComparison.OrdinalIgnoreCase))
                return false;
            string pair;
            try
            {
                pair = Encoding.UTF8.GetString(Convert.FromBase64String(header.Substring(6).Trim()));
            }
            catch (FormatException)
            {
                return false;
            }
            int colon = pair.IndexOf(':');
            if (colon <= 0)
                return false;
            user = pair.Substring(0, colon);
            password = pair.Substring(colon + 1);
            return true;
        }

        private static bool isValid(string user, string password)
        {
            string key = user + "\n" + password;
            DateTime until;
            if (_valid.TryGetValue(key, out until) && until > DateTime.UtcNow)
                return true;
            string name = user.Contains("\\") ? user.Substring(user.IndexOf('\\') + 1) : user;
            bool ok = validateUser(name, password);
            if (ok)
                _valid[key] = DateTime.UtcNow.Add(CacheTime);
            return ok;
        }

        /// <summary>Calls ValidateUser(userName, passwordHash) of the account service (SOAP 1.1).</summary>
        private static bool validateUser(string name, string password)
        {
            string url = ConfigurationManager.AppSettings["BasicAuthentication.ValidateUrl"] ?? DefaultValidateUrl;
            string body = "<?xml version=\"1.0\" encoding=\"utf-8\"?>" +
                "<soap:Envelope xmlns:soap=\"http://schemas.xmlsoap.org/soap/envelope/\"><soap:Body>" +
                "<ValidateUser xmlns=\"urn:WelleLiaAuthService\"><userName>" + SecurityElementEscape(name) + "</userName>" +
                "<passwordHash>" + SecurityElementEscape(password) + "</passwordHash></ValidateUser></soap:Body></soap:Envelope>";
            HttpWebRequest request = (HttpWebRequest)WebRequest.Create(url);
            request.Method = "POST";
            request.ContentType = "text/xml; charset=utf-8";
            request.Headers["SOAPAction"] = "\"#ValidateUser\"";
            byte[] data = Encoding.UTF8.GetBytes(body);
            try
            {
                using (Stream s = request.GetRequestStream())
                    s.Write(data, 0, data.Length);
                using (WebResponse response = request.GetResponse())
                using (Stream s = response.GetResponseStream())
                {
                    XmlDocument doc = new XmlDocument();
                    doc.Load(s);
                    XmlNode result = doc.SelectSingleNode("//*[local-name()='return']");
                    return result != null && result.InnerText.Trim() == "true";
                }
            }
            catch (WebException)
            {
                return false;
            }
        }

        /// <summary>
        /// The user of the application server's log-on ticket cookie (the stations' personal page leaves it for the
        /// console), asked from the server's API with that cookie; null when there is none or the server refuses it.
        /// </summary>
        private static string userOfTicket(HttpCookie ticket)
        {
            if (ticket == null || string.IsNullOrEmpty(ticket.Value))
                return null;
            Tuple<string, DateTime> known;
            if (_tickets.TryGetValue(ticket.Value, out known) && known.Item2 > DateTime.UtcNow)
                return known.Item1;
            XmlNode id = callApi(ticket.Value, "AddUserIfNotExist", "", "userId");
            XmlNode name = id == null ? null : callApi(ticket.Value, "GetUser", "<userId>" + id.InnerText.Trim() + "</userId>", "Name");
            if (name == null)
                return null;
            _tickets[ticket.Value] = Tuple.Create(name.InnerText, DateTime.UtcNow.Add(CacheTime));
            return name.InnerText;
        }

        /// <summary>One SOAP 1.1 call of the server's API v2 with the ticket cookie; the named element of the answer, or null.</summary>
        private static XmlNode callApi(string ticket, string operation, string arguments, string resultElement)
        {
            string url = ConfigurationManager.AppSettings["BasicAuthentication.ApiUrl"] ?? DefaultApiUrl;
            string body = "<?xml version=\"1.0\" encoding=\"utf-8\"?>" +
                "<soap:Envelope xmlns:soap=\"http://schemas.xmlsoap.org/soap/envelope/\"><soap:Body>" +
                "<" + operation + " xmlns=\"urn:http://www.torlatix.com/WelleLia\">" + arguments + "</" + operation + "></soap:Body></soap:Envelope>";
            HttpWebRequest request = (HttpWebRequest)WebRequest.Create(url);
            request.Method = "POST";
            request.ContentType = "text/xml; charset=utf-8";
            request.Headers["SOAPAction"] = "\"#" + operation + "\"";
            request.Headers[HttpRequestHeader.Cookie] = TicketCookie + "=" + ticket;
            byte[] data = Encoding.UTF8.GetBytes(body);
            try
            {
                using (Stream s = request.GetRequestStream())
                    s.Write(data, 0, data.Length);
                using (WebResponse response = request.GetResponse())
                using (Stream s = response.GetResponseStream())
                {
                    XmlDocument doc = new XmlDocument();
                    doc.Load(s);
                    return doc.SelectSingleNode("//*[local-name()='" + resultElement + "']");
                }
            }
            catch (WebException)
            {
                return null;
            }
        }

        /// <summary>The Windows identity of a Basic-authenticated user: the user's name over the process's account.</summary>
        private sealed class BasicWindowsIdentity : WindowsIdentity
        {
            private readonly string _name;

            public BasicWindowsIdentity(string name) : base(WindowsIdentity.GetCurrent().Token)
            {
                _name = name;
            }

            public override string Name
            {
                get { return _name; }
            }

            public override bool IsAuthenticated
            {
                get { return true; }
            }
        }

        private static string SecurityElementEscape(string value)
        {
            return System.Security.SecurityElement.Escape(value ?? string.Empty);
        }
    }
}
