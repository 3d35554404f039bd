/*
 * A minimal browser for the console's web forms. One HttpClient keeps the session cookies and
 * sends the Basic credentials as a default header. Get and PostBack both overwrite Status, Url and
 * Html with the last answer, and PostBack builds its form from that Html, so a page must be
 * fetched before it is posted back.
 */
using System;
using System.Net;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Text;
using System.Text.RegularExpressions;

namespace Administration.Tests
{
    /// <summary>A browser of the running console: Basic credentials, cookies (the session), the page's text.</summary>
    public sealed class Site : IDisposable
    {
        /// <summary>
        /// Root must end with a slash: Get appends page names to it, and PostBack cuts its length
        /// off redirect targets.
        /// </summary>
        public static readonly string Root = System.Environment.GetEnvironmentVariable("MONITORING_URL") ?? "http://127.0.0.1/Monitoring/";
        private readonly HttpClient _client;

        public Site(string user, string password)
        {
            // Automatic redirects are off, so each hop goes through this client and its default
            // Authorization header.
            var handler = new HttpClientHandler { CookieContainer = new CookieContainer(), AllowAutoRedirect = false };
            _client = new HttpClient(handler) { Timeout = TimeSpan.FromMinutes(5) };
            _client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Basic",
                Convert.ToBase64String(Encoding.UTF8.GetBytes(user + ":" + password)));
        }

        public HttpStatusCode Status { get; private set; }
        public string Url { get; private set; }
        public string Html { get; private set; }

        /// <summary>The visible text of the last page.</summary>
        public string Text
        {
            get
            {
                // Script and style blocks are removed with their content; the backreference makes
                // the closing tag match the opening one.
                string s = Regex.Replace(Html ?? "", "<(script|style)[^>]*>.*?</\\1>", "", RegexOptions.Singleline);
                // Tags become spaces so adjacent cells stay apart, then entities are decoded and
                // whitespace runs collapse: "<td>a</td><td>b&amp;c</td>" gives " a b&c ".
                return Regex.Replace(WebUtility.HtmlDecode(Regex.Replace(s, "<[^>]+>", " ")), "\\s+", " ");
            }
        }

        /// <summary>Gets a page, following redirects with the same credentials.</summary>
        public Site Get(string page)
        {
            Uri uri = new Uri(Root + page);
            for (int i = 0; i < 10; i++)
            {
                HttpResponseMessage r = _client.GetAsync(uri).Result;
                Status = r.StatusCode;
                Url = uri.ToString();
                Html = r.Content.ReadAsStringAsync().Result;
                // A non-3xx status, or a 3xx without Location, ends the loop with that answer
                // kept; after ten hops the last redirect's answer stays.
                if ((int)r.StatusCode < 300 || (int)r.StatusCode >= 400 || r.Headers.Location == null)
                    break;
                uri = new Uri(uri, r.Headers.Location);
            }
            return this;
        }

        /// <summary>
        /// Posts the page's form back as the browser does when a control named like
        /// <paramref name="eventTarget"/> (the end of its name) raises a post-back, with the given field values.
        /// </summary>
        public Site PostBack(string eventTarget, params string[] nameValues)
        {
            var fields = new System.Collections.Generic.Dictionary<string, string>();
            // Only hidden inputs, such as view state, are sent back. Visible fields reach the
            // server only when passed in nameValues, and a hidden input without a value is sent
            // empty.
            foreach (Match m in Regex.Matches(Html, "<input[^>]*type=\"hidden\"[^>]*>"))
            {
                Match n = Regex.Match(m.Value, "name=\"([^\"]+)\"");
                Match v = Regex.Match(m.Value, "value=\"([^\"]*)\"");
                if (n.Success)
                    fields[WebUtility.HtmlDecode(n.Groups[1].Value)] = v.Success ? WebUtility.HtmlDecode(v.Groups[1].Value) : "";
            }
            fields["__EVENTTARGET"] = FullName(eventTarget);
            // Names and values come in pairs; an odd last name is ignored.
            for (int i = 0; i + 1 < nameValues.Length; i += 2)
                fields[FullName(nameValues[i])] = nameValues[i + 1];
            // the form posts to its action (another page after a server-side transfer)
            Match action = Regex.Match(Html, "<form[^>]*action=\"([^\"]*)\"");
            Uri postUri = action.Success ? new Uri(new Uri(Url), WebUtility.HtmlDecode(action.Groups[1].Value)) : new Uri(Url);
            HttpResponseMessage r = _client.PostAsync(postUri, new FormUrlEncodedContent(fields)).Result;
            Status = r.StatusCode;
            Url = postUri.ToString();
            Html = r.Content.ReadAsStringAsync().Result;
            if ((int)r.StatusCode >= 300 && (int)r.StatusCode < 400 && r.Headers.Location != null)
                return Get(new Uri(postUri, r.Headers.Location).ToString().Substring(Root.Length));
            return this;
        }

        private string FullName(string end)
        {
            // The name must end with a dollar sign and the given end, so "btnSave" finds
            // "a$b$btnSave". With no match, as for "__EVENTARGUMENT", the end is used as given.
            Match m = Regex.Match(Html, "name=\"([^\"]*\\$" + Regex.Escape(end) + ")\"");
            return m.Success ? WebUtility.HtmlDecode(m.Groups[1].Value) : end;
        }

        public void Dispose()
        {
            _client.Dispose();
        }
    }
}
