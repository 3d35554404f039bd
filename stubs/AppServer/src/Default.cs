// Part of the application-server stand-in: the older service WelleLiaWebServices (urn:WelleLiaWebServices) at
// /WelleLia11/Server/WebServices.dll?Handler=Default, with the operations the console (013) calls: its database
// connection (the database stand-in, stubs/SqlServer), file storage, sessions, batch clean-up and the mail queue.
// The licence query answers that no licence is held.
using System;
using System.Linq;
using System.Web.Services;
using System.Web.Services.Description;
using System.Web.Services.Protocols;
using System.Xml.Serialization;

namespace AppServer
{
    [XmlType(Namespace = "urn:WelleLiaWebServices")]
    public class MessageInfo
    {
        public int Id;
        public int TypeId;
        [XmlArray(IsNullable = true), XmlArrayItem(IsNullable = false)] public string[] Emails;
        public int EmailsCount;
        public string Subject;
        public string Body;
    }

    [XmlType(Namespace = "urn:WelleLiaWebServices")]
    public class LicenseInfo
    {
        public string LicenseNumber;
        public long ExpirationDate;
        public uint AvailableModules;
        public string IssuedFor;
        public int PagesLimit;
        public long PagesLimitRenewDate;
        public string Signature;
    }

    [WebService(Namespace = "urn:WelleLiaWebServices")]
    [WebServiceBinding(Name = "WelleLiaWebServicesSoap", Namespace = "urn:WelleLiaWebServices")]
    [SoapDocumentService(RoutingStyle = SoapServiceRoutingStyle.RequestElement)]
    public class Default : WebService
    {
        static string Setting(string name) { return Store.Scalar<string>("SELECT Value FROM ServerSettings WHERE Name=@p0", name); }

