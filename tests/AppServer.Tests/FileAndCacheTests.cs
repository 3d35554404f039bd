using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Xml.Linq;
using Xunit;

namespace AppServer.Tests
{
    /// <summary>The file service and the DbCache service, called as the verification app (008) calls them.</summary>
    public class FileAndCacheTests
    {
        const string FileServiceUrl = Server.Root + "/WelleLia11/Server/FileService.dll";

        static HttpWebRequest Post(string url, string contentType, string body)
        {
            var req = (HttpWebRequest)WebRequest.Create(url);
            req.Method = "POST";
            req.ContentType = contentType;
            req.Headers[HttpRequestHeader.Authorization] = "Basic " + Convert.ToBase64String(Encoding.UTF8.GetBytes("verifier:verifier"));
            using (var w = new StreamWriter(req.GetRequestStream())) w.Write(body);
            return req;
        }

        static byte[] Load(int session, int objectType, string stream, int objectId)
        {
            var req = Post(FileServiceUrl, "application/x-www-form-urlencoded",
                string.Format("sessionId={0}&projectId=1&batchId=0&objectType={1}&streamName={2}&objectId={3}&objectVersion=1", session, objectType, stream, objectId));
            using (var resp = req.GetResponse())
            using (var ms = new MemoryStream()) { resp.GetResponseStream().CopyTo(ms); return ms.ToArray(); }
        }

        [Fact]
        public void PageImagesAndSavedDocumentsComeBackAndAMissingStreamIs404()
        {
            var api = Server.Api("scanner", "scanner");
            int session = api.OpenSessionEx(13, 11);
            var type = api.GetBatchTypes(1)[1];
            int batchId = api.AddNewBatchExt(session, 1, new Torlatix.WelleLia.WebStations.ApplicationServerApi.Batch { Name = "files", BatchTypeId = type.Id }, 0);
            int docId = api.AddNewDocumentEx(session, batchId, null, Server.Image("scan.png"), false);
            int pageId = api.GetDocuments2(batchId).Single().Pages.Single().Id;
            Assert.Equal(Server.Image("x").Bytes, Load(session, 1, "BlackWhiteImage", pageId));

            // a save as FileServiceRequest writes it: multipart fields, the stream name in Base64, the XML as "blob"
            const string boundary = "123456789";
            Func<string, object, string> field = (n, v) => string.Format("\r\n--{0}\r\ncontent-disposition: form-data; name=\"{1}\"\r\n\r\n{2}", boundary, n, v);
            string body = field("action", "save") + field("sessionId", session) + field("projectId", 1) + field("batchId", batchId) + field("objectType", 0)
                + field("streamName", Convert.ToBase64String(Encoding.UTF8.GetBytes("Document"))) + field("objectId", docId) + field("objectVersion", 1)
                + "\r\n--" + boundary + "\r\ncontent-disposition: form-data; name=\"blob\";filename=\"data.txt\"\r\nContent-Type: text/xml\r\n\r\n"
                + "<Document Id=\"" + docId + "\" />" + "\r\n--" + boundary + "--\r\n";
            Post(FileServiceUrl, "multipart/form-data; boundary=" + boundary, body).GetResponse().Close();
            Assert.Equal(docId.ToString(), (string)XDocument.Parse(Encoding.UTF8.GetString(Load(session, 0, "Document", docId))).Root.Attribute("Id"));

            var ex = Assert.Throws<WebException>(() => Load(session, 0, "Routing", docId));
            Assert.Equal(HttpStatusCode.NotFound, ((HttpWebResponse)ex.Response).StatusCode);
            Assert.True(api.DeleteBatch(session, batchId));
            api.CloseSession(session);
        }

        static XDocument Soap(string op, string args)
        {
            var req = Post(Server.Root + "/WelleLia11/Server/WebServices.dll?Handler=DbCache", "text/xml; charset=utf-8",
                "<s:Envelope xmlns:s=\"http://schemas.xmlsoap.org/soap/envelope/\"><s:Body><" + op + " xmlns=\"urn:http://www.torlatix.com/WelleLia\">" + args + "</" + op + "></s:Body></s:Envelope>");
            req.Headers["SOAPAction"] = "\"#" + op + "\"";
            using (var resp = req.GetResponse()) return XDocument.Load(resp.GetResponseStream());
        }

        [Fact]
        public void CacheRecordsAreFoundByThePrefixTyped()
        {
            string cache = "Suppliers" + DateTime.Now.Ticks;
            const string head = "<projectId>1</projectId><templateId>1</templateId><templateVersion>1</templateVersion>";
            foreach (var name in new[] { "Acme Ltd", "Acorn plc", "Bolt GmbH" })
                Soap("AddRecord", head + "<cacheName>" + cache + "</cacheName><columns><column>Name</column><column>City</column></columns><values><value>" + name + "</value><value>Bern</value></values>");
            var found = Soap("SimpleSelect", head + "<cacheName>" + cache + "</cacheName><searchPairs><SearchPair><FieldName>Name</FieldName><FieldValue>ac</FieldValue></SearchPair></searchPairs><maxRowsCount>10</maxRowsCount>");
            XNamespace ns = "urn:http://www.torlatix.com/WelleLia";
            var names = found.Descendants(ns + "SimpleResultField").Where(f => (string)f.Element(ns + "FieldName") == "Name").Select(f => (string)f.Element(ns + "FieldValue")).ToArray();
            Assert.Equal(new[] { "Acme Ltd", "Acorn plc" }, names);
        }
    }
}
