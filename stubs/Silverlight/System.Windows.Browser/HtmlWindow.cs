// Compile-level stand-in for the Silverlight plug-in's System.Windows.Browser.HtmlWindow (no browser runs here).
// Other helpers may add missing members here with small edits.
using System;

namespace System.Windows.Browser
{
    public sealed class HtmlWindow : ScriptObject
    {
        public void Navigate(Uri navigateToUri)
        {
            Navigate(navigateToUri, "_self", string.Empty);
        }

        public HtmlWindow Navigate(Uri navigateToUri, string target)
        {
            return Navigate(navigateToUri, target, string.Empty);
        }

        public HtmlWindow Navigate(Uri navigateToUri, string target, string targetFeatures)
        {
            if (navigateToUri == null)
                throw new ArgumentNullException("navigateToUri");
            if (string.IsNullOrEmpty(target) || target == "_self" || target == "_top")
                HtmlPage.Document.DocumentUri = navigateToUri;
            return this;
        }

        /// <summary>
        /// No script engine runs here: a "throw ..." statement raises, a name or dotted path of properties
        /// (e.g. "screen.deviceXDPI") is read from the window's properties, anything else gives null.
        /// </summary>
        public object Eval(string code)
        {
            if (code == null)
                throw new ArgumentNullException("code");
            string text = code.Trim();
            if (text.StartsWith("throw", StringComparison.Ordinal))
                throw new InvalidOperationException(text);
            object current = this;
            foreach (string part in text.TrimEnd(';').Split('.'))
            {
                ScriptObject scriptObject = current as ScriptObject;
                if (scriptObject == null)
                    return null;
                current = scriptObject.GetProperty(part.Trim());
            }
            return current;
        }
    }
}
