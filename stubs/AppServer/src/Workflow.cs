// Part of the application-server stand-in: sessions, rights and the document workflow over the store.
// Automatic stages (import, recognition, assembly, scripts, export) have no engine here: documents pass
// them at once and stop at the next queue stage (a task for an operator) or at Processed (900); passing the
// export stage leaves each document's data as its result file (Document<id>.xml).
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Web.Services.Protocols;
using System.Xml.Linq;

namespace AppServer
{
    public class SessionRow
    {
        public int Id, UserId, RoleType, StationType, ProjectId, CurrentTaskId;
    }

    public class StageRow
    {
        public int Id, ExternalId, ProjectId, BatchTypeId, Type, NextType;
        public bool IsQueue;
        public string Name, QueueRoles;
        public int[] Roles { get { return (QueueRoles ?? "").Split(new[] { ';' }, StringSplitOptions.RemoveEmptyEntries).Select(int.Parse).ToArray(); } }
    }

    public static class Workflow
    {
        public const int Processed = 900, Exceptions = 1000, Import = 100, Export = 800, Verification = 500;
        public const int Waiting = 1, InProcess = 2, Delayed = 4;
        public const int Administrator = 10;

        /// <summary>A server fault whose detail element holds its text too (the console shows a fault's detail).</summary>
        public static SoapException Fault(string message, params object[] args)
        {
            string text = string.Format(message, args);
            var detail = new System.Xml.XmlDocument().CreateElement(SoapException.DetailElementName.Name, SoapException.DetailElementName.Namespace);
            detail.InnerText = text;
            return new SoapException(text, SoapException.ServerFaultCode, "", detail);
        }

        public static SessionRow FindSession(int sessionId)
        {
            return Store.One("SELECT * FROM Sessions WHERE Id=@p0", r => new SessionRow
            {
                Id = r.I("Id"), UserId = r.I("UserId"), RoleType = r.I("RoleType"), StationType = r.I("StationType"),
                ProjectId = r.I("ProjectId"), CurrentTaskId = r.I("CurrentTaskId")
            }, sessionId);
        }

        public static SessionRow Session(int sessionId)
        {
            var s = FindSession(sessionId);
            if (s == null) throw Fault("Session {0} does not exist.", sessionId);
            return s;
        }

        /// <summary>
        /// The stations' own types as the console names them (its STATION_TYPE_n texts): the Capture station (front office, 11)
        /// 2 Batch Creation, the verification station (12) 8 Data Corrections, the data verification station (13) 7 Data Verification.
        /// </summary>
        static readonly Dictionary<int, int> ConsoleStationTypes = new Dictionary<int, int> { { 11, 2 }, { 12, 8 }, { 13, 7 } };

        public static int OpenSession(int userId, int roleType, int stationType, string clientAddress)
        {
            int consoleType;
            if (ConsoleStationTypes.TryGetValue(stationType, out consoleType)) stationType = consoleType;
            int id = Store.Insert("INSERT INTO Sessions (UserId, RoleType, StationType, ClientAddress, OpenTime) VALUES (@p0,@p1,@p2,@p3,@p4)",
                userId, roleType, stationType, clientAddress ?? "", Store.Now);
            Store.Log(19, userId, id, 0, 0, 0, "Session opened");
            return id;
        }

        /// <summary>Ends a session: tasks it held open go back to their queues.</summary>
        public static void CloseSession(int sessionId)
        {
            lock (Store.Sync)
            {
                var s = FindSession(sessionId);
                if (s == null) return;
                Store.Exec("UPDATE Tasks SET Status=@p1, SessionId=0 WHERE SessionId=@p0 AND Status=@p2", sessionId, Waiting, InProcess);
                Store.Exec("UPDATE Batches SET OpenedBySession=0 WHERE OpenedBySession=@p0", sessionId);
                Store.Exec("DELETE FROM Sessions WHERE Id=@p0", sessionId);
                Store.Log(7, s.UserId, sessionId, 0, 0, 0, "Session closed");
            }
        }

        static StageRow ReadStage(IDataRecord r)
        {
            return new StageRow
            {
                Id = r.I("Id"), ExternalId = r.I("ExternalId"), ProjectId = r.I("ProjectId"), BatchTypeId = r.I("BatchTypeId"),
                Type = r.I("Type"), NextType = r.I("NextType"), IsQueue = r.B("IsQueue"), Name = r.S("Name"), QueueRoles = r.S("QueueRoles")
            };
        }

