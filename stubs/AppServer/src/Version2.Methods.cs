// Part of the application-server stand-in: the web methods of API v2 (see Version2.cs).
using System;
using System.Collections.Generic;
using System.Linq;
using System.Web.Services;
using System.Web.Services.Description;
using System.Web.Services.Protocols;
using System.Xml.Serialization;

namespace AppServer
{
    public partial class Version2
    {
        [WebMethod]
        [SoapDocumentMethodAttribute("#OpenSession", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public int OpenSession()
        {
            return Workflow.OpenSession(Me, 0, 0, Context.Request.Cookies["WelleLiaTmpClip"]?.Value);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#OpenSessionEx", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public int OpenSessionEx(int roleType, int stationType)
        {
            return Workflow.OpenSession(Me, roleType, stationType, Context.Request.Cookies["WelleLiaTmpClip"]?.Value);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#CloseSession", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void CloseSession(int sessionId)
        {
            Workflow.CloseSession(sessionId);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#IsSessionExists", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public bool IsSessionExists(int sessionId)
        {
            return Workflow.FindSession(sessionId) != null;
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#AddUserIfNotExist", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("userId")]
        public int AddUserIfNotExist()
        {
            return Me;
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetUser", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public bool GetUser(int userId, out User user)
        {
            user = Store.One("SELECT Id, Name, FullName FROM Users WHERE Id=@p0", r => new User { Id = r.I("Id"), Name = r.S("Name"), FullName = r.S("FullName") }, userId);
            return user != null;
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetRoles", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlArrayItemAttribute(IsNullable = false), XmlArrayAttribute("roles", IsNullable = true)]
        public Role[] GetRoles(int projectId)
        {
            return Store.Query("SELECT * FROM Roles WHERE ProjectId=@p0 ORDER BY Type", r => new Role { Id = r.I("Id"), Type = r.I("Type"), Name = r.S("Name"), ProjectId = r.I("ProjectId"), Attributes = r.I("Attributes") }, projectId).ToArray();
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetUserRoles", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlArrayAttribute("roles", IsNullable = true)]
        public int[] GetUserRoles(int projectId)
        {
            return Workflow.UserRoleTypes(Me, projectId).ToArray();
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetNewTicket", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public bool GetNewTicket(int sessionId, int stationType, out TicketInfo ticketInfo)
        {
            // licence seats: none held, always refused
            Workflow.Session(sessionId);
            ticketInfo = new TicketInfo { StationType = stationType };
            return false;
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#UpdateTicket", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public bool UpdateTicket(int sessionId, int ticketId, out TicketInfo ticketInfo)
        {
            Workflow.Session(sessionId);
            ticketInfo = new TicketInfo();
            return false;
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#ReleaseTicket", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void ReleaseTicket(int sessionId, int ticketId)
        {
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetSettingValue", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public string GetSettingValue(int userId, int projectId, int batchTypeId, string settingName)
        {
            return Store.Scalar<string>("SELECT Value FROM Settings WHERE UserId=@p0 AND ProjectId=@p1 AND BatchTypeId=@p2 AND Name=@p3", userId, projectId, batchTypeId, settingName) ?? "";
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#SetSettingValue", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void SetSettingValue(int userId, int projectId, int batchTypeId, string settingName, string settingValue)
        {
            Store.Exec("INSERT OR REPLACE INTO Settings (UserId, ProjectId, BatchTypeId, Name, Value) VALUES (@p0,@p1,@p2,@p3,@p4)", userId, projectId, batchTypeId, settingName, settingValue);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetUserStatistics", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("userStat")]
        public UserStatistics GetUserStatistics(int userId, long fromDate, long toDate)
        {
            return new UserStatistics
            {
                BatchesCount = Store.Scalar<int>("SELECT COUNT(*) FROM Batches WHERE OwnerId=@p0 AND CreationDate BETWEEN @p1 AND @p2", userId, fromDate, toDate),
                DocumentsCount = Store.Scalar<int>("SELECT COUNT(*) FROM Documents d JOIN Batches b ON b.Id=d.BatchId WHERE b.OwnerId=@p0 AND b.CreationDate BETWEEN @p1 AND @p2", userId, fromDate, toDate),
                PagesCount = Store.Scalar<int>("SELECT COUNT(*) FROM Pages p JOIN Documents d ON d.Id=p.DocumentId JOIN Batches b ON b.Id=d.BatchId WHERE b.OwnerId=@p0 AND b.CreationDate BETWEEN @p1 AND @p2", userId, fromDate, toDate)
            };
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetProjects", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlArrayAttribute("projects", IsNullable = true), XmlArrayItemAttribute(IsNullable = false)]
        public Project[] GetProjects()
        {
            return Store.Query("SELECT * FROM Projects ORDER BY Id", ReadProject).ToArray();
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetProjectsForUser", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlArrayAttribute("projects", IsNullable = true), XmlArrayItemAttribute(IsNullable = false)]
        public Project[] GetProjectsForUser(int userId, int roleType)
        {
            // roleType -1: any role
            return Store.Query("SELECT * FROM Projects p WHERE EXISTS (SELECT 1 FROM UserRoles ur JOIN Roles r ON r.Id=ur.RoleId WHERE ur.UserId=@p0 AND r.ProjectId=p.Id AND (@p1<0 OR r.Type=@p1)) ORDER BY Id",
                ReadProject, userId, roleType).ToArray();
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#OpenProject", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public int OpenProject(int sessionId, string projectNameOrGuid)
        {
            var s = Workflow.Session(sessionId);
            int id = Store.Scalar<int>("SELECT Id FROM Projects WHERE Name=@p0 OR Guid=@p0 COLLATE NOCASE", projectNameOrGuid);
            if (id == 0) throw Fault("Project {0} does not exist.", projectNameOrGuid);
            Store.Exec("UPDATE Sessions SET ProjectId=@p1 WHERE Id=@p0", s.Id, id);
            return id;
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetAllowedBatchTypes", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlArrayItemAttribute(IsNullable = false),                  XmlArrayAttribute("batchTypeIds", IsNullable = true)]
        public BatchTypeIdentity[] GetAllowedBatchTypes(int userId, int roleType, int projectId)
        {
            // batch types of the project (0: every project) for which the user holds the role (an administrator holds every role)
            return Store.Query("SELECT DISTINCT bt.Id, bt.ProjectId FROM BatchTypes bt JOIN Roles r ON r.ProjectId=bt.ProjectId JOIN UserRoles ur ON ur.RoleId=r.Id " +
                "WHERE ur.UserId=@p0 AND (r.Type=@p1 OR @p1<0 OR r.Type=@p3) AND (bt.ProjectId=@p2 OR @p2<=0) AND (ur.BatchTypeId=0 OR ur.BatchTypeId=bt.Id) ORDER BY bt.Id",
                r => new BatchTypeIdentity { Id = r.I("Id"), ProjectId = r.I("ProjectId") }, userId, roleType, projectId, Workflow.Administrator).ToArray();
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#HasRightsForBatchType", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public bool HasRightsForBatchType(int sessionId, int projectId, int batchTypeId, int roleType)
        {
            var s = Workflow.Session(sessionId);
            return Workflow.Holds(Workflow.UserRoleTypes(s.UserId, projectId, batchTypeId), roleType);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetBatchTypes", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlArrayAttribute("batchTypes", IsNullable = true), XmlArrayItemAttribute(IsNullable = false)]
        public BatchType[] GetBatchTypes(int projectId)
        {
            return Store.Query("SELECT * FROM BatchTypes WHERE ProjectId=@p0 ORDER BY Id", ReadBatchType, projectId).Select(WithDefs).ToArray();
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetBatchType", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public BatchType GetBatchType(int batchTypeId)
        {
            var t = Store.One("SELECT * FROM BatchTypes WHERE Id=@p0", ReadBatchType, batchTypeId);
            if (t == null) throw Fault("Batch type {0} does not exist.", batchTypeId);
            return WithDefs(t);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetProcessingStages", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlArrayAttribute("stages", IsNullable = true), XmlArrayItemAttribute(IsNullable = false)]
        public ProcessingStage[] GetProcessingStages(int projectId, int batchTypeId, int stageType, string stageName)
        {
            return StagesFor(projectId, batchTypeId, stageType, stageName).Select(s => new ProcessingStage { Id = s.Id, ProjectId = s.ProjectId, BatchTypeId = s.BatchTypeId, Type = s.Type, Name = s.Name }).ToArray();
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetProcessingStagesExt", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlArrayAttribute("stagesExt", IsNullable = true), XmlArrayItemAttribute(IsNullable = false)]
        public ProcessingStageExt[] GetProcessingStagesExt(int projectId, int batchTypeId, int stageType, string stageName)
        {
            return StagesFor(projectId, batchTypeId, stageType, stageName).Select(s => new ProcessingStageExt { Id = s.Id, ExternalId = s.ExternalId, ProjectId = s.ProjectId, BatchTypeId = s.BatchTypeId, Type = s.Type, Name = s.Name }).ToArray();
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetTemplates", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlArrayAttribute("templates", IsNullable = true), XmlArrayItemAttribute(IsNullable = false)]
        public Template[] GetTemplates(int projectId)
        {
            return Store.Query("SELECT * FROM Templates WHERE ProjectId=@p0 ORDER BY Id", r => new Template { Id = r.I("Id"), Name = r.S("Name"), Version = r.I("Version"), IsDisabled = r.B("IsDisabled") }, projectId).ToArray();
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetBatchTypeTemplates", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlArrayAttribute("templateIds", IsNullable = true)]
        public int[] GetBatchTypeTemplates(int projectId, int batchTypeId)
        {
            return Store.Query("SELECT Id FROM Templates WHERE ProjectId=@p0 AND BatchTypeId IN (@p1, 0) ORDER BY Id", r => r.I("Id"), projectId, batchTypeId).ToArray();
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetBatch", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public Batch GetBatch(int batchId)
        {
            var b = Store.One("SELECT * FROM Batches WHERE Id=@p0", ReadBatch, batchId);
            if (b == null) throw Fault("Batch {0} does not exist.", batchId);
            return b;
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#UpdateBatch", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void UpdateBatch(int sessionId, Batch batch)
        {
            var s = Workflow.Session(sessionId);
            if (batch == null) throw Fault("No batch given.");
            if (Store.Exec("UPDATE Batches SET Name=COALESCE(@p1, Name), Priority=@p2, Description=COALESCE(@p3, Description) WHERE Id=@p0", batch.Id, batch.Name, batch.Priority, batch.Description) == 0)
                throw Fault("Batch {0} does not exist.", batch.Id);
            if (batch.Properties != null) SetProps("BatchProperties", "BatchId", batch.Id, batch.Properties);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetDetailedBatch", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public DetailedBatch GetDetailedBatch(int batchId)
        {
            return ToV1(GetDetailedBatch2(batchId));
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetDetailedBatch2", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public DetailedBatch2 GetDetailedBatch2(int batchId)
        {
            var b = Store.One(BatchCounts + "WHERE b.Id=@p0", ReadDetailed, batchId);
            if (b == null) throw Fault("Batch {0} does not exist.", batchId);
            return b;
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetDetailedBatches", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlArrayAttribute("detailedBatches", IsNullable = true), XmlArrayItemAttribute(IsNullable = false)]
        public DetailedBatch[] GetDetailedBatches(int projectId, int userId, bool onlyPrivateBatches)
        {
            return DetailedBatches(projectId, userId, onlyPrivateBatches).Select(ToV1).ToArray();
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetDetailedBatches2", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlArrayItemAttribute(IsNullable = false), XmlArrayAttribute("detailedBatches", IsNullable = true)]
        public DetailedBatch2[] GetDetailedBatches2(int projectId, int userId, bool onlyPrivateBatches)
        {
            return DetailedBatches(projectId, userId, onlyPrivateBatches).ToArray();
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#AddNewBatchExt", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public int AddNewBatchExt(int sessionId, int projectId, Batch batch, int ownerId)
        {
            var s = Workflow.Session(sessionId);
            if (batch == null) throw Fault("No batch given.");
            if (Store.Scalar<int>("SELECT COUNT(*) FROM BatchTypes WHERE Id=@p0 AND ProjectId=@p1", batch.BatchTypeId, projectId) == 0)
                throw Fault("Batch type {0} does not exist in project {1}.", batch.BatchTypeId, projectId);
            if (!Workflow.UserRoleTypes(s.UserId, projectId, batch.BatchTypeId).Any())
                throw Fault("The user has no rights for batch type {0}.", batch.BatchTypeId);
            lock (Store.Sync)
            {
                int id = Store.Insert("INSERT INTO Batches (ProjectId, BatchTypeId, Name, Priority, Description, CreationDate, OwnerId, StageExternalId) VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7)",
                    projectId, batch.BatchTypeId, batch.Name ?? "", batch.Priority, batch.Description ?? "", Store.Now, Math.Max(ownerId, 0), Workflow.Import);
                SetProps("BatchProperties", "BatchId", id, batch.Properties);
                Store.Log(0, s.UserId, sessionId, projectId, id, 0, "Batch created");
                return id;
            }
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#OpenBatch", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public bool OpenBatch(int sessionId, int batchId)
        {
            Workflow.Session(sessionId);
            lock (Store.Sync)
            {
                int opener = Store.Scalar<int>("SELECT OpenedBySession FROM Batches WHERE Id=@p0", batchId);
                if (opener != 0 && opener != sessionId && Workflow.FindSession(opener) != null) return false;
                return Store.Exec("UPDATE Batches SET OpenedBySession=@p1 WHERE Id=@p0", batchId, sessionId) > 0;
            }
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#CloseBatch", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void CloseBatch(int sessionId, int batchId)
        {
            Workflow.Session(sessionId);
            Store.Exec("UPDATE Batches SET OpenedBySession=0 WHERE Id=@p0 AND OpenedBySession=@p1", batchId, sessionId);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#ProcessBatch", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void ProcessBatch(int sessionId, int batchId)
        {
            // documents still at import go into the workflow
            lock (Store.Sync)
            {
                var s = Workflow.Session(sessionId);
                var docs = Store.Query("SELECT Id FROM Documents WHERE BatchId=@p0 AND StageExternalId<=@p1 ORDER BY DocIndex", r => r.I("Id"), batchId, Workflow.Import);
                // an e-form (an empty batch named after one of its batch type's templates): the form's empty document is
                // made from that template and goes straight to the verification queue
                string form = docs.Count > 0 ? null : Store.One("SELECT t.Name FROM Batches b JOIN Templates t ON t.ProjectId=b.ProjectId AND t.BatchTypeId IN (b.BatchTypeId, 0) AND t.Name=b.Name WHERE b.Id=@p0", r => r.S("Name"), batchId);
                if (form != null)
                    docs.Add(Store.Insert("INSERT INTO Documents (BatchId, DocIndex, OwnerId, StageExternalId, TemplateName) VALUES (@p0,0,@p1,@p2,@p3)", batchId, s.UserId, Workflow.Import, form));
                Store.Exec("UPDATE Batches SET OpenedBySession=0 WHERE Id=@p0 AND OpenedBySession=@p1", batchId, sessionId);
                var next = Workflow.StageOf(Workflow.BatchTypeOfBatch(batchId), Workflow.Import);
                if (next == null) throw Fault("Batch {0} does not exist.", batchId);
                int priority = Store.Scalar<int>("SELECT Priority FROM Batches WHERE Id=@p0", batchId);
                Workflow.Route(batchId, docs, form != null ? Workflow.Verification : next.NextType, s.UserId, "", priority);
            }
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#DeleteBatch", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public bool DeleteBatch(int sessionId, int batchId)
        {
            return Workflow.DeleteBatch(sessionId, batchId);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetDocuments", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlArrayItemAttribute(IsNullable = false),                  XmlArrayAttribute("documents", IsNullable = true)]
        public Document[] GetDocuments(int batchId)
        {
            return Store.Query("SELECT * FROM Documents WHERE BatchId=@p0 ORDER BY DocIndex", ReadDocument2, batchId).Select(d => new Document
            {
                Id = d.Id, PageCount = d.PageCount, IsProcessed = d.IsProcessed, ErrorText = d.ErrorText,
                Pages = d.Pages.Select(p => new Page { Id = p.Id, SourceFileName = p.SourceFileName, SourcePageNumber = p.SourcePageNumber, ErrorText = p.ErrorText, FileVersion = p.FileVersion }).ToArray()
            }).ToArray();
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetDocuments2", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlArrayItemAttribute(IsNullable = false),                  XmlArrayAttribute("documents", IsNullable = true)]
        public Document2[] GetDocuments2(int batchId)
        {
            return Store.Query("SELECT * FROM Documents WHERE BatchId=@p0 ORDER BY DocIndex", ReadDocument2, batchId).ToArray();
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#AddNewDocumentEx", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public int AddNewDocumentEx(int sessionId, int batchId, DocumentEx document, File file, bool excludeFromAutomaticAssembling)
        {
            // one image file makes a new document of one page
            var s = Workflow.Session(sessionId);
            if (file == null || file.Bytes == null) throw Fault("No image file given.");
            lock (Store.Sync)
            {
                int stage = Store.Scalar<int>("SELECT StageExternalId FROM Batches WHERE Id=@p0", batchId);
                if (stage == 0) throw Fault("Batch {0} does not exist.", batchId);
                int opener = Store.Scalar<int>("SELECT OpenedBySession FROM Batches WHERE Id=@p0", batchId);
                if (opener != 0 && opener != sessionId && Workflow.FindSession(opener) != null) throw Fault("Batch {0} is open in another session.", batchId);
                int index = Store.Scalar<int>("SELECT COALESCE(MAX(DocIndex), -1) + 1 FROM Documents WHERE BatchId=@p0", batchId);
                int id = Store.Insert("INSERT INTO Documents (BatchId, DocIndex, Priority, ExternalId, OwnerId, StageExternalId) VALUES (@p0,@p1,@p2,@p3,@p4,@p5)",
                    batchId, index, document != null ? document.Priority : 0, document?.ExternalId ?? "", s.UserId, Workflow.Import);
                if (document != null) SetProps("DocumentProperties", "DocumentId", id, document.Properties);
                var page = document?.Pages?.FirstOrDefault();
                Store.Exec("INSERT INTO Pages (DocumentId, PageIndex, SourceFileName, SourcePageNumber, Image) VALUES (@p0, 0, @p1, @p2, @p3)",
                    id, page?.SourceFileName ?? file.Name ?? "", page != null ? page.SourcePageNumber : 0, file.Bytes);
                Store.Log(0, s.UserId, sessionId, 0, batchId, 0, "Document added");
                return id;
            }
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#DeleteDocument", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public bool DeleteDocument(int sessionId, int batchId, int documentId)
        {
            var s = Workflow.Session(sessionId);
            lock (Store.Sync)
            {
                bool done = Store.Exec("DELETE FROM Documents WHERE Id=@p0 AND BatchId=@p1", documentId, batchId) > 0;
                if (done)
                {
                    Workflow.DropEmptyTasks(batchId);
                    Workflow.UpdateBatchStage(batchId);
                    Store.Log(0, s.UserId, sessionId, 0, batchId, 0, "Document deleted");
                }
                return done;
            }
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetDocument2", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public Document2 GetDocument2(int batchId, int documentId)
        {
            var d = Store.One("SELECT * FROM Documents WHERE Id=@p0 AND BatchId=@p1", ReadDocument2, documentId, batchId);
            if (d == null) throw Fault("Document {0} does not exist.", documentId);
            return d;
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#SetDocumentProperties", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void SetDocumentProperties(int sessionId, int batchId, int documentId, [XmlArrayAttribute(IsNullable = true),             XmlArrayItemAttribute(IsNullable = false)] RegistrationProperty[] properties)
        {
            Workflow.Session(sessionId);
            if (Store.Scalar<int>("SELECT COUNT(*) FROM Documents WHERE Id=@p0 AND BatchId=@p1", documentId, batchId) == 0) throw Fault("Document {0} does not exist.", documentId);
            SetProps("DocumentProperties", "DocumentId", documentId, properties);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#SetDocumentPriority", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void SetDocumentPriority(int sessionId, int documentId, int priority)
        {
            Workflow.Session(sessionId);
            Store.Exec("UPDATE Documents SET Priority=@p1 WHERE Id=@p0", documentId, priority);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetDocumentResultsList", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlArrayAttribute("fileNames", IsNullable = true), XmlArrayItemAttribute(IsNullable = false)]
        public string[] GetDocumentResultsList(int documentId)
        {
            return Store.Query("SELECT FileName FROM DocumentResults WHERE DocumentId=@p0 ORDER BY FileName", r => r.S("FileName"), documentId).ToArray();
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#LoadDocumentResult", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public File LoadDocumentResult(int documentId, string fileName)
        {
            var f = Store.One("SELECT FileName, Bytes FROM DocumentResults WHERE DocumentId=@p0 AND FileName=@p1", r => new File { Name = r.S("FileName"), Bytes = r.Bytes("Bytes") }, documentId, fileName);
            if (f == null) throw Fault("Document {0} has no result {1}.", documentId, fileName);
            return f;
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetAvailableQueues", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlArrayItemAttribute(IsNullable = false), XmlArrayAttribute("queueInfo", IsNullable = true)]
        public Queue[] GetAvailableQueues(int sessionId, int projectId)
        {
            var s = Workflow.Session(sessionId);
            var queues = new List<Queue>();
            foreach (var st in Workflow.Stages("ProjectId=@p0 AND IsQueue=1", projectId).Where(st => Workflow.MayWorkOn(s, st)))
            {
                Func<string, int> count = where => Store.Scalar<int>("SELECT COUNT(*) FROM Tasks t JOIN Batches b ON b.Id=t.BatchId WHERE t.StageExternalId=@p0 AND b.BatchTypeId=@p1 AND " + where, st.ExternalId, st.BatchTypeId, s.UserId);
                queues.Add(new Queue
                {
                    Id = st.Id, Name = st.Name, StageType = st.Type, IsEnabled = true,
                    TasksCount = count("t.Status IN (1,2) AND (t.UserId=0 OR t.UserId=@p2)"),
                    UserTasksCount = count("t.Status IN (1,2) AND t.UserId=@p2"),
                    PostponedTaskCount = count("t.Status=4 AND (t.UserId=0 OR t.UserId=@p2)")
                });
            }
            return queues.ToArray();
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetAvailableTasks", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public TaskList GetAvailableTasks(int sessionId, int projectId, int processingStage)
        {
            return List(VisibleTasks(Workflow.Session(sessionId), projectId, OfType(processingStage), "t.Status IN (1,2)", false));
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetAvailableTasksByStageId", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public TaskList GetAvailableTasksByStageId(int sessionId, int projectId, [XmlArrayItemAttribute("stageId", IsNullable = false), XmlArrayAttribute(IsNullable = true)] int[] stageIds)
        {
            return List(VisibleTasks(Workflow.Session(sessionId), projectId, st => Ids(stageIds).Contains(st.Id), "t.Status IN (1,2)", false));
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetPostponedTasks", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public TaskList GetPostponedTasks(int sessionId, int projectId, int processingStage)
        {
            return List(VisibleTasks(Workflow.Session(sessionId), projectId, OfType(processingStage), "t.Status=4", false));
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetAvailableTasksExt", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public TaskListExt GetAvailableTasksExt(int sessionId, int projectId, int processingStage, bool onlyPrivateBatches)
        {
            return ListExt(VisibleTasks(Workflow.Session(sessionId), projectId, OfType(processingStage), "t.Status IN (1,2)", onlyPrivateBatches));
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetTask", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public int GetTask(int sessionId, int projectId, int stageType, bool onlyPreprocessedTasks)
        {
            return TakeTask(sessionId, projectId, OfType(stageType), false);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetTaskByStageId", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public int GetTaskByStageId(int sessionId, int projectId, [XmlArrayAttribute(IsNullable = true), XmlArrayItemAttribute("stageId", IsNullable = false)] int[] stageIds, bool onlyPreprocessedTasks)
        {
            return TakeTask(sessionId, projectId, st => Ids(stageIds).Contains(st.Id), false);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetTaskExt", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public int GetTaskExt(int sessionId, int projectId, int stageType, bool onlyPreprocessedTasks, bool onlyPrivateBatches)
        {
            return TakeTask(sessionId, projectId, OfType(stageType), onlyPrivateBatches);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetTaskByStageIdExt", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public int GetTaskByStageIdExt(int sessionId, int projectId, [XmlArrayItemAttribute("stageId", IsNullable = false), XmlArrayAttribute(IsNullable = true)] int[] stageIds, bool onlyPreprocessedTasks, bool onlyPrivateBatches)
        {
            return TakeTask(sessionId, projectId, st => Ids(stageIds).Contains(st.Id), onlyPrivateBatches);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#OpenTask", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public bool OpenTask(int sessionId, int taskId)
        {
            lock (Store.Sync)
            {
                var s = Workflow.Session(sessionId);
                var t = Store.One("SELECT Status, SessionId, UserId FROM Tasks WHERE Id=@p0", r => new { Status = r.I("Status"), Session = r.I("SessionId"), User = r.I("UserId") }, taskId);
                if (t == null || t.User != 0 && t.User != s.UserId) return false;
                if (t.Status == Workflow.InProcess && t.Session != sessionId && Workflow.FindSession(t.Session) != null) return false;
                Open(s, taskId);
                return true;
            }
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetCurrentTask", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public int GetCurrentTask(int sessionId)
        {
            var s = Workflow.Session(sessionId);
            return Store.Scalar<int>("SELECT Id FROM Tasks WHERE Id=@p0 AND SessionId=@p1", s.CurrentTaskId, sessionId);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetTaskInfo", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public Task GetTaskInfo(int taskId)
        {
            return ToTask(GetTaskInfoExt(taskId));
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetTaskInfoExt", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public TaskExt GetTaskInfoExt(int taskId)
        {
            var t = Store.One(TaskSelect + "WHERE t.Id=@p0", ReadTask, taskId);
            if (t == null) throw Fault("Task {0} does not exist.", taskId);
            return t;
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetTaskDocuments", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public TaskDocumentList GetTaskDocuments(int taskId)
        {
            Workflow.TaskBatchId(taskId);
            var docs = Store.Query("SELECT d.* FROM Documents d JOIN TaskDocuments td ON td.DocumentId=d.Id WHERE td.TaskId=@p0 ORDER BY d.DocIndex", ReadDocument2, taskId).Select(d => new TaskDocument
            {
                BatchId = d.BatchId, DocumentId = d.Id, ProcessingStageType = d.StageExternalId, Comment = "", ExternalId = d.ExternalId, Priority = d.Priority, Flags = d.Flags,
                TemplateName = Store.Scalar<string>("SELECT TemplateName FROM Documents WHERE Id=@p0", d.Id),
                Pages = d.Pages.Select(p => new TaskPage { PageId = p.Id, Comment = p.Comment, ImageFileName = p.SourceFileName, ImageSourceDetails = p.SourceDetails, ImageSourcePageNumber = p.SourcePageNumber, ImageSourceType = p.SourceType, Flags = p.Flags, Version = p.FileVersion }).ToArray()
            }).ToArray();
            foreach (var d in docs) d.PagesCount = d.Pages.Length;
            return new TaskDocumentList { Documents = docs, DocumentsCount = docs.Length };
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#CloseTask", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void CloseTask(int sessionId, int taskId)
        {
            var t = GetTaskInfoExt(taskId);
            var st = Workflow.StageOf(Workflow.BatchTypeOfBatch(t.BatchId), t.StageExternalId);
            Workflow.FinishTask(sessionId, taskId, st.NextType != 0 ? st.NextType : Workflow.Processed, t.Comment);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#CloseTaskEx", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void CloseTaskEx(int sessionId, int taskId, int stageType)
        {
            Workflow.FinishTask(sessionId, taskId, stageType, null);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#CancelTask", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void CancelTask(int sessionId, int taskId)
        {
            var s = Workflow.Session(sessionId);
            Store.Exec("UPDATE Tasks SET Status=@p1, SessionId=0, ModificationTime=@p2 WHERE Id=@p0", taskId, Workflow.Waiting, Store.Now);
            Store.Exec("UPDATE Sessions SET CurrentTaskId=0 WHERE Id=@p0 AND CurrentTaskId=@p1", sessionId, taskId);
            Store.Log(16, s.UserId, sessionId, 0, 0, taskId, "Task cancelled");
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#PostponeTask", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void PostponeTask(int sessionId, int taskId, string comment)
        {
            var s = Workflow.Session(sessionId);
            if (Store.Exec("UPDATE Tasks SET Status=@p1, SessionId=0, Comment=@p2, ModificationTime=@p3 WHERE Id=@p0", taskId, Workflow.Delayed, comment ?? "", Store.Now) == 0)
                throw Fault("Task {0} does not exist.", taskId);
            Store.Exec("UPDATE Sessions SET CurrentTaskId=0 WHERE Id=@p0 AND CurrentTaskId=@p1", sessionId, taskId);
            Store.Log(3, s.UserId, sessionId, 0, 0, taskId, "Task postponed");
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#SendTaskToException", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void SendTaskToException(int sessionId, int taskId, string comment, bool needPostprocessing)
        {
            Workflow.FinishTask(sessionId, taskId, Workflow.Exceptions, comment);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#CreateTask", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public int CreateTask(int sessionId, int stageExternalId, int priority, string comment, int userId, [XmlArrayItemAttribute("DocId", IsNullable = false)] int[] docIds, bool setAsCurrentTask)
        {
            // the documents leave their tasks and make a new one at the stage, for the user (0: anyone)
            lock (Store.Sync)
            {
                var s = Workflow.Session(sessionId);
                var docs = Ids(docIds).ToList();
                if (docs.Count == 0) throw Fault("No documents given.");
                int batchId = Store.Scalar<int>("SELECT BatchId FROM Documents WHERE Id=@p0", docs[0]);
                if (batchId == 0) throw Fault("Document {0} does not exist.", docs[0]);
                var st = Workflow.StageOf(Workflow.BatchTypeOfBatch(batchId), stageExternalId);
                if (st == null) throw Fault("Stage {0} does not exist.", stageExternalId);
                if (!st.IsQueue) { Workflow.Route(batchId, docs, st.Type, s.UserId, comment, priority, userId); return 0; }
                int taskId = Workflow.Route(batchId, docs, st.Type, s.UserId, comment, priority, userId);
                if (setAsCurrentTask) Open(s, taskId);
                return taskId;
            }
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetAvailableUsers", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public UserList GetAvailableUsers(int projectId, int batchTypeId, int stageExternalId)
        {
            // users holding a role of the stage (stage 0: of any queue stage of the batch type)
            var roles = Workflow.Stages("ProjectId=@p0 AND IsQueue=1 AND (BatchTypeId=@p1 OR BatchTypeId=0 OR @p1<=0) AND (ExternalId=@p2 OR @p2<=0)", projectId, batchTypeId, stageExternalId)
                .SelectMany(st => st.Roles).Distinct().ToList();
            var users = Store.Query("SELECT DISTINCT u.Id, u.Name, u.FullName, r.Type FROM Users u JOIN UserRoles ur ON ur.UserId=u.Id JOIN Roles r ON r.Id=ur.RoleId " +
                "WHERE r.ProjectId=@p0 AND u.IsDisabled=0 AND (ur.BatchTypeId=0 OR ur.BatchTypeId=@p1) ORDER BY u.Id",
                r => new { U = new User { Id = r.I("Id"), Name = r.S("Name"), FullName = r.S("FullName") }, Role = r.I("Type") }, projectId, batchTypeId)
                .Where(x => roles.Contains(x.Role)).GroupBy(x => x.U.Id).Select(g => g.First().U).ToArray();
            return new UserList { Users = users, UsersCount = users.Length };
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#CreateRequest", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public int CreateRequest(ServerRequest request)
        {
            // rule checks: no rules engine here, so a request completes at once
            if (request == null) throw Fault("No request given.");
            Workflow.Session(request.SessionId);
            return Store.Insert("INSERT INTO Requests (BatchId, TaskId, SessionId, Status) VALUES (@p0,@p1,@p2,2)", request.BatchId, request.TaskId, request.SessionId);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetRequestStatus", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public int GetRequestStatus(int requestId)
        {
            var st = Store.Query("SELECT Status FROM Requests WHERE Id=@p0", r => r.I("Status"), requestId);
            if (st.Count == 0) throw Fault("Request {0} does not exist.", requestId);
            return st[0];
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#DeleteRequest", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void DeleteRequest(int requestId, int sessionId)
        {
            Store.Exec("DELETE FROM Requests WHERE Id=@p0 AND SessionId=@p1", requestId, sessionId);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetAttachmentNames", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlArrayAttribute("fileNames", IsNullable = true), XmlArrayItemAttribute(IsNullable = false)]
        public string[] GetAttachmentNames(int type, int objectId, int batchId, int projectId)
        {
            return Store.Query("SELECT FileName FROM Attachments WHERE Type=@p0 AND ObjectId=@p1 AND BatchId=@p2 AND ProjectId=@p3 ORDER BY FileName", r => r.S("FileName"), type, objectId, batchId, projectId).ToArray();
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#LoadAttachment", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public File LoadAttachment(int sessionId, int type, int objectId, int batchId, int projectId, string fileName)
        {
            Workflow.Session(sessionId);
            var f = Store.One("SELECT FileName, Bytes FROM Attachments WHERE Type=@p0 AND ObjectId=@p1 AND BatchId=@p2 AND ProjectId=@p3 AND FileName=@p4",
                r => new File { Name = r.S("FileName"), Bytes = r.Bytes("Bytes") ?? new byte[0] }, type, objectId, batchId, projectId, fileName);
            if (f == null) throw Fault("Attachment {0} does not exist.", fileName);
            return f;
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#SaveAttachment", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void SaveAttachment(int sessionId, int type, int objectId, int batchId, int projectId, File file)
        {
            Workflow.Session(sessionId);
            if (file == null || string.IsNullOrEmpty(file.Name)) throw Fault("No file given.");
            Store.Exec("INSERT OR REPLACE INTO Attachments (Type, ObjectId, BatchId, ProjectId, FileName, Bytes) VALUES (@p0,@p1,@p2,@p3,@p4,@p5)", type, objectId, batchId, projectId, file.Name, file.Bytes ?? new byte[0]);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#RemoveAttachment", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void RemoveAttachment(int sessionId, int type, int objectId, int batchId, int projectId, string fileName)
        {
            Workflow.Session(sessionId);
            Store.Exec("DELETE FROM Attachments WHERE Type=@p0 AND ObjectId=@p1 AND BatchId=@p2 AND ProjectId=@p3 AND FileName=@p4", type, objectId, batchId, projectId, fileName);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetBatchTypeXml", RequestNamespace="urn:http://www.torlatix.com/WelleLia", ResponseNamespace="urn:http://www.torlatix.com/WelleLia", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public string GetBatchTypeXml(int projectId, int batchTypeId)
        {
            // signature agreed with 002's proxy (no other signature exists)
            if (Store.Scalar<int>("SELECT COUNT(*) FROM BatchTypes WHERE Id=@p0 AND ProjectId=@p1", batchTypeId, projectId) == 0)
                throw Fault("Batch type {0} does not exist in project {1}.", batchTypeId, projectId);
            return BatchTypeXml(batchTypeId).ToString();
        }
    }
}
