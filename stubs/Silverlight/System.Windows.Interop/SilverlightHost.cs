// Compile-level stand-in for the Silverlight plug-in's System.Windows.Interop.SilverlightHost (Application.Host).
using System;
using System.Windows.Browser;

namespace System.Windows.Interop
{
    public sealed class SilverlightHost
    {
        private Uri _source;

        /// <summary>The address of the application package; by default "App.xap" beside the page.</summary>
        public Uri Source
        {
            get { return _source ?? new Uri(HtmlPage.Document.DocumentUri, "App.xap"); }
            set { _source = value; }
        }
    }
}