        public static List<StageRow> Stages(string where, params object[] args)
        {
            return Store.Query("SELECT * FROM Stages WHERE " + where + " ORDER BY ProjectId, BatchTypeId, Type", ReadStage, args);
        }

        /// <summary>The stage of a batch type with the given type (stage types are the ExternalIds here).</summary>
        public static StageRow StageOf(int batchTypeId, int type)
        {
            return Stages("BatchTypeId IN (@p0, 0) AND (Type=@p1 OR ExternalId=@p1)", batchTypeId, type).FirstOrDefault();
        }

        /// <summary>Role types the user holds in a project (for a batch type, or any when batchTypeId is 0).</summary>
        public static List<int> UserRoleTypes(int userId, int projectId, int batchTypeId = 0)
        {
            return Store.Query("SELECT DISTINCT r.Type FROM UserRoles ur JOIN Roles r ON r.Id=ur.RoleId WHERE ur.UserId=@p0 AND (r.ProjectId=@p1 OR @p1<=0) AND (ur.BatchTypeId=0 OR @p2=0 OR ur.BatchTypeId=@p2)",
                r => r.I("Type"), userId, projectId, batchTypeId);
        }

        /// <summary>Whether the held role types give the role: an administrator holds every role of the project.</summary>
        public static bool Holds(List<int> held, int roleType)
        {
            return held.Contains(roleType) || held.Contains(Administrator);
        }

        /// <summary>Whether the session's user works on the queue stage: the session's role (if any) must be one of the
        /// stage's roles, and the user must hold it.</summary>
        public static bool MayWorkOn(SessionRow s, StageRow stage)
        {
            if (!stage.IsQueue) return false;
            var held = UserRoleTypes(s.UserId, stage.ProjectId, stage.BatchTypeId);
            return stage.Roles.Any(role => Holds(held, role) && (s.RoleType <= 0 || s.RoleType == role));
        }

        public static int BatchTypeOfBatch(int batchId)
        {
            return Store.Scalar<int>("SELECT BatchTypeId FROM Batches WHERE Id=@p0", batchId);
        }

        /// <summary>Moves documents to the stage of the given type and on through the automatic stages;
        /// at a queue stage they get one new task. Returns that task's id, or 0.</summary>
        public static int Route(int batchId, IList<int> docIds, int stageType, int creatorId, string comment, int priority = 0, int userId = 0)
        {
            if (docIds.Count == 0) return 0;
            var batch = Store.One("SELECT ProjectId, BatchTypeId FROM Batches WHERE Id=@p0", r => new { P = r.I("ProjectId"), T = r.I("BatchTypeId") }, batchId);
            if (batch == null) throw Fault("Batch {0} does not exist.", batchId);
            StageRow stage = StageOf(batch.T, stageType);
            if (stage == null) throw Fault("The batch type has no stage {0}.", stageType);
            for (int guard = 0; !stage.IsQueue && stage.NextType != 0 && guard < 50; guard++)
            {
                if (stage.Type == Export) foreach (int d in docIds) ExportDocument(d);
                stage = StageOf(batch.T, stage.NextType) ?? throw Fault("The batch type has no stage {0}.", stage.NextType);
            }
            foreach (int d in docIds)
            {
                Store.Exec("DELETE FROM TaskDocuments WHERE DocumentId=@p0", d);
                Store.Exec("UPDATE Documents SET StageExternalId=@p1 WHERE Id=@p0", d, stage.ExternalId);
            }
            DropEmptyTasks(batchId);
            int taskId = 0;
            if (stage.IsQueue)
            {
                long now = Store.Now;
                taskId = Store.Insert("INSERT INTO Tasks (ProjectId, BatchId, StageExternalId, Priority, Status, CreationTime, ModificationTime, Comment, UserId, CreatorId) VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p5,@p6,@p7,@p8)",
                    batch.P, batchId, stage.ExternalId, priority, Waiting, now, comment ?? "", userId, creatorId);
                foreach (int d in docIds)
                    Store.Exec("INSERT INTO TaskDocuments (TaskId, DocumentId) VALUES (@p0,@p1)", taskId, d);
                Store.Log(1, creatorId, 0, batch.P, batchId, taskId, "Task created at stage " + stage.Name);
            }
            UpdateBatchStage(batchId);
            return taskId;
        }

