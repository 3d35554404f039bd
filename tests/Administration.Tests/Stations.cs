/*
 * Acts as the capture station against the application server by building SOAP envelopes by hand.
 * Call wraps an operation and its parameters, posts it with the scanner's Basic credentials and
 * returns the text of the answer's return element. NewBatch chains these calls in the order the
 * server needs: a session, the batch, its one page, then processing.
 */
using System;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml.Linq;

namespace Administration.Tests
{
    /// <summary>A capture station's work on the application server (API v2 as the station calls it, with the seed scanner's credentials).</summary>
    public static class Stations
    {
        private const string Ns = "urn:http://www.torlatix.com/WelleLia";
        private const string Png = "iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAAAAAA6fptVAAAACklEQVR4nGNgAAAAAgABSK+kcQAAAABJRU5ErkJggg==";
        /// <summary>
        /// Cookies are off, so calls share no session cookie and each one authenticates through its
        /// own Authorization header.
        /// </summary>
        private static readonly HttpClient Client = new HttpClient(new HttpClientHandler { UseCookies = false });

        private static string Call(string operation, params object[] nameValues)
        {
            var op = new XElement(XName.Get(operation, Ns));
            for (int i = 0; i < nameValues.Length; i += 2)
                op.Add(nameValues[i + 1] as XElement ?? new XElement(XName.Get((string)nameValues[i], Ns), nameValues[i + 1]));
            XNamespace soap = "http://schemas.xmlsoap.org/soap/envelope/";
            var request = new HttpRequestMessage(HttpMethod.Post, new Uri(new Uri(Site.Root), "/WelleLia11/Server/WebServices.dll?Handler=Version2"))
            {
                Content = new StringContent(new XElement(soap + "Envelope", new XElement(soap + "Body", op)).ToString(), Encoding.UTF8, "text/xml")
            };
            request.Headers.Add("SOAPAction", "\"#" + operation + "\"");
            request.Headers.Authorization = new AuthenticationHeaderValue("Basic", Convert.ToBase64String(Encoding.UTF8.GetBytes("scanner:scanner")));
            HttpResponseMessage response = Client.SendAsync(request).Result;
            string text = response.Content.ReadAsStringAsync().Result;
            if (!response.IsSuccessStatusCode)
                throw new InvalidOperationException(operation + ": " + text);
            // The first return element's text is the result. An answer without one gives null,
            // which int.Parse in NewBatch would reject.
            Match m = Regex.Match(text, "<return>([^<]*)</return>");
            return m.Success ? m.Groups[1].Value : null;
        }

        private static XElement E(string name, params object[] content)
        {
            return new XElement(XName.Get(name, Ns), content);
        }

        /// <summary>A session of the Capture station (front-office role 13, station type 11).</summary>
        public static string OpenSession()
        {
            return Call("OpenSessionEx", "roleType", 13, "stationType", 11);
        }

        public static void CloseSession(string session)
        {
            Call("CloseSession", "sessionId", session);
        }

        /// <summary>A batch of type 1 ("Supplier invoices") or 2 ("Contracts") with one page, made as the Capture station makes it (Normal priority) and sent to processing.</summary>
        public static int NewBatch(string name, int batchTypeId)
        {
            string session = OpenSession();
            // Each later call needs the batch id that AddNewBatchExt returns, so the calls cannot
            // be reordered.
            int batchId = int.Parse(Call("AddNewBatchExt", "sessionId", session, "projectId", 1,
                "batch", E("batch", E("Id", 0), E("Name", name), E("BatchTypeId", batchTypeId), E("Priority", 0), E("Description", ""),
                    E("PropertiesCount", 0)), "ownerId", 2));
            Call("AddNewDocumentEx", "sessionId", session, "batchId", batchId, "document", E("document"),
                "file", E("file", E("Name", "page.png"), E("Bytes", Png)), "excludeFromAutomaticAssembling", false);
            Call("ProcessBatch", "sessionId", session, "batchId", batchId);
            CloseSession(session);
            return batchId;
        }
    }
}
