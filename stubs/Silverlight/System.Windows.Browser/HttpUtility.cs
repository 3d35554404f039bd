// Compile-level stand-in for the Silverlight plug-in's System.Windows.Browser.HttpUtility; hands on to System.Net.WebUtility.
// Other helpers may add missing members here with small edits.
using System;
using System.Net;

namespace System.Windows.Browser
{
    public static class HttpUtility
    {
        public static string HtmlDecode(string html)
        {
            return WebUtility.HtmlDecode(html);
        }

        public static string HtmlEncode(string html)
        {
            return WebUtility.HtmlEncode(html);
        }

        public static string UrlDecode(string url)
        {
            return WebUtility.UrlDecode(url);
        }
    }
}
