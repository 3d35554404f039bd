// Compile-level stand-in for the Silverlight plug-in's System.Windows.Browser.HtmlDocument (no browser runs here).
// Other helpers may add missing members here with small edits.
using System;
using System.Collections.Generic;
using System.Linq;

namespace System.Windows.Browser
{
    public sealed class HtmlDocument : ScriptObject
    {
        private readonly List<KeyValuePair<string, string>> _cookies = new List<KeyValuePair<string, string>>();

        public HtmlDocument()
        {
            Body = new HtmlElement(null);
            DocumentUri = new Uri("http://localhost/");
        }

        public HtmlElement Body { get; private set; }

        public Uri DocumentUri { get; set; }

        /// <summary>Reads as "name=value; name2=value2"; writing "name=value[; attributes]" sets one cookie, as in a browser.</summary>
        public string Cookies
        {
            get { return string.Join("; ", _cookies.Select(c => c.Key + "=" + c.Value)); }
            set
            {
                if (string.IsNullOrEmpty(value))
                    return;
                string pair = value.Split(';')[0];
                int eq = pair.IndexOf('=');
                string name = (eq < 0 ? pair : pair.Substring(0, eq)).Trim();
                string cookieValue = eq < 0 ? string.Empty : pair.Substring(eq + 1);
                _cookies.RemoveAll(c => c.Key == name);
                _cookies.Add(new KeyValuePair<string, string>(name, cookieValue));
            }
        }

        /// <summary>The page here holds the plug-in's own element only (the host page's markup is not here).</summary>
        public HtmlElement GetElementById(string id)
        {
            return HtmlPage.Plugin.Id == id ? HtmlPage.Plugin : null;
        }
    }
}
