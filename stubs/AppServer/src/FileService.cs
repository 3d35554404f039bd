// Part of the application-server stand-in: the HTTP file service (not SOAP) that the verification and
// data-verification apps use for document XML, page images and other streams. URL:
// /WelleLia11/Server/FileService.dll (nginx rewrites it to FileService.ashx); authenticated as the SOAP services.
// Requests are POSTed forms with the fields
//   sessionId, projectId, batchId, objectType, streamName, objectId, objectVersion (or version)
// a load sends them url-encoded (whatever content type it names) and gets the stream's bytes (404 when absent);
// a save sends multipart/form-data (the boundary after ';' or ',') with action=save, streamName Base64-encoded
// (UTF-16) and the content as the file part "blob", and gets 200. Object types: 0 document, 1 page image,
// 2 template, 3 invoice settings, 4 batch type, 5 page thumbnail, 8 task. Page images (1 but *.xml, 5) come from
// the pages added through API v2; a page's text and every other stream is what was saved before; a batch type (4)
// that has no saved stream gets the definition that API v2's GetBatchTypeXml gives, a document's Document.xml (0) and
// a task's Verification stream (8) are made from the store's documents and pages until one is saved.
using System;
using System.Collections.Specialized;
using System.IO;
using System.Linq;
using System.Text;
using System.Web;
using System.Xml.Linq;

namespace AppServer
{
    public class FileService : IHttpHandler
    {
        const int Document = 0, PageImage = 1, BatchType = 4, PageThumbnail = 5, Task = 8;

        public bool IsReusable { get { return true; } }

        public void ProcessRequest(HttpContext context)
        {
            HttpRequest req = context.Request;
            HttpResponse resp = context.Response;
            if (req.HttpMethod != "POST") { Fail(resp, 405, "POST only."); return; }
            if (req.ContentType.StartsWith("multipart/form-data,")) req.ContentType = "multipart/form-data;" + req.ContentType.Substring(20);
            NameValueCollection form = req.Form["sessionId"] != null ? req.Form : HttpUtility.ParseQueryString(new StreamReader(req.InputStream).ReadToEnd());
            int sessionId, objectType, objectId, version;
            if (!int.TryParse(form["sessionId"], out sessionId) || !int.TryParse(form["objectType"], out objectType) || !int.TryParse(form["objectId"], out objectId))
            { Fail(resp, 400, "sessionId, objectType and objectId are required."); return; }
            int.TryParse(form["objectVersion"] ?? form["version"], out version);
            if (Workflow.FindSession(sessionId) == null) { Fail(resp, 403, "Session " + sessionId + " does not exist."); return; }
            string stream = form["streamName"] ?? "";
            bool save = "save".Equals(form["action"], StringComparison.OrdinalIgnoreCase);

            if (save)
            {
                try { stream = Encoding.Unicode.GetString(Convert.FromBase64String(stream)); }
                catch (FormatException) { Fail(resp, 400, "streamName is not Base64."); return; }
                HttpPostedFile blob = req.Files["blob"];
                if (blob == null) { Fail(resp, 400, "No blob part."); return; }
                var bytes = new byte[blob.ContentLength];
                using (var s = blob.InputStream) { int n = 0; while (n < bytes.Length) { int k = s.Read(bytes, n, bytes.Length - n); if (k <= 0) break; n += k; } }
                Store.Exec("INSERT OR REPLACE INTO FileObjects (ObjectType, ObjectId, StreamName, Version, Bytes) VALUES (@p0,@p1,@p2,@p3,@p4)",
                    objectType, objectId, stream, Math.Max(version, 1), bytes);
                if (objectType == 0)
                    Store.Exec("UPDATE Documents SET FileVersion=FileVersion+1 WHERE Id=@p0", objectId);
                resp.ContentType = "text/plain";
                resp.Write("OK");
                return;
            }

            byte[] data = Store.Scalar<byte[]>("SELECT Bytes FROM FileObjects WHERE ObjectType=@p0 AND ObjectId=@p1 AND StreamName=@p2", objectType, objectId, stream);
            if (data == null && (objectType == PageImage && !stream.EndsWith(".xml") || objectType == PageThumbnail))
                data = Store.Scalar<byte[]>("SELECT Image FROM Pages WHERE Id=@p0", objectId);
            if (data == null && objectType == BatchType)
                data = Encoding.UTF8.GetBytes(Version2.BatchTypeXml(objectId)?.ToString() ?? "");
            if (data == null && objectType == Document && stream == "Document.xml")
                data = Encoding.UTF8.GetBytes(DocumentXml(objectId)?.ToString() ?? "");
            if (data == null && objectType == Task && stream == "Verification")
                data = Encoding.UTF8.GetBytes(TaskXml(objectId)?.ToString() ?? "");
            if (data != null && data.Length == 0) data = null;
            if (data == null) { Fail(resp, 404, "No stream '" + stream + "' of object " + objectType + "/" + objectId + "."); return; }
            resp.ContentType = objectType == PageImage || objectType == PageThumbnail ? "application/octet-stream" : "text/xml";
            resp.BinaryWrite(data);
        }

