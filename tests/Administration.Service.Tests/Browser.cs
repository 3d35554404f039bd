/*
 * A small HTTP browser for the running console, used by the tests. It keeps cookies, sends Basic
 * credentials and follows redirects itself. Each request stores Status, Url and Html, and later
 * calls read them. Get loads a page. Post rebuilds the page's form from that Html, the same way
 * FormFields reads it, applies the caller's changes and sends the form to the form's action.
 * PostBack does the same after setting __EVENTTARGET. Text and Errors pick things out of the last
 * page, and Scalar reads the shared database directly over SQL.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Text;
using System.Text.RegularExpressions;

namespace Administration.Service.Tests
{
    /// <summary>A browser of the running console: Basic credentials, cookies, and the page's form posted back
    /// as the browser posts it (its fields, the checked boxes and the selected options, with the given changes).</summary>
    public sealed class Browser : IDisposable
    {
        /// <summary>
        /// Get appends the page to this root, so "Cleanup.aspx" becomes the Cleanup.aspx under
        /// /Monitoring/. Post instead resolves the form's action against Url.
        /// </summary>
        public const string Root = "http://127.0.0.1/Monitoring/";
        private readonly HttpClient _client;

        public Browser(string user = "Administrator", string password = "admin")
        {
            // The cookie container keeps the server's session cookie from one request to the next.
            // Automatic redirects are off, so send follows them itself and keeps the Basic header
            // on each hop.
            var handler = new HttpClientHandler { CookieContainer = new CookieContainer(), AllowAutoRedirect = false };
            _client = new HttpClient(handler) { Timeout = TimeSpan.FromMinutes(5) };
            // The header carries Base64 of "user:password", for example "Administrator:admin". It
            // is sent with every request this client makes.
            _client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Basic",
                Convert.ToBase64String(Encoding.UTF8.GetBytes(user + ":" + password)));
        }

        public HttpStatusCode Status { get; private set; }
        /// <summary>
        /// Url is the address of the last request after any redirects, so tests can check where a
        /// Save or Delete ended up.
        /// </summary>
        public string Url { get; private set; }
        public string Html { get; private set; }

        /// <summary>The visible text of the last page.</summary>
        public string Text
        {
            get
            {
                // Whole script, style and select blocks are dropped first, so option texts do not
                // count as visible. Then every tag becomes a space, entities are decoded and runs
                // of whitespace shrink to one space. For example, "<b>A&amp;B</b>" gives " A&B ".
                string s = Regex.Replace(Html ?? "", "<(script|style|select)[^>]*>.*?</\\1>", " ", RegexOptions.Singleline);
                return Regex.Replace(WebUtility.HtmlDecode(Regex.Replace(s, "<[^>]+>", " ")), "\\s+", " ");
            }
        }

        public Browser Get(string page)
        {
            return send(new HttpRequestMessage(HttpMethod.Get, Root + page));
        }

        /// <summary>Posts the last page's form. A change "name=value" sets the field whose name ends with name;
        /// "-name" leaves a box unchecked.</summary>
        public Browser Post(params string[] changes)
        {
            // The field list starts from what the browser itself would submit, and each change is
            // then applied to it in order.
            var fields = new List<KeyValuePair<string, string>>(FormFields());
            foreach (string change in changes)
            {
                // A change must be "-name" or contain '='. Anything else makes Substring(0, -1)
                // throw. "txtUserName=" sets the field to an empty string.
                bool remove = change.StartsWith("-");
                int eq = change.IndexOf('=');
                string key = remove ? change.Substring(1) : change.Substring(0, eq);
                string value = remove ? null : change.Substring(eq + 1);
                // The first name attribute on the page that equals key, or ends with "$" + key, is
                // used. For example, "Users$btnPanelOk" finds
                // "ctl00$MonitoringContent$Users$btnPanelOk". Keys with no match, such as an
                // id-style name, are sent as given.
                string name = Regex.Matches(Html, "name=\"([^\"]+)\"").Cast<Match>().Select(m => WebUtility.HtmlDecode(m.Groups[1].Value))
                    .FirstOrDefault(n => n == key || n.EndsWith("$" + key)) ?? key;
                // Every field of that name is removed, and a set value is added back at the end.
                // Removing a name that is not present does nothing.
                fields.RemoveAll(f => f.Key == name);
                if (!remove)
                    fields.Add(new KeyValuePair<string, string>(name, value));
            }
            // The action comes from the first form tag on the page. An empty action resolves to
            // Url itself.
            string action = WebUtility.HtmlDecode(Regex.Match(Html, "<form[^>]*action=\"([^\"]*)\"").Groups[1].Value);
            HttpContent content = new FormUrlEncodedContent(fields);
            // a value "@name:text" is a file of that name and text (the form is then sent as multipart data)
            if (fields.Any(f => f.Value != null && f.Value.StartsWith("@")))
            {
                var multipart = new MultipartFormDataContent();
                foreach (var f in fields)
                {
                    if (f.Value != null && f.Value.StartsWith("@"))
                    {
                        // The first colon ends the file name. For "@a.sql:-- x", colon is 6, the
                        // part name is "a.sql" and the content is "-- x". The content may contain
                        // further colons, but the name may not.
                        int colon = f.Value.IndexOf(':');
                        var file = new ByteArrayContent(Encoding.UTF8.GetBytes(f.Value.Substring(colon + 1)));
                        file.Headers.ContentType = new MediaTypeHeaderValue("application/octet-stream");
                        multipart.Add(file, f.Key, f.Value.Substring(1, colon - 1));
                    }
                    else
                        multipart.Add(new StringContent(f.Value), f.Key);
                }
                content = multipart;
            }
            var request = new HttpRequestMessage(HttpMethod.Post, new Uri(new Uri(Url), action)) { Content = content };
            return send(request);
        }

        /// <summary>Posts back as the given control does (a link, an auto-posting box or list, the timer).</summary>
        public Browser PostBack(string control, params string[] changes)
        {
            // A control's posted name is searched for in name attributes, in __doPostBack calls
            // (with the quote written as &#39; or as '), and in a quoted string before "}, null".
            // Only one group matches each time, so concatenating the groups gives that name. A
            // control found nowhere is posted under the name given.
            string target = Regex.Matches(Html, "name=\"([^\"]+)\"|__doPostBack\\(&#39;([^&]+)&#39;|__doPostBack\\('([^']+)'|\"([^\"]+)\"\\}, null").Cast<Match>()
                .Select(m => WebUtility.HtmlDecode(m.Groups[1].Value + m.Groups[2].Value + m.Groups[3].Value + m.Groups[4].Value).Replace("\\\\", ""))
                .FirstOrDefault(n => n == control || n.EndsWith("$" + control)) ?? control;
            // Setting __EVENTTARGET goes through Post's name lookup like any other change, so it
            // replaces the page's hidden field of that name.
            return Post(changes.Concat(new[] { "__EVENTTARGET=" + target }).ToArray());
        }

        /// <summary>
        /// Fields are read from the whole page, not only from inside the form. Their page order is
        /// kept.
        /// </summary>
        private IEnumerable<KeyValuePair<string, string>> FormFields()
        {
            foreach (Match m in Regex.Matches(Html, "<input[^>]*>"))
            {
                string tag = m.Value;
                string name = attribute(tag, "name"), type = (attribute(tag, "type") ?? "text").ToLowerInvariant();
                // Inputs without a name are skipped. So are disabled inputs, unless they are
                // hidden.
                if (name == null || (tag.Contains("disabled=\"disabled\"") && type != "hidden"))
                    continue;
                // Submit, button, image and file inputs give nothing here. A button is sent only
                // when a change names it, for example "btnSave=Save".
                if (type == "hidden" || type == "text" || type == "password")
                    yield return new KeyValuePair<string, string>(name, attribute(tag, "value") ?? "");
                else if ((type == "checkbox" || type == "radio") && tag.Contains("checked=\"checked\""))
                    yield return new KeyValuePair<string, string>(name, attribute(tag, "value") ?? "on");
            }
            foreach (Match m in Regex.Matches(Html, "<textarea[^>]*name=\"([^\"]+)\"[^>]*>(.*?)</textarea>", RegexOptions.Singleline))
                yield return new KeyValuePair<string, string>(WebUtility.HtmlDecode(m.Groups[1].Value), WebUtility.HtmlDecode(m.Groups[2].Value));
            foreach (Match m in Regex.Matches(Html, "<select([^>]*)name=\"([^\"]+)\"[^>]*>(.*?)</select>", RegexOptions.Singleline))
            {
                // Without a selected option, the first option with a value stands in, as in a
                // browser's single-select list. Multiple-select lists are left out entirely.
                Match option = Regex.Match(m.Groups[3].Value, "<option[^>]*selected=\"selected\"[^>]*value=\"([^\"]*)\"");
                if (!option.Success)
                    option = Regex.Match(m.Groups[3].Value, "<option[^>]*value=\"([^\"]*)\"");
                if (option.Success && !m.Groups[1].Value.Contains("multiple"))
                    yield return new KeyValuePair<string, string>(WebUtility.HtmlDecode(m.Groups[2].Value), WebUtility.HtmlDecode(option.Groups[1].Value));
            }
        }

        private static string attribute(string tag, string name)
        {
            // The leading whitespace keeps "name" from matching inside a longer attribute such as
            // "data-name".
            Match m = Regex.Match(tag, "\\s" + name + "=\"([^\"]*)\"");
            return m.Success ? WebUtility.HtmlDecode(m.Groups[1].Value) : null;
        }

        private Browser send(HttpRequestMessage request)
        {
            // Up to five redirects are followed. Each one is a GET to the Location header,
            // resolved against the original request's URI.
            HttpResponseMessage r = _client.SendAsync(request).Result;
            // redirects are followed here, so that the credentials go along
            for (int i = 0; i < 5 && (int)r.StatusCode >= 300 && (int)r.StatusCode < 400 && r.Headers.Location != null; i++)
                r = _client.GetAsync(new Uri(request.RequestUri, r.Headers.Location)).Result;
            // Status, Url and Html all come from the last response, so a redirect after a post
            // reports the page it landed on.
            Status = r.StatusCode;
            Url = r.RequestMessage.RequestUri.ToString();
            Html = r.Content.ReadAsStringAsync().Result;
            return this;
        }

        /// <summary>The validators (red, shown) that show their message on the last page.</summary>
        public string[] Errors
        {
            get
            {
                // A message counts when its span's style starts with color:Red and the span's
                // attributes hide it neither by display:none nor by visibility:hidden. Only the
                // text up to the first tag is taken and decoded.
                return Regex.Matches(Html, "<span([^>]*style=\"color:Red;[^\"]*\"[^>]*)>([^<]+)<").Cast<Match>()
                    .Where(m => !m.Groups[1].Value.Contains("display:none") && !m.Groups[1].Value.Contains("visibility:hidden"))
                    .Select(m => WebUtility.HtmlDecode(m.Groups[2].Value)).ToArray();
            }
        }

        public void Dispose()
        {
            _client.Dispose();
        }

        /// <summary>A value of the shared store, read through the database stand-in the console uses.</summary>
        public static object Scalar(string sql, params object[] values)
        {
            // The port comes from SQLSERVER_PORT, or 1433 when it is not set.
            string port = Environment.GetEnvironmentVariable("SQLSERVER_PORT") ?? "1433";
            using (var c = new SqlConnection("Data Source=127.0.0.1," + port + ";Initial Catalog=WelleLia;User ID=WelleLia;Password=WelleLia"))
            using (var cmd = new SqlCommand(sql, c))
            {
                // Values bind in order as @p0, @p1 and so on. ExecuteScalar returns the first
                // column of the first row, or null when no row comes back, which tests use to
                // check a deletion.
                for (int i = 0; i < values.Length; i++)
                    cmd.Parameters.AddWithValue("@p" + i, values[i]);
                c.Open();
                return cmd.ExecuteScalar();
            }
        }
    }
}
