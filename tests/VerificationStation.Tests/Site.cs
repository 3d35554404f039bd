/*
 * Gives the station tests two ways into the running web system. Browser fetches pages over HTTP as
 * a user's browser would, and Server calls the application server's web service directly. Browser
 * keeps the last URL, HTML and status, plus a cookie map that every request sends back. Post
 * rebuilds the form from the last HTML, so each Post must follow a Get or Post that produced the
 * right page. send follows redirects itself so that cookies set along the way are kept.
 * Server.NewBatch makes the batches most job tests start from.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using Torlatix.WelleLia.WebStations.ApplicationServerApi;

namespace VerificationStation.Tests
{
    /// <summary>A browser on /Verification/ of the running web system: cookies, GET, and form posts that send the page's fields back.</summary>
    public class Browser
    {
        /// <summary>
        /// Page names given to Get and PostRaw resolve against this. "Login.aspx" means
        /// /Verification/Login.aspx, while a path with a leading slash such as
        /// /Monitoring/Summary.aspx leaves the station.
        /// </summary>
        public static readonly string Root = Server.Root + "/Verification/";
        /// <summary>
        /// Maps each cookie name to its value and is updated from every Set-Cookie header seen. A
        /// later cookie with the same name replaces the earlier one.
        /// </summary>
        readonly Dictionary<string, string> _cookies = new Dictionary<string, string>();
        public string Url { get; private set; }
        public string Html { get; private set; }
        public int Status { get; private set; }
        /// <summary>Basic credentials sent with each request, as the console's Windows log-on takes them.</summary>
        public NetworkCredential Credentials { get; set; }

        public string Get(string page)
        {
            return send(new Uri(new Uri(Root), page), null, null);
        }

        /// <summary>Posts the current page's form with its hidden, text and selected values, changed by <paramref name="fields"/>.</summary>
        public string Post(IDictionary<string, string> fields)
        {
            // Starts from the fields already on the page, so hidden state such as __VIEWSTATE goes
            // back with the post. The given fields override or add to them.
            var values = FormFields();
            foreach (var f in fields) values[f.Key] = f.Value;
            // The action is HTML-encoded in the page and resolves against the current URL. A page
            // without one gives an empty string, which resolves to the current page.
            string action = WebUtility.HtmlDecode(Regex.Match(Html, "<form[^>]*action=\"([^\"]*)\"").Groups[1].Value);
            // Keys and values are percent-escaped, and null values are sent as empty.
            string body = string.Join("&", values.Select(v => Uri.EscapeDataString(v.Key) + "=" + Uri.EscapeDataString(v.Value ?? "")));
            return send(new Uri(new Uri(Url), action), body, "application/x-www-form-urlencoded");
        }

        public string PostRaw(string page, string body)
        {
            return send(new Uri(new Uri(Root), page), body, "application/x-www-form-urlencoded");
        }

        public Dictionary<string, string> FormFields()
        {
            var d = new Dictionary<string, string>();
            foreach (Match m in Regex.Matches(Html, "<input[^>]*>"))
            {
                string type = Attr(m.Value, "type"), name = Attr(m.Value, "name");
                // Only the kinds of input a browser sends without a click are taken: hidden, text,
                // password, and inputs with no type, which HTML treats as text. Submit buttons are
                // left out, so only the one the caller names gets sent.
                if (name != null && (type == null || type == "hidden" || type == "text" || type == "password"))
                    d[name] = Attr(m.Value, "value") ?? "";
            }
            foreach (Match m in Regex.Matches(Html, "<select name=\"([^\"]*)\"[^>]*>(.*?)</select>", RegexOptions.Singleline))
            {
                // A select sends its selected option, or its first option when none is marked. The
                // pattern expects selected to come before value in the tag.
                var sel = Regex.Match(m.Groups[2].Value, "<option selected=\"selected\" value=\"([^\"]*)\"");
                if (!sel.Success) sel = Regex.Match(m.Groups[2].Value, "<option value=\"([^\"]*)\"");
                if (sel.Success) d[WebUtility.HtmlDecode(m.Groups[1].Value)] = WebUtility.HtmlDecode(sel.Groups[1].Value);
            }
            return d;
        }

        /// <summary>The value of an option of a select list, found by its text.</summary>
        public string Option(string select, string text)
        {
            // Returns null when the list or an option with exactly that text is missing, so tests
            // can assert NotNull on it.
            var list = Regex.Match(Html, "<select name=\"" + Regex.Escape(select) + "\"[^>]*>(.*?)</select>", RegexOptions.Singleline).Groups[1].Value;
            var m = Regex.Match(list, "<option[^>]*value=\"([^\"]*)\">" + Regex.Escape(text) + "</option>");
            return m.Success ? WebUtility.HtmlDecode(m.Groups[1].Value) : null;
        }

        /// <summary>The page's text without tags and scripts.</summary>
        public string Text
        {
            get
            {
                // Scripts and styles go first, because their content would otherwise count as
                // text. Tags then become spaces, entities are decoded, and whitespace runs
                // collapse to one space.
                string s = Regex.Replace(Html, "<script.*?</script>|<style.*?</style>", " ", RegexOptions.Singleline);
                return Regex.Replace(WebUtility.HtmlDecode(Regex.Replace(s, "<[^>]+>", " ")), "\\s+", " ").Trim();
            }
        }

        public string BodyAttribute(string name)
        {
            // Null when the page has no body tag or the tag lacks the attribute.
            return Attr(Regex.Match(Html, "<body[^>]*>").Value, name);
        }

        public static string Attr(string tag, string name)
        {
            // The whitespace before the name stops "id" from matching inside an attribute such as
            // "taskId".
            var m = Regex.Match(tag, "\\s" + name + "=\"([^\"]*)\"");
            return m.Success ? WebUtility.HtmlDecode(m.Groups[1].Value) : null;
        }

        /// <summary>Sends a request and follows redirects itself, so that the cookies of each response are kept.</summary>
        string send(Uri uri, string body, string contentType)
        {
            // At most ten requests per call. If the tenth still redirects, that redirect's body is
            // returned as it stands.
            for (int hop = 0; hop < 10; hop++)
            {
                var req = (HttpWebRequest)WebRequest.Create(uri);
                if (_cookies.Count > 0)
                    req.Headers[HttpRequestHeader.Cookie] = string.Join("; ", _cookies.Select(c => c.Key + "=" + c.Value));
                // Automatic redirects are off so that the Set-Cookie headers of each hop pass
                // through the loop below.
                req.AllowAutoRedirect = false;
                if (Credentials != null)
                    req.Headers[HttpRequestHeader.Authorization] = "Basic " + Convert.ToBase64String(Encoding.UTF8.GetBytes(Credentials.UserName + ":" + Credentials.Password));
                req.UserAgent = "Mozilla/5.0 (X11; Linux x86_64) AppleWebKit/537.36 (KHTML, like Gecko) Chrome/120.0 Safari/537.36";
                // Five minutes, in milliseconds.
                req.Timeout = 300000;
                if (body != null)
                {
                    req.Method = "POST";
                    req.ContentType = contentType;
                    byte[] bytes = Encoding.UTF8.GetBytes(body);
                    using (var s = req.GetRequestStream()) s.Write(bytes, 0, bytes.Length);
                }
                HttpWebResponse resp;
                try { resp = (HttpWebResponse)req.GetResponse(); }
                catch (WebException e) when (e.Response != null) { resp = (HttpWebResponse)e.Response; }
                using (resp)
                using (var r = new StreamReader(resp.GetResponseStream()))
                {
                    Status = (int)resp.StatusCode;
                    Url = uri.ToString();
                    Html = r.ReadToEnd();
                    // the site's cookies, as a browser keeps them (name=value up to the first ';' of each Set-Cookie)
                    foreach (string cookie in Regex.Split(resp.Headers["Set-Cookie"] ?? "", ",\\s*(?=[^;,= ]+=)"))
                    {
                        int eq = cookie.IndexOf('='), semi = cookie.IndexOf(';');
                        if (eq > 0)
                            _cookies[cookie.Substring(0, eq).Trim()] = cookie.Substring(eq + 1, (semi < 0 ? cookie.Length : semi) - eq - 1);
                    }
                    string location = resp.Headers["Location"];
                    // Anything but a 3xx status with a Location header ends the loop with this
                    // page.
                    if (Status < 300 || Status >= 400 || location == null)
                        return Html;
                    // Location may be relative, so it resolves against the request URI. Clearing
                    // body makes the follow-up request a GET.
                    uri = new Uri(uri, location);
                    body = null;
                }
            }
            return Html;
        }

        /// <summary>Logs on as a user of the stand-in's seed (password = login unless given) and, when the role page comes, chooses <paramref name="role"/>.</summary>
        public Browser LogOn(string user, string role, string query = "", string password = null)
        {
            // query lets callers reach the log-on page with, for example, ?EForm=True.
            Get("Login.aspx" + query);
            Post(new Dictionary<string, string> { { "LoginTextBox", user }, { "PasswordTextBox", password ?? user }, { "LogOnButton", "Log on" } });
            if (role != null)
                ChooseRole(role);
            return this;
        }

        public void ChooseRole(string role)
        {
            // When the log-on did not land on the role page, that page is opened explicitly.
            if (!Url.Contains("SelectProjectAndRole"))
                Get("SelectProjectAndRole.aspx?noRedirect=True");
            // The role's option value is found by its text. If no option has that text, Option
            // returns null and Post sends an empty value.
            Post(new Dictionary<string, string> { { "RoleComboBox", Option("RoleComboBox", role) }, { "SelectButton", "Select" } });
        }
    }

    /// <summary>The application server as a scanning station reaches it (011's proxy, Basic credentials).</summary>
    public static class Server
    {
        /// <summary>The web system's address (./start.sh serves it at 127.0.0.1:80; WEB_SYSTEM_ROOT may point elsewhere).</summary>
        public static readonly string Root = Environment.GetEnvironmentVariable("WEB_SYSTEM_ROOT") ?? "http://127.0.0.1";

        /// <summary>
        /// Each call builds a new client with its own cookie container. The Basic password is
        /// always the same as the login.
        /// </summary>
        public static WelleLiaWebServiceApiVersion2 Api(string user)
        {
            var s = new WelleLiaWebServiceApiVersion2
            {
                Url = Root + "/WelleLia11/Server/WebServices.dll?Handler=Version2", CookieContainer = new CookieContainer(),
                UseDefaultCredentials = false, PreAuthenticate = true
            };
            var cc = new CredentialCache();
            cc.Add(new Uri(Root + "/"), "Basic", new NetworkCredential(user, user));
            s.Credentials = cc;
            return s;
        }

        /// <summary>A batch of the project's first batch type with <paramref name="documents"/> one-page documents, sent to processing.</summary>
        public static int NewBatch(string name, int documents)
        {
            var api = Api("scanner");
            int session = api.OpenSessionEx(1, 11);
            // The batch gets batch type 1 and priority 0, and the server returns its id.
            int batchId = api.AddNewBatchExt(session, 1, new Batch { Name = name, BatchTypeId = 1, Priority = 0, Description = "test" }, 0);
            for (int i = 0; i < documents; i++)
                api.AddNewDocumentEx(session, batchId, new DocumentEx(), new Torlatix.WelleLia.WebStations.ApplicationServerApi.File { Name = "page" + i + ".png", Bytes = Convert.FromBase64String("iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAAAAAA6fptVAAAACklEQVR4nGNgAAAAAgABSK+kcQAAAABJRU5ErkJggg==") }, false);
            // ProcessBatch hands the batch on before the session closes. Tests then find its
            // documents and tasks through GetDocuments2.
            api.ProcessBatch(session, batchId);
            api.CloseSession(session);
            return batchId;
        }
    }
}
