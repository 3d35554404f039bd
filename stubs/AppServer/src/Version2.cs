// Part of the application-server stand-in: the server's API v2 (urn:http://www.torlatix.com/WelleLia) at
// /WelleLia11/Server/WebServices.dll?Handler=Version2 (and WebServicesExternal.dll). Only the operations that
// the project's code calls; signatures as in the callers' proxies (document/literal, wrapped, SOAPAction "#Op").
// Licence seats (GetNewTicket/UpdateTicket) are always refused: this stand-in holds no licence.
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Web.Services;
using System.Web.Services.Description;
using System.Web.Services.Protocols;
using System.Xml.Linq;
using System.Xml.Serialization;

namespace AppServer
{
    [WebService(Namespace = Version2.NS)]
    [WebServiceBinding(Name = "WelleLiaWebServiceSoap", Namespace = Version2.NS)]
    [SoapDocumentService(RoutingStyle = SoapServiceRoutingStyle.RequestElement)]
    public partial class Version2 : WebService
    {
        public const string NS = "urn:http://www.torlatix.com/WelleLia";

        int Me { get { return Global.CurrentUserId; } }

        static SoapException Fault(string m, params object[] a) { return Workflow.Fault(m, a); }

        // ---- readers ----
        static Project ReadProject(IDataRecord r)
        {
            return new Project { Id = r.I("Id"), Name = r.S("Name"), Guid = r.S("Guid"), IsTestProject = r.B("IsTestProject") };
        }

        static BatchType ReadBatchType(IDataRecord r)
        {
            return new BatchType { Id = r.I("Id"), Name = r.S("Name"), Description = r.S("Description") };
        }

        static BatchType WithDefs(BatchType t)
        {
            t.PropertyDefs = Store.Query("SELECT * FROM PropertyDefs WHERE BatchTypeId=@p0 ORDER BY Id",
                r => new RegistrationPropertyDef { Id = r.I("Id"), Name = r.S("Name"), IsRequired = r.B("IsRequired") }, t.Id).ToArray();
            t.PropertyDefsCount = t.PropertyDefs.Length;
            return t;
        }

        static RegistrationProperty[] Props(string table, string key, int id)
        {
            return Store.Query("SELECT Name, Value FROM " + table + " WHERE " + key + "=@p0 ORDER BY rowid",
                r => new RegistrationProperty { Name = r.S("Name"), Value = r.S("Value") }, id).ToArray();
        }

        static void SetProps(string table, string key, int id, RegistrationProperty[] props)
        {
            Store.Exec("DELETE FROM " + table + " WHERE " + key + "=@p0", id);
            foreach (var p in props ?? new RegistrationProperty[0])
                if (p != null && p.Name != null)
                    Store.Exec("INSERT OR REPLACE INTO " + table + " (" + key + ", Name, Value) VALUES (@p0,@p1,@p2)", id, p.Name, p.Value ?? "");
        }

        static Batch ReadBatch(IDataRecord r)
        {
            var b = new Batch { Id = r.I("Id"), Name = r.S("Name"), BatchTypeId = r.I("BatchTypeId"), Priority = r.I("Priority"), Description = r.S("Description") };
            b.Properties = Props("BatchProperties", "BatchId", b.Id);
            b.PropertiesCount = b.Properties.Length;
            return b;
        }

        const string BatchCounts = "SELECT b.*, (SELECT COUNT(*) FROM Documents d WHERE d.BatchId=b.Id) AS Docs, " +
            "(SELECT COUNT(*) FROM Pages p JOIN Documents d ON d.Id=p.DocumentId WHERE d.BatchId=b.Id) AS PageCount, " +
            // a document at a stage has passed the stages before it
            "(SELECT COUNT(*) FROM Documents d WHERE d.BatchId=b.Id AND d.StageExternalId>300 AND d.StageExternalId<1000) AS Assembled, " +
            "(SELECT COUNT(*) FROM Documents d WHERE d.BatchId=b.Id AND d.StageExternalId>200 AND d.StageExternalId<1000) AS Recognized, " +
            "(SELECT COUNT(*) FROM Documents d WHERE d.BatchId=b.Id AND d.StageExternalId>500 AND d.StageExternalId<1000) AS Verified, " +
            "(SELECT COUNT(*) FROM Documents d WHERE d.BatchId=b.Id AND d.StageExternalId=900) AS Exported, " +
            "(SELECT COUNT(*) FROM Attachments a WHERE a.Type=11 AND a.ObjectId=b.Id) AS Attached FROM Batches b ";

