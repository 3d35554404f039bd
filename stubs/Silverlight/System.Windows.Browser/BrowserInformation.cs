// Compile-level stand-in for the Silverlight plug-in's System.Windows.Browser.BrowserInformation (no browser runs here).
// Other helpers may add missing members here with small edits.
using System;

namespace System.Windows.Browser
{
    public sealed class BrowserInformation
    {
        public BrowserInformation()
        {
            Name = "Netscape";
            UserAgent = "Mozilla/5.0 (X11; Linux i686) Firefox/52.0";
            Platform = "Linux";
            CookiesEnabled = true;
        }

        public string Name { get; set; }

        public string UserAgent { get; set; }

        public string Platform { get; set; }

        public bool CookiesEnabled { get; set; }
    }
}