        /// <summary>A document as the verification editor reads it (its DocumentXmlSchema): header, pages and registration
        /// properties, with no template, as no recognition ran; 96 dpi is the editor's own value for an unknown resolution.</summary>
        static XElement DocumentXml(int documentId)
        {
            XNamespace ns = "http://www.torlatix.com/WelleLia/Document";
            return Store.One("SELECT Id, DocIndex, ExternalId, Comment FROM Documents WHERE Id=@p0", r => new XElement(ns + "Document",
                new XAttribute("id", r.I("Id")), new XAttribute("index", r.I("DocIndex")), new XAttribute("externalId", r.S("ExternalId")), new XAttribute("comment", r.S("Comment")),
                new XElement(ns + "Pages", Store.Query("SELECT Id, Version, Comment FROM Pages WHERE DocumentId=@p0 ORDER BY PageIndex", p => new XElement(ns + "Page",
                    new XAttribute("id", p.I("Id")), new XAttribute("modification", p.I("Version")), new XAttribute("pageImageResolution", 96),
                    new XAttribute("hasColorImage", false), new XAttribute("comment", p.S("Comment"))), documentId)),
                new XElement(ns + "Properties", Store.Query("SELECT Name, Value FROM DocumentProperties WHERE DocumentId=@p0 ORDER BY rowid",
                    p => new XElement(ns + "Property", new XAttribute("name", p.S("Name")), new XAttribute("value", p.S("Value"))), documentId))), documentId);
        }

        /// <summary>A task as the data-verification app reads it (its TaskXmlSchema): one work set of the task's documents
        /// and their pages, with nothing to verify, as no recognition ran.</summary>
        static XElement TaskXml(int taskId)
        {
            XNamespace ns = "urn:http://www.torlatix.com/WelleLia/VerificationTask";
            return Store.One("SELECT b.Name FROM Tasks t JOIN Batches b ON b.Id=t.BatchId WHERE t.Id=@p0", r => new XElement(ns + "session",
                new XElement(ns + "workSet", new XAttribute("batchName", r.S("Name")),
                    Workflow.TaskDocIds(taskId).Select(d => new XElement(ns + "document", new XAttribute("id", d),
                        Store.Query("SELECT Id, Version FROM Pages WHERE DocumentId=@p0 ORDER BY PageIndex", p => new XElement(ns + "page",
                            new XAttribute("id", p.I("Id")), new XAttribute("version", p.I("Version")), new XAttribute("hasColorImage", false)), d))))), taskId);
        }

        static void Fail(HttpResponse resp, int status, string message)
        {
            resp.StatusCode = status;
            resp.ContentType = "text/plain";
            resp.Write(message);
        }
    }
}
