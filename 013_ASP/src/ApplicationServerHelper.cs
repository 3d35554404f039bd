/*
 * Wraps one SOAP proxy per instance, configured in the constructor with a timeout and with the
 * Basic credentials and ticket cookie of the current HTTP request, if any. The connection string
 * and the licence are fetched on first use and cached for the instance's life; ConfigureDataBase
 * clears the connection cache so the next read asks the server again. File-storage reads are not
 * cached. Operations that need a session open one, make the call and close it in a finally block.
 * The static account helpers read only the request header or the process environment.
 */
using System;
using System.Data.Common;
using System.Net;
using System.Text;
using System.Web;

/// <summary>
/// The console's way to the application server: its database and file-storage settings, the
/// operations the server does for the console (configure and upgrade the database, delete a
/// project or batch, close a session, create tasks, queue a mail) and the licence it holds.
/// Every call goes through the SOAP proxy with the credentials of the current user.
/// </summary>
public class ApplicationServerHelper
{
    private readonly WelleLiaWebServices.WelleLiaWebServices _service;
    private bool _connectionLoaded;
    private string _connectionString;
    private SqlDBManager.SupportedSQLType _sqlType = SqlDBManager.SupportedSQLType.MSSQL;
    private WelleLiaWebServices.LicenseInfo _license;
    private bool _licenseLoaded;

    public ApplicationServerHelper()
    {
        _service = new WelleLiaWebServices.WelleLiaWebServices();
        // DefaultCommandTimeout is taken as seconds and the proxy timeout is in milliseconds, so
        // 30 gives 30000. Zero or a negative value falls back to 60000.
        _service.Timeout = Configuration.DefaultCommandTimeout > 0 ? Configuration.DefaultCommandTimeout * 1000 : 60000;
        _service.UseDefaultCredentials = true;
        _service.CookieContainer = new CookieContainer();

        HttpContext context = HttpContext.Current;
        if (context != null)
        {
            string user, password;
            if (getBasicCredentials(context.Request, out user, out password))
            {
                _service.Credentials = new NetworkCredential(user, password);
                // Sends the Authorization header with the first request instead of waiting for the
                // server's challenge.
                _service.PreAuthenticate = true;
            }
            // The cookie is re-added under the service URL so the same name and value travel with
            // each proxy call.
            HttpCookie ticket = context.Request.Cookies["WelleLiaTmpPrn"];
            if (ticket != null && !string.IsNullOrEmpty(ticket.Value))
                _service.CookieContainer.Add(new Uri(_service.Url), new Cookie(ticket.Name, ticket.Value));
        }
    }

    #region Database

    public string ConnectionString
    {
        get
        {
            loadConnection();
            return _connectionString;
        }
    }

    public SqlDBManager.SupportedSQLType SQLType
    {
        get
        {
            loadConnection();
            return _sqlType;
        }
    }

    public bool HasDatabase()
    {
        return !string.IsNullOrEmpty(ConnectionString);
    }

    public string SqlServerName
    {
        // Keys are tried in order, so a string with Server=db1 and no Data Source gives db1.
        get { return getConnectionPart("Data Source", "Server"); }
    }

    public string DatabaseName
    {
        get { return getConnectionPart("Initial Catalog", "Database"); }
    }

    public string User
    {
        get { return getConnectionPart("User ID", "UID"); }
    }

    public string Password
    {
        get { return getConnectionPart("Password", "PWD"); }
    }

    public bool IsTrastedConnection
    {
        get
        {
            string value = getConnectionPart("Integrated Security", "Trusted_Connection");
            // For example Integrated Security=SSPI or Trusted_Connection=yes give true. A missing
            // key gives an empty string, which gives false.
            return value.Equals("true", StringComparison.OrdinalIgnoreCase) || value.Equals("SSPI", StringComparison.OrdinalIgnoreCase)
                || value.Equals("yes", StringComparison.OrdinalIgnoreCase);
        }
    }

    public bool CheckServerConnection(SqlDBManager.SupportedSQLType sqlType, string serverName, string login, string password, out string errorMessage)
    {
        if (sqlType == SqlDBManager.SupportedSQLType.Oracle)
            return _service.CheckOracleServerConnection(serverName, login, password, out errorMessage);
        return _service.CheckServerConnection(serverName, login, password, out errorMessage);
    }

    /// <summary>
    /// A server that refuses the database fails as a connection the page can't set.
    /// </summary>
    public void ConfigureDataBase(string databaseName, string serverName, string login, string password, bool isNewDatabase, SqlDBManager.SupportedSQLType sqlType)
    {
        bool configured;
        if (sqlType == SqlDBManager.SupportedSQLType.Oracle)
            configured = _service.ConfigureOracleDatabase(serverName, login, password, isNewDatabase);
        else
            configured = _service.ConfigureDatabase(databaseName, serverName, login, password, isNewDatabase);
        // Cleared whether or not the server accepted, so the next ConnectionString read refetches.
        _connectionLoaded = false;
        if (!configured)
            throw new ApplicationException(ResourceHelper.LoadResString("MSG_ERR_CANNOT_SET_DBCONNECTION"));
    }

    public void UpgradeDatabase(string scriptPath)
    {
        _service.UpgradeDatabase(scriptPath);
    }

    #endregion

    #region File storage

    public string FileStorage
    {
        // Asks the server on every read, so HasFileStorage also makes a call.
        get { return _service.GetFileStoragePath() ?? string.Empty; }
    }

    public bool HasFileStorage()
    {
        return !string.IsNullOrEmpty(FileStorage);
    }

    public void ConfigureFileStorage(string path)
    {
        _service.SetFileStoragePath(path ?? string.Empty);
    }

    #endregion

    #region Server operations

