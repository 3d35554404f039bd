// Test fixture: what SqlDBManager reads from the console's Configuration (the session-backed original needs an
// HTTP session and the application server), pointed at a database stand-in that the fixture starts itself
// on a free port over a fresh store made like the application-server stand-in makes it.
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;

public static class Configuration
{
    public static string CurrentConnectionString;
    public static SqlDBManager.SupportedSQLType CurrentSQLType = SqlDBManager.SupportedSQLType.MSSQL;
    public static int CurrentUserId = -1;
    public static int DefaultCommandTimeout = 60;
    public static string CurrentCulture = "en-US";
}

/// <summary>MailSenderHelper's reset-password mail is not part of these tests.</summary>
public class ApplicationServerHelper
{
    public void AddMessageToQueue(int principalId, string subject, string body)
    {
        throw new NotSupportedException();
    }
}

namespace SqlServer.Tests
{
    public sealed class StandInServer : IDisposable
    {
        readonly TcpListener listener;
        public readonly string StorePath;
        public readonly string ConnectionString;

        public StandInServer()
        {
            StorePath = Path.Combine(Path.GetTempPath(), "sqlstandin-" + Guid.NewGuid().ToString("N") + ".db");
            string home = Path.GetDirectoryName(new Uri(typeof(StandInServer).Assembly.CodeBase).LocalPath);
            listener = SqlServerStandIn.Program.Start(0, StorePath,
                new[] { Path.Combine(home, "AppServer", "Store.sql"), Path.Combine(home, "AppServer", "Seed.sql") });
            int port = ((IPEndPoint)listener.LocalEndpoint).Port;
            ConnectionString = string.Format("Data Source=127.0.0.1,{0};Initial Catalog=WelleLia;User Id=sa;Password=sa;", port);
            Configuration.CurrentConnectionString = ConnectionString;
        }

        public void Dispose()
        {
            listener.Stop();
            System.Data.SqlClient.SqlConnection.ClearAllPools();
            try { File.Delete(StorePath); } catch (IOException) { }
        }
    }
}