        static DetailedBatch2 ReadDetailed(IDataRecord r)
        {
            var b = new DetailedBatch2
            {
                Id = r.I("Id"), Name = r.S("Name"), BatchTypeId = r.I("BatchTypeId"), Priority = r.I("Priority"), Description = r.S("Description"),
                HasAttachments = r.I("Attached") > 0, CreationDate = r.L("CreationDate"), DocumentsCount = r.I("Docs"), PagesCount = r.I("PageCount"),
                AssembledDocumentsCount = r.I("Assembled"), RecognizedDocumentsCount = r.I("Recognized"), VerifiedDocumentsCount = r.I("Verified"),
                ExportedDocumentsCount = r.I("Exported"), StageExternalId = r.I("StageExternalId"), ErrorText = r.S("ErrorText"), OwnerId = r.I("OwnerId")
            };
            b.Properties = Props("BatchProperties", "BatchId", b.Id);
            b.PropertiesCount = b.Properties.Length;
            return b;
        }

        static DetailedBatch ToV1(DetailedBatch2 b)
        {
            return new DetailedBatch
            {
                Id = b.Id, Name = b.Name, BatchTypeId = b.BatchTypeId, Priority = b.Priority, Description = b.Description, Properties = b.Properties,
                PropertiesCount = b.PropertiesCount, CreationDate = b.CreationDate, DocumentsCount = b.DocumentsCount, PagesCount = b.PagesCount,
                AssembledDocumentsCount = b.AssembledDocumentsCount, RecognizedDocumentsCount = b.RecognizedDocumentsCount,
                VerifiedDocumentsCount = b.VerifiedDocumentsCount, ExportedDocumentsCount = b.ExportedDocumentsCount, StageExternalId = b.StageExternalId
            };
        }

        static List<DetailedBatch2> DetailedBatches(int projectId, int userId, bool onlyPrivate)
        {
            return Store.Query(BatchCounts + "WHERE b.ProjectId=@p0 AND (@p2=0 OR b.OwnerId=@p1) AND b.DelayedRemove=0 ORDER BY b.Id", ReadDetailed, projectId, userId, onlyPrivate ? 1 : 0);
        }

        static Page2 ReadPage2(IDataRecord r)
        {
            return new Page2
            {
                Id = r.I("Id"), PageIndex = r.I("PageIndex"), SourceFileName = r.S("SourceFileName"), SourcePageNumber = r.I("SourcePageNumber"),
                SourceType = r.I("SourceType"), SourceDetails = r.S("SourceDetails"), Comment = r.S("Comment"), ExternalId = r.S("ExternalId"),
                FileVersion = r.I("Version"), Flags = r.I("Flags"), ErrorText = "",
                HasAttachments = Store.Scalar<int>("SELECT COUNT(*) FROM Attachments WHERE Type=10 AND ObjectId=@p0", r.I("Id")) > 0
            };
        }

        static Document2 ReadDocument2(IDataRecord r)
        {
            int id = r.I("Id");
            var d = new Document2
            {
                Id = id, BatchId = r.I("BatchId"), DocIndex = r.I("DocIndex"), Priority = r.I("Priority"), ExternalId = r.S("ExternalId"),
                OwnerId = r.I("OwnerId"), StageExternalId = r.I("StageExternalId"), ErrorText = r.S("ErrorText"), Flags = r.I("Flags"),
                FileVersion = r.I("FileVersion"), IsProcessed = r.I("StageExternalId") == Workflow.Processed,
                TaskId = Store.Scalar<int>("SELECT TaskId FROM TaskDocuments WHERE DocumentId=@p0", id),
                HasAttachments = Store.Scalar<int>("SELECT COUNT(*) FROM Attachments WHERE Type=9 AND ObjectId=@p0", id) > 0
            };
            d.Pages = Store.Query("SELECT * FROM Pages WHERE DocumentId=@p0 ORDER BY PageIndex", ReadPage2, id).ToArray();
            d.PageCount = d.Pages.Length;
            d.Properties = Props("DocumentProperties", "DocumentId", id);
            d.PropertiesCount = d.Properties.Length;
            return d;
        }

