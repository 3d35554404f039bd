// Compile-level stand-in for the Silverlight plug-in's System.Windows.Browser.HtmlElement (no browser runs here).
// Other helpers may add missing members here with small edits.
using System;
using System.Collections.Generic;

namespace System.Windows.Browser
{
    public sealed class HtmlElement : ScriptObject
    {
        private readonly Dictionary<string, string> _attributes = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

        public HtmlElement(string tagName, string id)
        {
            TagName = tagName;
            Id = id;
        }

        public string TagName { get; private set; }

        public string Id { get; set; }

        /// <summary>True after Focus() was called on this element.</summary>
        public bool HasFocus { get; private set; }

        public string GetAttribute(string name)
        {
            string value;
            return _attributes.TryGetValue(name, out value) ? value : null;
        }

        public void SetAttribute(string name, string value)
        {
            _attributes[name] = value;
        }

        public void RemoveAttribute(string name)
        {
            _attributes.Remove(name);
        }

        public void Focus()
        {
            HasFocus = true;
        }
    }
}
