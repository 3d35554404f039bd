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
        public static readonly string Root = System.Environment.GetEnvironmentVariable("MONITORING_URL") ?? "http://127.0.0.1/Monitoring/";
        private readonly HttpClient _client;

        public Site(string user, string password)
        {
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
                string s = Regex.Replace(Html ?? "", "<(script|style)[^>]*>.*?</\\1>", "", RegexOptions.Singleline);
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
                if ((int)r.StatusCode < 300 || (int)r.StatusCode >= 400 || r.Headers.Location == null)
                    break;
                uri = new Uri(uri, r.Headers.Location);
            }
            return this;
        }

        public void Dispose()
        {
            _client.Dispose();
        }
    }
}
