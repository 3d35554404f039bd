// Compile-level stand-in for the Silverlight plug-in's System.Net.Browser.WebRequestCreator.
// Both stacks hand on to the .NET Framework's own HTTP stack.
using System;
using System.Net;

namespace System.Net.Browser
{
    public static class WebRequestCreator
    {
        private sealed class HttpStackCreator : IWebRequestCreate
        {
            public WebRequest Create(Uri uri)
            {
                return WebRequest.CreateDefault(uri);
            }
        }

        private static readonly IWebRequestCreate _browserHttp = new HttpStackCreator();
        private static readonly IWebRequestCreate _clientHttp = new HttpStackCreator();

        public static IWebRequestCreate BrowserHttp
        {
            get { return _browserHttp; }
        }

        public static IWebRequestCreate ClientHttp
        {
            get { return _clientHttp; }
        }
    }
}
