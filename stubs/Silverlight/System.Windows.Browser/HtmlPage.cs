// Compile-level stand-in for the Silverlight plug-in's System.Windows.Browser.HtmlPage (no browser runs here).
// The page (window, document, plug-in element) is a plain in-process object model: the host page's script
// functions are set on Window with SetProperty (e.g. "gsGetAttribute" as a Func<object[], object>).
// Other helpers may add missing members here with small edits.
using System;
using System.Collections.Generic;

namespace System.Windows.Browser
{
    public static class HtmlPage
    {
        private static readonly Dictionary<string, object> _scriptableObjects = new Dictionary<string, object>(StringComparer.Ordinal);

        static HtmlPage()
        {
            Window = new HtmlWindow();
            Document = new HtmlDocument();
            Plugin = new HtmlElement("silverlightControl");
            BrowserInformation = new BrowserInformation();
            Window.SetProperty("document", Document);
        }

        public static HtmlWindow Window { get; private set; }

        public static HtmlDocument Document { get; private set; }

        public static HtmlElement Plugin { get; private set; }

        public static BrowserInformation BrowserInformation { get; private set; }

        public static void RegisterScriptableObject(string scriptKey, object instance)
        {
            if (string.IsNullOrEmpty(scriptKey))
                throw new ArgumentNullException("scriptKey");
            if (instance == null)
                throw new ArgumentNullException("instance");
            _scriptableObjects[scriptKey] = instance;
        }
    }
}
