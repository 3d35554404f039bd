using System;
using System.Net;
using Torlatix.WelleLia.WebStations.ApplicationServerApi;
using Torlatix.WelleLia.WebStations.AuthServiceApi;

namespace AppServer.Tests
{
    /// <summary>The project's proxies pointed at the running stand-in, as the sites set them up.</summary>
    static class Server
    {
        public const string Root = "http://127.0.0.1";
        public const string Version2Url = Root + "/WelleLia11/Server/WebServices.dll?Handler=Version2";
        public const string DefaultUrl = Root + "/WelleLia11/Server/WebServices.dll?Handler=Default";
        public const string AuthUrl = Root + "/wellelia10/server/AuthService.dll?Handler=AuthService";

        /// <summary>As 011's WebServiceInitializer: Basic credentials for the server root, sent ahead, and a cookie container.</summary>
        public static WelleLiaWebServiceApiVersion2 Api(string user, string password)
        {
            var s = new WelleLiaWebServiceApiVersion2 { Url = Version2Url, CookieContainer = new CookieContainer(), UseDefaultCredentials = false, PreAuthenticate = true };
            s.CookieContainer.SetCookies(new Uri(Root), "WelleLiaTmpClip=127.0.0.1");
            var cc = new CredentialCache();
            cc.Add(new Uri(Root + "/"), "Basic", new NetworkCredential(user, password));
            s.Credentials = cc;
            return s;
        }

        public static ConsoleProxy Console(string user, string password)
        {
            return new ConsoleProxy
            {
                Url = DefaultUrl, CookieContainer = new CookieContainer(), PreAuthenticate = true,
                Credentials = new NetworkCredential(user, password)
            };
        }

        public static WelleLiaAuthService Auth()
        {
            return new WelleLiaAuthService { Url = AuthUrl };
        }

        /// <summary>A small image file (a 1x1 PNG) with a name, as the capture page uploads it.</summary>
        public static File Image(string name)
        {
            return new File { Name = name, Bytes = Convert.FromBase64String("iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAAAAAA6fptVAAAACklEQVR4nGNgAAAAAgABSK+kcQAAAABJRU5ErkJggg==") };
        }
    }

    /// <summary>013's proxy. Its partial files carry the class's WebServiceBinding three times, which the SOAP
    /// client refuses ("Only one WebServiceBinding attribute may be specified"); the client reads the attribute of
    /// the type itself only, so this type gives it one.</summary>
    [System.Web.Services.WebServiceBinding(Name = "WelleLiaWebServicesSoap", Namespace = "urn:WelleLiaWebServices")]
    class ConsoleProxy : WelleLiaWebServices.WelleLiaWebServices
    {
    }
}
