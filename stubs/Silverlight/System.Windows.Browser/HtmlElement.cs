// Compile-level stand-in for the Silverlight plug-in's System.Windows.Browser.HtmlElement (no browser runs here).
// Other helpers may add missing members here with small edits.
using System;

namespace System.Windows.Browser
{
    public sealed class HtmlElement : ScriptObject
    {
        public HtmlElement(string id)
        {
            Id = id;
        }

        public string Id { get; private set; }

        /// <summary>Gives the element keyboard focus in a browser; no page is shown here, so there is none to move.</summary>
        public void Focus()
        {
        }
    }
}