        /// <summary>The export stage's result of a document: its data (batch and document registration properties,
        /// pages) as XML, kept as the document's result file.</summary>
        static void ExportDocument(int documentId)
        {
            var doc = Store.One("SELECT d.Id, d.BatchId, b.Name AS BatchName FROM Documents d JOIN Batches b ON b.Id=d.BatchId WHERE d.Id=@p0",
                r => new { Id = r.I("Id"), Batch = r.I("BatchId"), BatchName = r.S("BatchName") }, documentId);
            if (doc == null) return;
            Func<string, string, int, XElement[]> props = (table, key, id) => Store.Query("SELECT Name, Value FROM " + table + " WHERE " + key + "=@p0 ORDER BY rowid",
                r => new XElement("Property", new XAttribute("name", r.S("Name")), new XAttribute("value", r.S("Value"))), id).ToArray();
            var xml = new XElement("Document", new XAttribute("id", doc.Id), new XAttribute("batchId", doc.Batch), new XAttribute("batchName", doc.BatchName),
                new XElement("BatchProperties", props("BatchProperties", "BatchId", doc.Batch)),
                new XElement("Properties", props("DocumentProperties", "DocumentId", doc.Id)),
                new XElement("Pages", Store.Query("SELECT Id, PageIndex, SourceFileName FROM Pages WHERE DocumentId=@p0 ORDER BY PageIndex",
                    r => new XElement("Page", new XAttribute("id", r.I("Id")), new XAttribute("index", r.I("PageIndex")), new XAttribute("source", r.S("SourceFileName"))), doc.Id)));
            Store.Exec("INSERT OR REPLACE INTO DocumentResults (DocumentId, FileName, Bytes) VALUES (@p0,@p1,@p2)",
                doc.Id, "Document" + doc.Id + ".xml", System.Text.Encoding.UTF8.GetBytes(xml.ToString()));
        }

        public static void DropEmptyTasks(int batchId)
        {
            Store.Exec("DELETE FROM Tasks WHERE BatchId=@p0 AND NOT EXISTS (SELECT 1 FROM TaskDocuments td WHERE td.TaskId=Tasks.Id)", batchId);
        }

        /// <summary>A batch stands at the earliest stage of its documents.</summary>
        public static void UpdateBatchStage(int batchId)
        {
            Store.Exec("UPDATE Batches SET StageExternalId=COALESCE((SELECT MIN(StageExternalId) FROM Documents WHERE BatchId=@p0), StageExternalId) WHERE Id=@p0", batchId);
        }

        public static List<int> TaskDocIds(int taskId)
        {
            return Store.Query("SELECT DocumentId FROM TaskDocuments WHERE TaskId=@p0 ORDER BY DocumentId", r => r.I("DocumentId"), taskId);
        }

        public static int TaskBatchId(int taskId)
        {
            int b = Store.Scalar<int>("SELECT BatchId FROM Tasks WHERE Id=@p0", taskId);
            if (b == 0) throw Fault("Task {0} does not exist.", taskId);
            return b;
        }

        /// <summary>Finishes a task: its documents go to the given stage type, the task ends.</summary>
        public static void FinishTask(int sessionId, int taskId, int stageType, string comment)
        {
            lock (Store.Sync)
            {
                var s = Session(sessionId);
                int batchId = TaskBatchId(taskId);
                var docs = TaskDocIds(taskId);
                Store.Exec("DELETE FROM Tasks WHERE Id=@p0", taskId);
                Store.Exec("UPDATE Sessions SET CurrentTaskId=0 WHERE CurrentTaskId=@p0", taskId);
                Route(batchId, docs, stageType, s.UserId, comment);
                Store.Log(9, s.UserId, sessionId, 0, batchId, taskId, "Task closed to stage " + stageType);
            }
        }

        public static bool DeleteBatch(int sessionId, int batchId)
        {
            lock (Store.Sync)
            {
                var s = Session(sessionId);
                int opener = Store.Scalar<int>("SELECT OpenedBySession FROM Batches WHERE Id=@p0", batchId);
                if (opener != 0 && opener != sessionId && FindSession(opener) != null) return false;
                if (Store.Scalar<int>("SELECT COUNT(*) FROM Tasks WHERE BatchId=@p0 AND Status=@p1 AND SessionId<>@p2", batchId, InProcess, sessionId) > 0) return false;
                Store.Exec("DELETE FROM Attachments WHERE BatchId=@p0", batchId);
                bool done = Store.Exec("DELETE FROM Batches WHERE Id=@p0", batchId) > 0;
                if (done) Store.Log(0, s.UserId, sessionId, 0, batchId, 0, "Batch deleted");
                return done;
            }
        }
    }
}