        static TaskExt ReadTask(IDataRecord r)
        {
            return new TaskExt
            {
                Id = r.I("Id"), ProjectId = r.I("ProjectId"), BatchId = r.I("BatchId"), Priority = r.I("Priority"), Status = (uint)r.I("Status"),
                CreationTime = r.L("CreationTime"), ModificationTime = r.L("ModificationTime"), Comment = r.S("Comment"), StageType = r.I("StageType"),
                UserId = r.I("UserId"), Flags = r.I("Flags"), CreatorId = r.I("CreatorId"), BatchName = r.S("BatchName"), StageExternalId = r.I("StageExternalId")
            };
        }

        static Task ToTask(TaskExt t)
        {
            return new Task
            {
                Id = t.Id, ProjectId = t.ProjectId, BatchId = t.BatchId, Priority = t.Priority, Status = t.Status, CreationTime = t.CreationTime,
                ModificationTime = t.ModificationTime, Comment = t.Comment, StageType = t.StageType, UserId = t.UserId, Flags = t.Flags,
                CreatorId = t.CreatorId, BatchName = t.BatchName
            };
        }

        const string TaskSelect = "SELECT t.*, s.Type AS StageType, s.Id AS StageId, b.Name AS BatchName, b.BatchTypeId, b.OwnerId FROM Tasks t " +
            "JOIN Batches b ON b.Id=t.BatchId JOIN Stages s ON s.ExternalId=t.StageExternalId AND s.BatchTypeId IN (b.BatchTypeId, 0) ";

        /// <summary>Tasks of a project the session's user may work on, at the stages that pass the filter.</summary>
        static List<TaskExt> VisibleTasks(SessionRow s, int projectId, Func<StageRow, bool> stageFilter, string statusWhere, bool onlyPrivate)
        {
            var stages = Workflow.Stages("ProjectId=@p0 AND IsQueue=1", projectId).Where(st => stageFilter(st) && Workflow.MayWorkOn(s, st)).Select(st => st.Id).ToList();
            if (stages.Count == 0) return new List<TaskExt>();
            return Store.Query(TaskSelect + "WHERE t.ProjectId=@p0 AND (t.UserId=0 OR t.UserId=@p1) AND (@p2=0 OR b.OwnerId=@p1) AND " + statusWhere +
                " AND s.Id IN (" + string.Join(",", stages) + ") ORDER BY t.Priority DESC, t.Id", ReadTask, projectId, s.UserId, onlyPrivate ? 1 : 0);
        }

        /// <summary>Takes the first waiting task for the session (opens it) and returns its id, or 0.</summary>
        static int TakeTask(int sessionId, int projectId, Func<StageRow, bool> stageFilter, bool onlyPrivate)
        {
            lock (Store.Sync)
            {
                var s = Workflow.Session(sessionId);
                var t = VisibleTasks(s, projectId, stageFilter, "t.Status=" + Workflow.Waiting, onlyPrivate).FirstOrDefault();
                if (t == null) return 0;
                Open(s, t.Id);
                return t.Id;
            }
        }

        static void Open(SessionRow s, int taskId)
        {
            Store.Exec("UPDATE Tasks SET Status=@p1, SessionId=@p2, ModificationTime=@p3 WHERE Id=@p0", taskId, Workflow.InProcess, s.Id, Store.Now);
            Store.Exec("UPDATE Sessions SET CurrentTaskId=@p1 WHERE Id=@p0", s.Id, taskId);
            Store.Log(15, s.UserId, s.Id, 0, 0, taskId, "Task opened");
        }

        static TaskList List(IEnumerable<TaskExt> tasks)
        {
            var a = tasks.Select(ToTask).ToArray();
            return new TaskList { Tasks = a, TasksCount = a.Length };
        }

