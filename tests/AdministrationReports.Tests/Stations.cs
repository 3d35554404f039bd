using System;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml.Linq;

namespace AdministrationReports.Tests
{
    /// <summary>
    /// The stations' work on the application server (API v2 as the stations call it, SOAP over HTTP with the
    /// seed users' Basic credentials): a scanning station makes batches, a verification station takes and closes tasks.
    /// </summary>
    public static class Stations
    {
        private const string Ns = "urn:http://www.torlatix.com/WelleLia";
        private const string Png = "iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAAAAAA6fptVAAAACklEQVR4nGNgAAAAAgABSK+kcQAAAABJRU5ErkJggg==";
        // no cookies: each call goes as the user its credentials name (the server's log-on cookie would keep the first user)
        private static readonly HttpClient Client = new HttpClient(new HttpClientHandler { UseCookies = false });

        public static string Call(string user, string operation, params object[] nameValues)
        {
            var op = new XElement(XName.Get(operation, Ns));
            for (int i = 0; i < nameValues.Length; i += 2)
                op.Add(nameValues[i + 1] as XElement ?? new XElement(XName.Get((string)nameValues[i], Ns), nameValues[i + 1]));
            XNamespace soap = "http://schemas.xmlsoap.org/soap/envelope/";
            string body = new XElement(soap + "Envelope", new XElement(soap + "Body", op)).ToString();
            var request = new HttpRequestMessage(HttpMethod.Post, Browser.Root + "/WelleLia11/Server/WebServices.dll?Handler=Version2")
            {
                Content = new StringContent(body, Encoding.UTF8, "text/xml")
            };
            request.Headers.Add("SOAPAction", "\"#" + operation + "\"");
            request.Headers.Authorization = new AuthenticationHeaderValue("Basic", Convert.ToBase64String(Encoding.UTF8.GetBytes(user + ":" + user)));
            HttpResponseMessage response = Client.SendAsync(request).Result;
            string text = response.Content.ReadAsStringAsync().Result;
            if (!response.IsSuccessStatusCode)
                throw new InvalidOperationException(operation + ": " + text);
            Match m = Regex.Match(text, "<return>([^<]*)</return>");
            return m.Success ? m.Groups[1].Value : null;
        }

        private static XElement E(string name, params object[] content)
        {
            return new XElement(XName.Get(name, Ns), content);
        }

        /// <summary>A batch of "Supplier invoices" with its Supplier registration property and one-page documents, scanned and sent to processing.</summary>
        public static int NewBatch(string name, int documents, string supplier)
        {
            string session = Call("scanner", "OpenSessionEx", "roleType", 1, "stationType", 11);
            int batchId = int.Parse(Call("scanner", "AddNewBatchExt", "sessionId", session, "projectId", 1,
                "batch", E("batch", E("Id", 0), E("Name", name), E("BatchTypeId", 1), E("Priority", 0), E("Description", "report test"),
                    E("Properties", E("RegistrationProperty", E("Name", "Supplier"), E("Value", supplier))), E("PropertiesCount", 1)),
                "ownerId", 2)); // the scanning operator (user 2 of the seed) owns it, as the stations pass their user
            for (int i = 0; i < documents; i++)
                Call("scanner", "AddNewDocumentEx", "sessionId", session, "batchId", batchId, "document", E("document"),
                    "file", E("file", E("Name", "page" + i + ".png"), E("Bytes", Png)), "excludeFromAutomaticAssembling", false);
            Call("scanner", "ProcessBatch", "sessionId", session, "batchId", batchId);
            Call("scanner", "CloseSession", "sessionId", session);
            return batchId;
        }

        /// <summary>The verifier takes the next data-verification task and closes it (to <paramref name="stageType"/>, or on to the next stage).</summary>
        public static void VerifyNextTask(int stageType = 0)
        {
            string session = Call("verifier", "OpenSessionEx", "roleType", 2, "stationType", 3);
            string task = Call("verifier", "GetTask", "sessionId", session, "projectId", 1, "stageType", 400, "onlyPreprocessedTasks", false);
            if (stageType == 0)
                Call("verifier", "CloseTask", "sessionId", session, "taskId", task);
            else
                Call("verifier", "CloseTaskEx", "sessionId", session, "taskId", task, "stageType", stageType);
            Call("verifier", "CloseSession", "sessionId", session);
        }

        /// <summary>A station session left open (the verifier's), which the workstations report counts.</summary>
        public static string OpenSession()
        {
            return Call("verifier", "OpenSessionEx", "roleType", 2, "stationType", 3);
        }

        public static void CloseSession(string session)
        {
            Call("verifier", "CloseSession", "sessionId", session);
        }
    }
}
