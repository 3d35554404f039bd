// Compile-level stand-in for the Silverlight plug-in's System.Windows.Interop.SilverlightHost (Application.Host).
using System;
using System.Collections.Generic;
using System.Windows.Browser;

namespace System.Windows.Interop
{
    public sealed class SilverlightHost
    {
        private Uri _source;

        public SilverlightHost()
        {
            Content = new Content();
            InitParams = new Dictionary<string, string>();
        }

        /// <summary>The address of the application package; by default "App.xap" beside the page.</summary>
        public Uri Source
        {
            get { return _source ?? new Uri(HtmlPage.Document.DocumentUri, "App.xap"); }
            set { _source = value; }
        }

        public Content Content { get; private set; }

        public IDictionary<string, string> InitParams { get; private set; }

        public bool IsLoaded
        {
            get { return true; }
        }
    }
}
