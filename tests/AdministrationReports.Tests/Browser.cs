using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Text;
using System.Text.RegularExpressions;

namespace AdministrationReports.Tests
{
    /// <summary>A user's browser on the running console: Basic credentials, cookies (the session) and web-form post-backs.</summary>
    public sealed class Browser : IDisposable
    {
        /// <summary>The web system's address (./start.sh serves it at 127.0.0.1:80; WEB_SYSTEM_ROOT may point elsewhere).</summary>
        public static readonly string Root = Environment.GetEnvironmentVariable("WEB_SYSTEM_ROOT") ?? "http://127.0.0.1";
        private readonly HttpClient _client;

        public Browser(string user = "Administrator", string password = "admin")
        {
            _client = new HttpClient(new HttpClientHandler { CookieContainer = new CookieContainer(), AllowAutoRedirect = false }) { Timeout = TimeSpan.FromMinutes(5) };
            _client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Basic", Convert.ToBase64String(Encoding.UTF8.GetBytes(user + ":" + password)));
        }

        public HttpStatusCode Status { get; private set; }
        public string Url { get; private set; }
        public string Html { get; private set; }
        public string ContentType { get; private set; }

        /// <summary>The visible text of the last page, spaces collapsed.</summary>
        public string Text
        {
            get
            {
                string s = Regex.Replace(Html ?? "", "<(script|style)[^>]*>.*?</\\1>", "", RegexOptions.Singleline);
                return Regex.Replace(WebUtility.HtmlDecode(Regex.Replace(s, "<[^>]+>", " ")), "\\s+", " ");
            }
        }

        public Browser Get(string page)
        {
            return Send(new HttpRequestMessage(HttpMethod.Get, Absolute(page)));
        }

        /// <summary>Posts the page's form back as the browser would, with the given fields (by the end of their names) changed and a button or an auto-post-back control as the event.</summary>
        public Browser Post(IDictionary<string, string> values = null, string button = null, string target = null)
        {
            Dictionary<string, string> fields = Fields();
            // the form's field names and the link buttons' post-back targets
            List<string> names = Regex.Matches(Html, "name=\"([^\"]*)\"|__doPostBack\\(&#39;([^&]*)&#39;").Cast<Match>()
                .Select(m => WebUtility.HtmlDecode(m.Groups[1].Success ? m.Groups[1].Value : m.Groups[2].Value)).ToList();
            Func<string, string> full = end => names.FirstOrDefault(n => n.EndsWith(end)) ?? end;
            foreach (var v in values ?? new Dictionary<string, string>())
                fields[full(v.Key)] = v.Value;
            if (button != null)
                fields[full(button)] = "x";
            if (target != null)
                fields["__EVENTTARGET"] = full(target);
            string action = WebUtility.HtmlDecode(Regex.Match(Html, "<form[^>]*action=\"([^\"]*)\"").Groups[1].Value);
            var request = new HttpRequestMessage(HttpMethod.Post, new Uri(new Uri(Url), action)) { Content = new FormUrlEncodedContent(fields) };
            return Send(request);
        }

        /// <summary>A JSON post (as a page script makes it) with the browser's session; the answer's text.</summary>
        public string PostJson(string page, string json)
        {
            var request = new HttpRequestMessage(HttpMethod.Post, Absolute(page)) { Content = new StringContent(json, Encoding.UTF8, "application/json") };
            HttpResponseMessage r = _client.SendAsync(request).Result;
            return r.Content.ReadAsStringAsync().Result;
        }

        /// <summary>The page that the last answer opens in a new window (window.open), fetched.</summary>
        public Browser FollowWindow()
        {
            Match m = Regex.Match(Html, "window\\.open\\(\"([^\"]*)\"\\)");
            Assert(m.Success, "the page opens no window");
            return Get(m.Groups[1].Value);
        }

        /// <summary>The project chosen in the project list of a project page (the console starts with none).</summary>
        public Browser ChooseProject(string page, string projectId = "1")
        {
            Get(page);
            string list = Fields().Keys.FirstOrDefault(k => k.EndsWith("MonitoringContent$projectsList"));
            if (list != null && Text.Contains("Select a project in the list"))
                Post(new Dictionary<string, string> { { list, projectId } }, target: list);
            return this;
        }

        /// <summary>What the form sends: text and hidden inputs, checked boxes, each list's selected option; disabled fields are left out.</summary>
        public Dictionary<string, string> Fields()
        {
            var f = new Dictionary<string, string>();
            foreach (Match m in Regex.Matches(Html, "<input[^>]*>"))
            {
                string t = m.Value;
                string name = Attr(t, "name"), type = (Attr(t, "type") ?? "text").ToLowerInvariant();
                if (name == null || type == "submit" || type == "button" || type == "image" || t.Contains("disabled"))
                    continue;
                if ((type == "checkbox" || type == "radio") && !t.Contains("checked"))
                    continue;
                f[name] = Attr(t, "value") ?? (type == "checkbox" ? "on" : "");
            }
            foreach (Match m in Regex.Matches(Html, "<select[^>]*name=\"([^\"]*)\"[^>]*>(.*?)</select>", RegexOptions.Singleline))
            {
                var options = Regex.Matches(m.Groups[2].Value, "<option([^>]*)value=\"([^\"]*)\"").Cast<Match>().ToList();
                Match chosen = options.FirstOrDefault(o => o.Groups[1].Value.Contains("selected")) ?? options.FirstOrDefault();
                if (chosen != null && !m.Value.Substring(0, m.Value.IndexOf('>')).Contains("disabled"))
                    f[WebUtility.HtmlDecode(m.Groups[1].Value)] = WebUtility.HtmlDecode(chosen.Groups[2].Value);
            }
            return f;
        }

        private static string Attr(string tag, string name)
        {
            Match m = Regex.Match(tag, "\\b" + name + "=\"([^\"]*)\"");
            return m.Success ? WebUtility.HtmlDecode(m.Groups[1].Value) : null;
        }

        private Browser Send(HttpRequestMessage request)
        {
            HttpResponseMessage r = _client.SendAsync(request).Result;
            // redirects are followed here, so that they keep the credentials
            for (int i = 0; i < 10 && (int)r.StatusCode >= 300 && (int)r.StatusCode < 400 && r.Headers.Location != null; i++)
            {
                var next = new UriBuilder(new Uri(r.RequestMessage.RequestUri, r.Headers.Location)) { UserName = "", Password = "" };
                r = _client.GetAsync(next.Uri).Result;
            }
            Status = r.StatusCode;
            Url = r.RequestMessage.RequestUri.ToString();
            ContentType = r.Content.Headers.ContentType == null ? null : r.Content.Headers.ContentType.MediaType;
            Html = r.Content.ReadAsStringAsync().Result;
            return this;
        }

        private string Absolute(string page)
        {
            return page.StartsWith("http") ? page : new Uri(new Uri(Url ?? Root + "/Monitoring/"), page).ToString();
        }

        private static void Assert(bool condition, string message)
        {
            if (!condition)
                throw new InvalidOperationException(message);
        }

        public void Dispose()
        {
            _client.Dispose();
        }
    }
}
