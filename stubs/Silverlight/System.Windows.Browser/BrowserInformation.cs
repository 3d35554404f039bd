// Compile-level stand-in for the Silverlight plug-in's System.Windows.Browser.BrowserInformation (no browser runs here).
// Other helpers may add missing members here with small edits.
using System;

namespace System.Windows.Browser
{
    public sealed class BrowserInformation
    {
        public BrowserInformation()
        {
            UserAgent = "Mozilla/5.0 (X11; Linux i686) Firefox/52.0";
        }

        public string UserAgent { get; set; }
    }
}