        static TaskListExt ListExt(IEnumerable<TaskExt> tasks)
        {
            var a = tasks.ToArray();
            return new TaskListExt { Tasks = a, TasksCount = a.Length };
        }

        static int[] Ids(int[] ids) { return ids ?? new int[0]; }

        /// <summary>Stages of a type; type 0 (Any) takes every stage.</summary>
        static Func<StageRow, bool> OfType(int type) { return st => type <= 0 || st.Type == type; }

        static readonly Dictionary<int, string> StageTypeNames = new Dictionary<int, string>
        {
            { 100, "Import" }, { 150, "Rescan" }, { 200, "Recognition" }, { 250, "Unattended" }, { 260, "Script" }, { 300, "BatchAssembling" },
            { 390, "PrepareDataVerification" }, { 400, "DataVerification" }, { 410, "CommitDataVerificaion" }, { 490, "PrepareVerification" },
            { 500, "Verification" }, { 510, "CommitVerificaion" }, { 520, "DoubleVerificationMerge" }, { 600, "BatchValidation" },
            { 700, "ExportConfirmation" }, { 780, "PrepareExport" }, { 800, "Export" }, { 900, "Processed" }, { 1000, "Exceptions" }, { 2000, "UserDefined" }
        };

        /// <summary>The batch type's definition as the stations read it (namespace and names of the document XML schema):
        /// name, routing schema (stages and their edges), registration properties and templates.</summary>
        public static XDocument BatchTypeXml(int batchTypeId)
        {
            XNamespace bt = "http://www.torlatix.com/WelleLia/BatchType";
            var type = Store.One("SELECT * FROM BatchTypes WHERE Id=@p0", ReadBatchType, batchTypeId);
            if (type == null) return null;
            var stages = Workflow.Stages("BatchTypeId IN (@p0, 0)", batchTypeId);
            Func<int, int> idOf = t => stages.Where(s => s.Type == t).Select(s => s.ExternalId).FirstOrDefault();
            return new XDocument(new XElement(bt + "BatchType", new XAttribute(XNamespace.Xmlns + "bt", bt),
                new XAttribute("name", type.Name), new XAttribute("defaultPriority", "Normal"),
                new XElement(bt + "RoutingSchema", new XAttribute("deleteExportedDocumentsImmediately", "false"), new XAttribute("deleteExportedDocumentsDelay", "0"),
                    new XElement(bt + "Stages", stages.Select(s => new XElement(bt + "Stage",
                        new XAttribute("id", s.ExternalId), new XAttribute("type", StageTypeNames.TryGetValue(s.Type, out string n) ? n : "UserDefined"), new XAttribute("name", s.Name),
                        new XElement(bt + "Edges", s.NextType != 0 && idOf(s.NextType) != 0 ? new XElement(bt + "Edge", new XAttribute("destination", idOf(s.NextType))) : null))))),
                new XElement(bt + "ImageProcessingOptions", new XAttribute("rotate", "NoRotation")),
                new XElement(bt + "RegistrationProperties", WithDefs(type).PropertyDefs.Select(d => new XElement(bt + "Property", new XAttribute("name", d.Name), new XAttribute("isRequired", d.IsRequired ? "true" : "false")))),
                new XElement(bt + "SelectedDefinitions", Store.Query("SELECT Id, Name FROM Templates WHERE BatchTypeId IN (@p0, 0) AND ProjectId=(SELECT ProjectId FROM BatchTypes WHERE Id=@p0) ORDER BY Id",
                    r => new XElement(bt + "Definition", new XAttribute("id", r.I("Id")), new XAttribute("name", r.S("Name"))), batchTypeId))));
        }

        static List<StageRow> StagesFor(int projectId, int batchTypeId, int stageType, string stageName)
        {
            return Workflow.Stages("(ProjectId=@p0 OR @p0<=0) AND (BatchTypeId=@p1 OR @p1<=0) AND (Type=@p2 OR @p2<=0) AND (@p3 IS NULL OR @p3='' OR Name=@p3)",
                projectId, batchTypeId, stageType, stageName);
        }
    }
}
