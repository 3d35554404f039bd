// Compile-level stand-in for the Silverlight plug-in's System.Windows.Browser.ScriptableMemberAttribute.
// Marks a member that HtmlPage.RegisterScriptableObject exposes to page script.
using System;

namespace System.Windows.Browser
{
    [AttributeUsage(AttributeTargets.Method | AttributeTargets.Property | AttributeTargets.Event, AllowMultiple = false, Inherited = true)]
    public sealed class ScriptableMemberAttribute : Attribute
    {
        public string ScriptAlias { get; set; }
    }
}
