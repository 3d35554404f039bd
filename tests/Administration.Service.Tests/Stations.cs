using System;
using System.Net;
using Torlatix.WelleLia.WebStations.ApplicationServerApi;
using Torlatix.WelleLia.WebStations.AuthServiceApi;

namespace Administration.Service.Tests
{
    /// <summary>What the stations do, through the project's own proxies (011), against the running application server.</summary>
    static class Stations
    {
        const string Root = "http://127.0.0.1";

        static WelleLiaWebServiceApiVersion2 Api()
        {
            var api = new WelleLiaWebServiceApiVersion2 { Url = Root + "/WelleLia11/Server/WebServices.dll?Handler=Version2", CookieContainer = new CookieContainer(), PreAuthenticate = true };
            api.CookieContainer.SetCookies(new Uri(Root), "WelleLiaTmpClip=127.0.0.1");
            api.Credentials = new NetworkCredential("scanner", "scanner");
            return api;
        }

        /// <summary>A scanning station's session.</summary>
        public static int OpenSession()
        {
            return Api().OpenSessionEx(13, 11);
        }

        public static void CloseSession(int session)
        {
            Api().CloseSession(session);
        }

        /// <summary>A batch a scanning operator made and never sent on: its one document is in no task.</summary>
        public static int BatchWithFreeDocument()
        {
            var api = Api();
            int session = api.OpenSessionEx(13, 11);
            try
            {
                int batchId = api.AddNewBatchExt(session, 1, new Batch { Name = "free " + Guid.NewGuid().ToString("N").Substring(0, 6), BatchTypeId = api.GetBatchTypes(1)[0].Id }, 0);
                api.AddNewDocumentEx(session, batchId, new DocumentEx(), new File { Name = "a.png",
                    Bytes = Convert.FromBase64String("iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAAAAAA6fptVAAAACklEQVR4nGNgAAAAAgABSK+kcQAAAABJRU5ErkJggg==") }, false);
                return batchId;
            }
            finally
            {
                api.CloseSession(session);
            }
        }

        /// <summary>A user asks for permissions, as the log-on site sends the request.</summary>
        public static void RequestPermissions(string userName, string text)
        {
            var auth = new WelleLiaAuthService { Url = Root + "/wellelia10/server/AuthService.dll?Handler=AuthService" };
            if (!auth.CreatePermissionRequest(userName, text))
                throw new InvalidOperationException("The request was refused.");
        }
    }
}