        static void SetSetting(string name, string value) { Store.Exec("INSERT OR REPLACE INTO ServerSettings (Name, Value) VALUES (@p0,@p1)", name, value); }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetDatabaseConnectionString", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("connectionString")]
        public string GetDatabaseConnectionString(out int sqlType)
        {
            sqlType = 1; // MSSQL: the database stand-in (stubs/SqlServer) over this store
            return Setting("DatabaseConnectionString");
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#ConfigureDatabase", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public bool ConfigureDatabase(string databaseName, string serverName, string login, string password, bool createNew)
        {
            // points the server at the database; createNew makes it: a store file of that name beside this server's
            // store (schema, no data), which the database stand-in serves under that name; this server keeps its own
            string error;
            if (!CheckServerConnection(serverName, login, password, out error)) return false;
            if (createNew)
            {
                string file = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Store.PathName), databaseName + ".db");
                if (System.IO.File.Exists(file)) throw Workflow.Fault("Database '{0}' already exists.", databaseName);
                Store.Create(file, "Store.sql");
            }
            var cs = new System.Data.SqlClient.SqlConnectionStringBuilder { DataSource = serverName, InitialCatalog = databaseName ?? "", UserID = login ?? "", Password = password ?? "" };
            SetSetting("DatabaseConnectionString", cs.ConnectionString);
            return true;
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#ConfigureOracleDatabase", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public bool ConfigureOracleDatabase(string serverName, string login, string password, bool createNew)
        {
            return false; // no Oracle server here
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#CheckServerConnection", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public bool CheckServerConnection(string serverName, string login, string password, out string errorMessage)
        {
            // the server must answer on its TCP port ("host", "host,port" or "host\\instance"; 1433 by default)
            errorMessage = null;
            string host = (serverName ?? "").Split('\\')[0];
            int port = 1433, comma = host.IndexOf(',');
            if (comma >= 0) { int.TryParse(host.Substring(comma + 1), out port); host = host.Substring(0, comma); }
            if (host == "" || host == "." || host.Equals("(local)", StringComparison.OrdinalIgnoreCase)) host = "127.0.0.1";
            try
            {
                using (var c = new System.Net.Sockets.TcpClient())
                {
                    var r = c.BeginConnect(host, port, null, null);
                    if (r.AsyncWaitHandle.WaitOne(5000) && c.Connected) return true;
                }
                errorMessage = "The server " + serverName + " does not answer.";
            }
            catch (Exception ex) { errorMessage = ex.Message; }
            return false;
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#CheckOracleServerConnection", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public bool CheckOracleServerConnection(string serverName, string login, string password, out string errorMessage)
        {
            errorMessage = "No Oracle server is available.";
            return false;
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#UpgradeDatabase", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void UpgradeDatabase(string scriptPath)
        {
            // the store's schema is current (Store.sql); the upgrade is recorded
            SetSetting("LastUpgradeScriptPath", scriptPath ?? "");
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#DeleteProject", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void DeleteProject(int projectId)
        {
            lock (Store.Sync)
            {
                Store.Exec("DELETE FROM Batches WHERE ProjectId=@p0", projectId);
                Store.Exec("DELETE FROM Projects WHERE Id=@p0", projectId);
                Store.Log(0, Global.CurrentUserId, 0, projectId, 0, 0, "Project deleted");
            }
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#OpenSession", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public int OpenSession()
        {
            return Workflow.OpenSession(Global.CurrentUserId, 0, 0, Context.Request.Cookies["WelleLiaTmpClip"]?.Value);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#CloseSession", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void CloseSession(int sessionId)
        {
            Workflow.CloseSession(sessionId);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#CreateTasksForFreeDocuments", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void CreateTasksForFreeDocuments(int batchId)
        {
            // documents of the batch in no task and not finished go on from their stage
            lock (Store.Sync)
            {
                var free = Store.Query("SELECT Id, StageExternalId FROM Documents d WHERE BatchId=@p0 AND StageExternalId NOT IN (@p1) AND NOT EXISTS (SELECT 1 FROM TaskDocuments td WHERE td.DocumentId=d.Id) ORDER BY DocIndex",
                    r => new { Id = r.I("Id"), Stage = r.I("StageExternalId") }, batchId, Workflow.Processed);
                foreach (var g in free.GroupBy(d => d.Stage))
                    Workflow.Route(batchId, g.Select(d => d.Id).ToList(), g.Key, Global.CurrentUserId, "");
            }
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetLicenseParameters", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public LicenseInfo GetLicenseParameters()
        {
            return null; // no licence is held
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetFileStoragePath", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("path")]
        public string GetFileStoragePath()
        {
            string p = Setting("FileStoragePath");
            return string.IsNullOrEmpty(p) ? System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Store.PathName), "Files") : p;
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#SetFileStoragePath", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void SetFileStoragePath(string path)
        {
            if (!string.IsNullOrEmpty(path)) System.IO.Directory.CreateDirectory(path);
            SetSetting("FileStoragePath", path ?? "");
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#DeleteBatch", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlElementAttribute("return")]
        public bool DeleteBatch(int sessionId, int batchId)
        {
            return Workflow.DeleteBatch(sessionId, batchId);
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#GetBatchesForDelayedRemove", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        [return: XmlArrayAttribute("batchIds", IsNullable=true)]
        public int[] GetBatchesForDelayedRemove()
        {
            return Store.Query("SELECT Id FROM Batches WHERE DelayedRemove<>0 ORDER BY Id", r => r.I("Id")).ToArray();
        }

        [WebMethod]
        [SoapDocumentMethodAttribute("#AddMessageToQueue", RequestNamespace="urn:WelleLiaWebServices", ResponseNamespace="urn:WelleLiaWebServices", Use=SoapBindingUse.Literal, ParameterStyle=SoapParameterStyle.Wrapped)]
        public void AddMessageToQueue(int sessionId, MessageInfo messageInfo, int principalId, int projectId, int batchTypeId, int batchId)
        {
            Workflow.Session(sessionId);
            if (messageInfo == null) throw Workflow.Fault("No message given.");
            Store.Insert("INSERT INTO MessageQueue (PrincipalId, Subject, Body, ProjectId, BatchTypeId, BatchId, CreationDate) VALUES (@p0,@p1,@p2,@p3,@p4,@p5,@p6)",
                principalId, messageInfo.Subject ?? "", messageInfo.Body ?? "", projectId, batchTypeId, batchId, Store.Now);
        }
    }
}