    public void DeleteProject(int projectId)
    {
        _service.DeleteProject(projectId);
    }

    public void CloseSession(int sessionId)
    {
        _service.CloseSession(sessionId);
    }

    public void CreateTasksForFreeDocuments(int batchId)
    {
        _service.CreateTasksForFreeDocuments(batchId);
    }

    /// <summary>
    /// The server deletes a batch within a session of the current user.
    /// </summary>
    public bool DeleteBatch(int batchId)
    {
        // The session is closed in finally even when DeleteBatch throws.
        int sessionId = _service.OpenSession();
        try
        {
            return _service.DeleteBatch(sessionId, batchId);
        }
        finally
        {
            _service.CloseSession(sessionId);
        }
    }

    public int[] GetBatchesForDelayedRemove()
    {
        return _service.GetBatchesForDelayedRemove() ?? new int[0];
    }

    /// <summary>
    /// Queues a mail to a user or group; the server sends it.
    /// </summary>
    public void AddMessageToQueue(int principalId, string subject, string body)
    {
        WelleLiaWebServices.MessageInfo message = new WelleLiaWebServices.MessageInfo();
        message.Subject = subject;
        message.Body = body;
        int sessionId = _service.OpenSession();
        try
        {
            _service.AddMessageToQueue(sessionId, message, principalId, -1, -1, -1);
        }
        finally
        {
            _service.CloseSession(sessionId);
        }
    }

    #endregion

    #region Licence

    public string GetLicenseNumber()
    {
        WelleLiaWebServices.LicenseInfo license = getLicense();
        return license == null ? null : license.LicenseNumber;
    }

    /// <summary>
    /// Null when the licence does not expire (an expiry of 0).
    /// </summary>
    public DateTime? GetLicenseExpirationDate()
    {
        WelleLiaWebServices.LicenseInfo license = getLicense();
        // A zero or negative expiry gives null.
        if (license == null || license.ExpirationDate <= 0)
            return null;
        // The expiry is a Windows file time in UTC (100-nanosecond ticks since 1601), converted to
        // local time.
        return DateTime.FromFileTimeUtc(license.ExpirationDate).ToLocalTime();
    }

    /// <summary>
    /// -1 when the licence sets no page limit.
    /// </summary>
    public int GetLicensePagesLimit()
    {
        WelleLiaWebServices.LicenseInfo license = getLicense();
        return license == null ? -1 : license.PagesLimit;
    }

    #endregion

    #region Accounts

    /// <summary>
    /// The login of custom authentication (here the request's Basic credentials), or an empty string.
    /// </summary>
    public static string GetUserNameFromCookies()
    {
        // Index 0 selects the user and any other index the password; both come from the request's
        // Basic header.
        return getCookieCredential(0);
    }

    public static string GetUserPasswordFromCookies()
    {
        return getCookieCredential(1);
    }

    /// <summary>
    /// The account the processing server works under: the application pool's identity.
    /// </summary>
    public static string GetProcessServerAccountName()
    {
        string domain = Environment.UserDomainName;
        string user = Environment.UserName;
        // For example domain CORP and user svc give CORP\svc. A domain equal to the machine name,
        // meaning a local account, gives just svc.
        return string.IsNullOrEmpty(domain) || domain.Equals(Environment.MachineName, StringComparison.OrdinalIgnoreCase)
            ? user : domain + "\\" + user;
    }

    #endregion

    private void loadConnection()
    {
        if (_connectionLoaded)
            return;
        int sqlType;
        _connectionString = _service.GetDatabaseConnectionString(out sqlType);
        // Only the Oracle value maps to Oracle; any other number becomes MSSQL.
        _sqlType = sqlType == (int)SqlDBManager.SupportedSQLType.Oracle ? SqlDBManager.SupportedSQLType.Oracle : SqlDBManager.SupportedSQLType.MSSQL;
        _connectionLoaded = true;
    }

    private WelleLiaWebServices.LicenseInfo getLicense()
    {
        if (!_licenseLoaded)
        {
            _license = _service.GetLicenseParameters();
            // Set even when the server returns null, so a null licence is not asked for again.
            _licenseLoaded = true;
        }
        return _license;
    }

    private string getConnectionPart(params string[] keys)
    {
        string connectionString = ConnectionString;
        if (string.IsNullOrEmpty(connectionString))
            return string.Empty;
        DbConnectionStringBuilder builder = new DbConnectionStringBuilder();
        builder.ConnectionString = connectionString;
        // The first key found wins; when none is found the result is an empty string.
        foreach (string key in keys)
        {
            object value;
            if (builder.TryGetValue(key, out value))
                return Convert.ToString(value);
        }
        return string.Empty;
    }

    private static bool getBasicCredentials(HttpRequest request, out string user, out string password)
    {
        user = password = null;
        string header = request.Headers["Authorization"];
        if (header == null || !header.StartsWith("Basic ", StringComparison.OrdinalIgnoreCase))
            return false;
        // Text after "Basic " is Base64 of user:password. Input that is not valid Base64 makes
        // FromBase64String throw.
        string pair = Encoding.UTF8.GetString(Convert.FromBase64String(header.Substring(6).Trim()));
        int colon = pair.IndexOf(':');
        // Splits at the first colon only, so the password may contain colons: "ann:a:b" gives user
        // ann and password a:b.
        if (colon < 0)
            return false;
        user = pair.Substring(0, colon);
        password = pair.Substring(colon + 1);
        return true;
    }

    private static string getCookieCredential(int index)
    {
        // Outside a request there is no context, and the result is an empty string.
        HttpContext context = HttpContext.Current;
        if (context == null)
            return string.Empty;
        string user, password;
        if (getBasicCredentials(context.Request, out user, out password))
            return index == 0 ? user : password;
        return string.Empty;
    }
}
