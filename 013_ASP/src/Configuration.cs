/*
 * Gives pages one place to read and write per-user and application settings. It puts the ASP.NET
 * session in front of settings kept in the database, the Windows registry and web.config
 * appSettings. The connection string and SQL type are loaded once per session from
 * ApplicationServerHelper, and the database-backed lookups here reuse them. Integer settings and
 * sort expressions get their key from getSettingName, and that key is used both in session and in
 * the database. Readers check the session first and fill it from SqlDBManager on a miss, while
 * writers update the session and then save to the database. Page- and filter-specific settings are
 * picked by mapping a page or filter type to a setting type, then to a name.
 */
using System;
using static SqlDBManager;
using System.Data;
using System.Web;
using System.Configuration;

using Microsoft.Win32;

/// <summary>
/// Static, so all state lives in HttpContext.Current.Session, the database, the registry or
/// appSettings. Most members therefore need a current HTTP context with session state available.
/// </summary>
public static class Configuration
{
    /// <summary>
    /// An empty or missing session entry counts as unset, so the getter asks
    /// ApplicationServerHelper on first use and stores the result for the rest of the session.
    /// </summary>
    public static String CurrentConnectionString
    {
        get
        {
            string connectionString = getSessionValue("ConnectionString");
            if (string.IsNullOrEmpty(connectionString))
            {
                // If the helper also yields an empty string, it is stored, but the next read loads
                // again because IsNullOrEmpty still holds.
                connectionString = loadConnectionString();
                HttpContext.Current.Session["ConnectionString"] = connectionString;
            }
            return connectionString;
        }

        set
        {
            // Assigning replaces the cached value; assigning an empty string makes the next read
            // reload it from ApplicationServerHelper.
            HttpContext.Current.Session["ConnectionString"] = value;
        }
    }

    public static SqlDBManager.SupportedSQLType CurrentSQLType
    {
        get
        {
            // This initial value is overwritten on both branches below.
            SupportedSQLType sqlType = SupportedSQLType.MSSQL;

            int sessionSqlType = getSessionIntValue("SessionSQLType");
            // -1 is getSessionIntValue's marker for a missing entry, so the type is loaded at most
            // once per session while the cache holds an int.
            if (sessionSqlType == -1)
            {
                sqlType = loadSQLType();
                // Stored as an int so the getter can read it back through getSessionIntValue and
                // cast it to the enum.
                HttpContext.Current.Session["SessionSQLType"] = (int)sqlType;
            }
            else
            {
                sqlType = (SupportedSQLType)sessionSqlType;
            }

            return sqlType;
        }

        set
        {
            HttpContext.Current.Session["SessionSQLType"] = value;
        }
    }

    /// <summary>
    /// Read through getUserSetting, so it is -1 until a value is saved for the user; writing
    /// updates both session and database.
    /// </summary>
    public static int CurrentProjectId { get { return getUserSetting(FCConstants.SettingType.CurrentProjectId); } set { setUserSetting(FCConstants.SettingType.CurrentProjectId, value); } }
    public static int CurrentUserId
    {
        get
        {
            // Starting at -1 makes the branch below run, so each read resolves the id through the
            // database.
            int currentUserId = -1;

            if (currentUserId == -1)
            {
                // Looks up the signed-in identity name with the session connection string.
                // getUserSetting and the setters call this whenever they reach the database, so
                // each of those costs a user lookup.
                currentUserId = SqlDBManager.GetUser(getCurrentUserName(), CurrentConnectionString);
                HttpContext.Current.Session["CurrentUserId"] = currentUserId;
            }

            return currentUserId;
        }

        set
        {
            HttpContext.Current.Session["CurrentUserId"] = value;
        }
    }

    public static int DatabaseVersion
    {
        get
        {
            try
            {
                // With no connection string the getter skips the database and falls through to -1.
                if (!string.IsNullOrEmpty(CurrentConnectionString))
                {
                    // User id -1 is passed instead of CurrentUserId, so the value does not vary
                    // with who is signed in.
                    string value = SqlDBManager.GetUserSetting(CurrentConnectionString, -1, "DatabaseVersion");
                    // Convert.ToInt32 turns a null string into 0, while empty or non-numeric text
                    // throws and ends in the -1 below.
                    return Convert.ToInt32(value);
                }
            }
            catch (Exception)
            {
                // Clearing the pending server error keeps a failed read from surfacing as a
                // request error, so callers see -1 instead of an exception.
                HttpContext.Current.Server.ClearError();
            }

            return -1;
        }
    }

    /// <summary>
    /// Reads with user id -1 and does not cache in session, so every call goes to the database.
    /// </summary>
    public static int GetIntSettingOrDefault(string settingMame, int defaultValue)
    {
        int result = defaultValue;
        string settingValue = SqlDBManager.GetUserSetting(CurrentConnectionString, -1, settingMame);
        // A missing or empty value returns defaultValue without any parsing.
        if (string.IsNullOrEmpty(settingValue))
            return defaultValue;
        // If the text is not an int, TryParse leaves result at 0 and the assertion reports
        // MSG_INVALID_SETTING_TYPE.
        Utility.Assert(int.TryParse(settingValue, out result), "MSG_INVALID_SETTING_TYPE");
        return result;
    }

    public static bool IsCorrectedDatabaseVersion
    {
        get
        {
            return CheckCorrectDatabaseVersion();
        }
    }
    /// <summary>
    /// True only when the stored version equals CORRECT_DB_VER exactly. DatabaseVersion reports
    /// failures as -1, so an unreachable database or a missing connection string also gives false.
    /// </summary>
    public static bool CheckCorrectDatabaseVersion()
    {
        const int CORRECT_DB_VER = 76;
        bool isCorrect = (DatabaseVersion == CORRECT_DB_VER);
        return isCorrect;
    }

    /// <summary>
    /// Culture is kept among the user's string settings. Reading may fall back to the registry and
    /// save that choice, and both directions swallow exceptions.
    /// </summary>
    public static String CurrentCulture
    {
        get
        {
            return tryGetCurrentCulture();
        }
        set
        {
            trySetCurrentCulture(value);
        }
    }

    /// <summary>
    /// Session-only with no database copy; returns an empty string when nothing has been stored.
    /// </summary>
    public static String CurrentMenuItem
    {
        get
        {
            return getSessionValue("SelectedMenuItem");
        }

        set
        {
            HttpContext.Current.Session["SelectedMenuItem"] = value;
        }
    }

    /// <summary>
    /// Session-only flag that reads as false when absent.
    /// </summary>
    public static bool IsTemporaryFilterUsed
    {
        get
        {
            return getSessionBoolValue("IsTemporaryFilterUsed");
        }

        set
        {
            HttpContext.Current.Session["IsTemporaryFilterUsed"] = value;
        }
    }

    /// <summary>
    /// Session-only. When unset, the getter casts -1 to FilterType, which need not match any named
    /// member.
    /// </summary>
    public static SqlDBManager.FilterType TemporaryFilterType
    {
        get
        {
            return (SqlDBManager.FilterType)getSessionIntValue("TemporaryFilterType");
        }

        set
        {
            HttpContext.Current.Session["TemporaryFilterType"] = (int)value;
        }
    }

    /// <summary>
    /// Session-only flag that reads as false when absent.
    /// </summary>
    public static bool IsFilterSettingsPageSaved
    {
        get
        {
            return getSessionBoolValue("IsFilterSettingsSaved");
        }

        set
        {
            HttpContext.Current.Session["IsFilterSettingsSaved"] = value;
        }
    }

    /// <summary>
    /// Reads CommandTimeout under the WebServices subkey. Missing, empty or unparseable values and
    /// any registry error all give 60.
    /// </summary>
    public static int DefaultCommandTimeout
    {
        get
        {
            try
            {
                string value = getRegistryValue("WebServices", "CommandTimeout");
                // Example: a registry string "120" gives 120, and an empty string gives 60 without
                // calling Convert.
                int result = (!string.IsNullOrEmpty(value) ? (Convert.ToInt32(value)) : 60);
                return result;
            }
            catch (Exception)
            {
                HttpContext.Current.Server.ClearError();
            }

            return 60;
        }
    }

    /// <summary>
    /// Session-only; -1 when no batch id has been stored.
    /// </summary>
    public static int BatchIdForDocumentsReport
    {
        get
        {
            return getSessionIntValue("BatchIdForDocumentsReport");
        }
        set
        {
            HttpContext.Current.Session["BatchIdForDocumentsReport"] = (int)value;
        }
    }

    /// <summary>
    /// Public wrapper over the raw session with no database copy; GetSessionValue returns an empty
    /// string for a missing name and expects a string entry.
    /// </summary>
    public static void SetSessionValue(string name, string value)
    {
        HttpContext.Current.Session[name] = value;
    }

    public static String GetSessionValue(string name)
    {
        return getSessionValue(name);
    }

    #region Filter
    /// <summary>
    /// Lets each filtered list keep its own selected filter per user.
    /// </summary>
    public static int GetCurrentFilterId(SqlDBManager.FilterType filterType)
    {
        // NONE returns -1 without touching session or database.
        if (filterType == SqlDBManager.FilterType.NONE)
        {
            return -1;
        }

        FCConstants.SettingType settingType = getSettingTypeForFilter(filterType);
        return getUserSetting(settingType);
    }

    /// <summary>
    /// There is no NONE check here, so NONE goes to getSettingTypeForFilter's unmatched branch.
    /// </summary>
    public static void SetCurrentFilterId(SqlDBManager.FilterType filterType, int filterId)
    {
        FCConstants.SettingType settingType = getSettingTypeForFilter(filterType);
        setUserSetting(settingType, filterId);
    }
    #endregion

    public static uint GetCurrentEventLogWriteMethod()
    {
        // The mode is stored with user id -1 as hex text written by SetCurrentEventLogWriteMethod.
        string value = SqlDBManager.GetUserSetting(CurrentConnectionString, -1, getSettingName(FCConstants.SettingType.EventLogWriteEvеntMode));
        if (string.IsNullOrEmpty(value))
        {
            // An absent value yields uint.MaxValue, which has all 32 bits set.
            return uint.MaxValue;
        }

        // Base-16 parsing accepts the 0x prefix, so "0x1f" read back gives 31.
        return Convert.ToUInt32(value,16);
    }
    public static void SetCurrentEventLogWriteMethod(uint newMode)
    {
        // Formats as lowercase hex with a 0x prefix, for example 26 becomes "0x1a", which the
        // getter parses back unchanged.
        SqlDBManager.SaveUserSetting(CurrentConnectionString, -1, getSettingName(FCConstants.SettingType.EventLogWriteEvеntMode),  String.Format("0x{0:x}", newMode));
    }


    #region Record Count
    /// <summary>
    /// Page size per page type, kept separately for each page and user.
    /// </summary>
    public static int GetCurrentRecordCount(FCConstants.PageType pageType)
    {
        FCConstants.SettingType settingType = getSettingTypeForRecordCount(pageType);
        // Defaults to 20 rows when nothing is stored for the user.
        return getUserSetting(settingType, 20);
    }

    public static void SetCurrentRecordCount(FCConstants.PageType pageType, int recordCount)
    {
        FCConstants.SettingType settingType = getSettingTypeForRecordCount(pageType);
        setUserSetting(settingType, recordCount);
    }
    #endregion

    #region SortExpression
    /// <summary>
    /// Sort expressions go through the string helpers, which skip database reads and writes when no
    /// connection string is available.
    /// </summary>
    public static String GetCurrentSortExpression(FCConstants.PageType pageType)
    {
        string settingName = getSettingName(getSettingTypeForSortExpression(pageType));
        return getStringUserSetting(settingName);
    }

    public static void SetCurrentSortExpression(FCConstants.PageType pageType, String sortExpression)
    {
        string settingName = getSettingName(getSettingTypeForSortExpression(pageType));
        setStringUserSetting(settingName, sortExpression);
    }
    #endregion
    #region SortDirection
    /// <summary>
    /// Returns -1 when no direction has been stored; the meaning of other integers is left to the
    /// callers.
    /// </summary>
    public static int GetCurrentSortDirection(FCConstants.PageType pageType)
    {
        FCConstants.SettingType settingType = getSettingTypeForSortDirection(pageType);
        return getUserSetting(settingType);
    }

    public static void SetCurrentSortDirection(FCConstants.PageType pageType, int sortDirection)
    {
        FCConstants.SettingType settingType = getSettingTypeForSortDirection(pageType);
        setUserSetting(settingType, sortDirection);
    }
    #endregion

    /// <summary>
    /// Reads appSettings key IgnoreCurrentSessions. An absent value, or one that is not true or
    /// false in any letter case, gives false.
    /// </summary>
    public static bool IsIgnoreCurrentSessions()
    {
        if (ConfigurationSettings.AppSettings["IgnoreCurrentSessions"] != null)
        {
            string ignoreSettingValue = ConfigurationSettings.AppSettings["IgnoreCurrentSessions"];
            bool result = false;
            if (Boolean.TryParse(ignoreSettingValue, out result))
            {
                return result;
            }
        }
        return false;
    }

    /// <summary>
    /// Same pattern as IsIgnoreCurrentSessions, keyed by UseCRReportSystem; the local name is
    /// reused from that method.
    /// </summary>
    public static bool IsUseCRReportSystem()
    {
        if (ConfigurationSettings.AppSettings["UseCRReportSystem"] != null)
        {
            string ignoreSettingValue = ConfigurationSettings.AppSettings["UseCRReportSystem"];
            bool result = false;
            if (Boolean.TryParse(ignoreSettingValue, out result))
            {
                return result;
            }
        }
        return false;
    }

    /// <summary>
    /// Same pattern, keyed by ShowCustomAuthenticationUI; an absent or invalid value gives false.
    /// </summary>
    public static bool IsUseCustomAuthentication()
    {
        if (ConfigurationSettings.AppSettings["ShowCustomAuthenticationUI"] != null)
        {
            string ignoreSettingValue = ConfigurationSettings.AppSettings["ShowCustomAuthenticationUI"];
            bool result = false;
            if (Boolean.TryParse(ignoreSettingValue, out result))
            {
                return result;
            }
        }
        return false;
    }

    /// <summary>
    /// Same pattern, keyed by ShowSLAInfo; an absent or invalid value gives false.
    /// </summary>
    public static bool IsShowSLAInfo()
    {
        if (ConfigurationSettings.AppSettings["ShowSLAInfo"] != null)
        {
            string ignoreSettingValue = ConfigurationSettings.AppSettings["ShowSLAInfo"];
            bool result = false;
            if (Boolean.TryParse(ignoreSettingValue, out result))
            {
                return result;
            }
        }
        return false;
    }

    #region Private members
    /// <summary>
    /// Reads the culture from settings and swallows a lookup that throws. If that gives nothing,
    /// the registry language is taken and saved back, so later reads find it in session.
    /// </summary>
    private static String tryGetCurrentCulture()
    {
        String culture = String.Empty;

        try
        {
            culture = getStringUserSetting("CurrentCulture");
        }
        catch (Exception)
        {
            // Clearing the server error keeps a failed lookup from becoming a request-level error;
            // the registry fallback below then applies.
            HttpContext.Current.Server.ClearError();
        }

        if (String.IsNullOrEmpty(culture))
        {
            culture = getCultureFromRegistry();
            // Saving here means the registry is consulted once per session rather than on every
            // read, as long as the saved value is non-empty.
            trySetCurrentCulture(culture);
        }

        return culture;
    }

    /// <summary>
    /// Writes the culture to session and, when a connection string exists, to the database;
    /// exceptions from either step are swallowed.
    /// </summary>
    private static void trySetCurrentCulture(String newCulture)
    {
        try
        {
            setStringUserSetting("CurrentCulture", newCulture);
        }
        catch (Exception)
        {
            HttpContext.Current.Server.ClearError();
        }
    }

    /// <summary>
    /// The default of -1 matches the session missing-marker, so an absent setting reads as -1.
    /// </summary>
    private static int getUserSetting(FCConstants.SettingType settingType)
    {
        return getUserSetting(settingType, -1);
    }
    /// <summary>
    /// Checks session first, then the database. Example: a record-count key with nothing stored
    /// returns 20 and caches 20 under that key.
    /// </summary>
    private static int getUserSetting(FCConstants.SettingType settingType, int defaultValue)
    {
        string settingName = getSettingName(settingType);

        // getSessionIntValue returns -1 for an absent key. A value that really is -1 cannot be
        // told from a miss, so it is read from the database on each call.
        int settingValue = getSessionIntValue(settingName);
       
        if (settingValue == -1)
        {
            // This database read uses the current user's id and, unlike the global reads, depends
            // on who is signed in.
            string value = SqlDBManager.GetUserSetting(CurrentConnectionString, CurrentUserId, settingName);
            // Non-numeric text from the database makes Convert.ToInt32 throw, and nothing here
            // catches it.
            settingValue = (!string.IsNullOrEmpty(value) ? (Convert.ToInt32(value)) : defaultValue);
            // The cached value is keyed by the setting name, so the next read for this session
            // skips the database.
            HttpContext.Current.Session[settingName] = settingValue;
        }

        return settingValue;
    }

    private static void setUserSetting(FCConstants.SettingType settingType, int settingValue)
    {
        string settingName = getSettingName(settingType);

        // The session is updated before the database save, so if SaveUserSetting throws, this
        // session still holds the new value.
        HttpContext.Current.Session[settingName] = settingValue;
        SqlDBManager.SaveUserSetting(CurrentConnectionString, CurrentUserId, settingName, settingValue.ToString());
    }

    /// <summary>
    /// An empty session value counts as a miss. The database is consulted only when a connection
    /// string is available, and whatever it returns, including null, is cached.
    /// </summary>
    private static string getStringUserSetting(string settingName)
    {
        string settingValue = getSessionValue(settingName);
        if (string.IsNullOrEmpty(settingValue))
        {
            if (!string.IsNullOrEmpty(CurrentConnectionString))
            {
                settingValue = SqlDBManager.GetUserSetting(CurrentConnectionString, CurrentUserId, settingName);
                HttpContext.Current.Session[settingName] = settingValue;
            }
        }
        return settingValue;
    }

    /// <summary>
    /// Unlike setUserSetting, the database write is skipped when no connection string is known,
    /// leaving the value in session only.
    /// </summary>
    private static void setStringUserSetting(string settingName, string settingValue)
    {
        HttpContext.Current.Session[settingName] = settingValue;
        if (!string.IsNullOrEmpty(CurrentConnectionString))
        {
            SqlDBManager.SaveUserSetting(CurrentConnectionString, CurrentUserId, settingName, settingValue);
        }
    }

    /// <summary>
    /// Maps the registry InterfaceLanguage code to a culture name.
    /// </summary>
    private static String getCultureFromRegistry()
    {
        try
        {
            string value = getRegistryValue("Fine Objects", "InterfaceLanguage");
            // An empty value is treated as code 0 and takes the first case.
            int intValue = !string.IsNullOrEmpty(value) ? Convert.ToInt32(value) : 0;
            switch (intValue)
            {
                case 0: return "en";
                case 1: return "ru";
                case 2: return "de";
                case 3: return "fr";
                case 5: return "es";
                case 6: return "it";
                case 17: return "hu";
                case 15: return "pl";
                case 16: return "cs";
                case 27: return "pt-BR";
                case 63: return "ko";
                case 64: return "zh-CHS";
                // Codes not listed above give en.
                default:
                    return "en";
            }
        }
        catch (Exception)
        {
            // Parse or registry failures also give en, after clearing the pending server error.
            HttpContext.Current.Server.ClearError();
            return "en";
        }
    }

    /// <summary>
    /// Root registry path under HKEY_LOCAL_MACHINE that getRegistryValue builds its keys on; the
    /// doubled backslashes are C# escapes for single separators.
    /// </summary>
    private static String getWelleLiaKey()
    {
        return "HKEY_LOCAL_MACHINE\\Software\\TORLATIX\\WelleLia\\11.0";
    }

    private static String getCurrentUserName()
    {
        return HttpContext.Current.User.Identity.Name;
    }

    private static String getRegistryValue(String keyName, String valueName)
    {
        // Appends keyName as a subkey only when it is non-empty; otherwise the root key itself is
        // read.
        string key = getWelleLiaKey() + (!string.IsNullOrEmpty(keyName) ? "\\" : string.Empty) + keyName;

        // Registry.GetValue returns null when the key does not exist and the supplied empty
        // default when only the value is missing. The cast means a non-string value throws, and
        // callers catch that and use their defaults.
        string value = (string)Registry.GetValue(key, valueName, string.Empty);

        // Both the missing-key and missing-value cases reach callers as an empty string.
        if (value == null)
            return string.Empty;

        return value;
    }

    /// <summary>
    /// Missing entries read as an empty string; an entry of another type makes the cast throw.
    /// </summary>
    private static String getSessionValue(String name)
    {
        object value = HttpContext.Current.Session[name];
        if (value == null)
        {
            return string.Empty;
        }

        return (String)value;
    }
    /// <summary>
    /// Missing reads as false; an entry of another type makes the unboxing cast throw.
    /// </summary>
    private static Boolean getSessionBoolValue(String name)
    {
        object value = HttpContext.Current.Session[name];
        if (value == null)
        {
            return false;
        }

        return (Boolean)value;
    }
    /// <summary>
    /// Missing reads as -1, the marker getUserSetting and CurrentSQLType treat as not yet loaded.
    /// </summary>
    private static int getSessionIntValue(String name)
    {
        object value = HttpContext.Current.Session[name];
        if (value == null)
        {
            return -1;
        }

        return (int)value;
    }

    /// <summary>
    /// Public access to the enum-to-name map for code that needs the same key strings.
    /// </summary>
    public static String GetSettingName(FCConstants.SettingType settingType)
    {
        return getSettingName(settingType);
    }
    /// <summary>
    /// Each name is both the session key and the database setting name, so changing a string stops
    /// existing stored values from being found.
    /// </summary>
    private static String getSettingName(FCConstants.SettingType settingType)
    {
        switch (settingType)
        {
            case FCConstants.SettingType.CurrentProjectId: return "CurrentProjectId";
            case FCConstants.SettingType.BatchFilterId: return "BatchFilterId";
            case FCConstants.SettingType.TaskFilterId: return "TaskFilterId";
            case FCConstants.SettingType.SessionFilterId: return "SessionFilterId";
            case FCConstants.SettingType.EventLogFilterId: return "EventLogFilterId";
            case FCConstants.SettingType.VerificatorFilterId: return "VerificatorFilterId";
            case FCConstants.SettingType.CorrectorFilterId: return "CorrectorFilterId";
            case FCConstants.SettingType.BatchGeneralFilterId: return "BatchGeneralFilterId";
            case FCConstants.SettingType.VerificatorGeneralFilterId: return "VerificatorGeneralFilterId";
            case FCConstants.SettingType.CorrectorGeneralFilterId: return "CorrectorGeneralFilterId";
            case FCConstants.SettingType.BatchesRecordCount: return "BatchesRecordCount";
            case FCConstants.SettingType.TasksRecordCount: return "TasksRecordCount";
            case FCConstants.SettingType.SessionsRecordCount: return "SessionsRecordCount";
            case FCConstants.SettingType.EventLogRecordCount: return "EventLogRecordCount";
            case FCConstants.SettingType.ErrorLogRecordCount: return "ErrorLogRecordCount";
            case FCConstants.SettingType.FullVerificatorRecordCount: return "FullVerificatorRecordCount";
            case FCConstants.SettingType.GeneralVerificatorRecordCount: return "GeneralVerificatorRecordCount";
            case FCConstants.SettingType.FullCorrectorRecordCount: return "FullCorrectorRecordCount";
            case FCConstants.SettingType.GeneralCorrectorRecordCount: return "GeneralCorrectorRecordCount";
            case FCConstants.SettingType.ErrorLogFilterId: return "ErrorLogFilterId";
            case FCConstants.SettingType.BatchSortExpression: return "BatchSortExpression";
            case FCConstants.SettingType.TaskSortExpression: return "TaskSortExpression";
            case FCConstants.SettingType.SessionSortExpression: return "SessionSortExpression";
            case FCConstants.SettingType.EventLogSortExpression: return "EventLogSortExpression";
            case FCConstants.SettingType.ErrorLogSortExpression: return "ErrorLogSortExpression";
            case FCConstants.SettingType.VerificatorSortExpression: return "VerificatorSortExpression";
            case FCConstants.SettingType.VerificatorGeneralSortExpression: return "VerificatorGeneralSortExpression";
            case FCConstants.SettingType.CorrectorSortExpression: return "CorrectorSortExpression";
            case FCConstants.SettingType.CorrectorGeneralSortExpression: return "CorrectorGeneralSortExpression";
            case FCConstants.SettingType.BatchSortDirection: return "BatchSortDirection";
            case FCConstants.SettingType.TaskSortDirection: return "TaskSortDirection";
            case FCConstants.SettingType.SessionSortDirection: return "SessionSortDirection";
            case FCConstants.SettingType.EventLogSortDirection: return "EventLogSortDirection";
            case FCConstants.SettingType.ErrorLogSortDirection: return "ErrorLogSortDirection";
            case FCConstants.SettingType.VerificatorSortDirection: return "VerificatorSortDirection";
            case FCConstants.SettingType.VerificatorGeneralSortDirection: return "VerificatorGeneralSortDirection";
            case FCConstants.SettingType.CorrectorSortDirection: return "CorrectorSortDirection";
            case FCConstants.SettingType.CorrectorGeneralSortDirection: return "CorrectorGeneralSortDirection";
            case FCConstants.SettingType.FullScannersRecordCount: return "FullScannersRecordCount";
            case FCConstants.SettingType.FullScannersSortDirection: return "FullScannersSortDirection";
            case FCConstants.SettingType.FullScannersSortExpression: return "FullScannersSortExpression";
            case FCConstants.SettingType.FullScannersFilterId: return "FullScannersFilterId";

            case FCConstants.SettingType.VerificatorBatchRecordCount: return "VerificatorBatchRecordCount";
            case FCConstants.SettingType.VerificatorBatchSortDirection: return "VerificatorBatchSortDirection";
            case FCConstants.SettingType.VerificatorBatchSortExpression: return "VerificatorBatchSortExpression";
            case FCConstants.SettingType.VerificatorBatchFilterId: return "VerificatorBatchFilterId";
            case FCConstants.SettingType.ADImportPatch: return "ADImportPatch";
            case FCConstants.SettingType.ADImportLogin: return "ADImportLogin";
            case FCConstants.SettingType.ADImportPassword: return "ADImportPassword";
            case FCConstants.SettingType.ADImportIsWindowsAuthentication: return "ADImportIsWindowsAuthentication";
            case FCConstants.SettingType.EventLogWriteEvеntMode: return "EventLogWriteEventMode";

            case FCConstants.SettingType.SLABatchsFilterId: return "SLABatchsFilterId";
            case FCConstants.SettingType.SLABatchsRecordCount: return "SLABatchsRecordCount";
            case FCConstants.SettingType.SLABatchsSortExpression: return "SLABatchsSortExpression";
            case FCConstants.SettingType.SLABatchsSortDirection: return "SLABatchsSortDirection";

        }

        // Reached only for a setting type with no case above; after the assertion, an empty name
        // is returned.
        Utility.Assert(false, "MSG_INVALID_SETTING_TYPE");
        return string.Empty;
    }

    /// <summary>
    /// Translates a filter kind to the setting that stores its selected filter id. Unmatched kinds,
    /// including NONE, reach the assertion and return Undefined.
    /// </summary>
    private static FCConstants.SettingType getSettingTypeForFilter(SqlDBManager.FilterType filterType)
    {
        switch (filterType)
        {
            case FilterType.BATCH:
                return FCConstants.SettingType.BatchFilterId;
            case FilterType.TASK:
                return FCConstants.SettingType.TaskFilterId;
            case FilterType.SESSION:
                return FCConstants.SettingType.SessionFilterId;
            case FilterType.VERIFICATOR:
                return FCConstants.SettingType.VerificatorFilterId;
            case FilterType.CORRECTOR:
                return FCConstants.SettingType.CorrectorFilterId;
            case FilterType.EVENT_LOG:
                return FCConstants.SettingType.EventLogFilterId;
            case FilterType.BATCH_MANAGEMENT:
                return FCConstants.SettingType.BatchGeneralFilterId;
            case FilterType.VERIFICATOR_GENERAL:
                return FCConstants.SettingType.VerificatorGeneralFilterId;
            case FilterType.CORRECTOR_GENERAL:
                return FCConstants.SettingType.CorrectorGeneralFilterId;
            case FilterType.ERROR_LOG:
                return FCConstants.SettingType.ErrorLogFilterId;
            case FilterType.FULL_SCANNERS:
                return FCConstants.SettingType.FullScannersFilterId;
            case FilterType.VERIFICATOR_BATCH:
                return FCConstants.SettingType.VerificatorBatchFilterId;
            case FilterType.SLA_BATCH:
                return FCConstants.SettingType.SLABatchsFilterId;

        }

        Utility.Assert(false, "MSG_ERR_INVALID_FILTER_TYPE");
        return FCConstants.SettingType.Undefined;
    }

    /// <summary>
    /// Maps a page to its record-count setting. The three page-type maps must cover the same pages,
    /// or that page's count, sort expression or direction lookup ends at the assertion.
    /// </summary>
    private static FCConstants.SettingType getSettingTypeForRecordCount(FCConstants.PageType pageType)
    {
        switch (pageType)
        {
            case FCConstants.PageType.BATCHES:
                return FCConstants.SettingType.BatchesRecordCount;
            case FCConstants.PageType.TASKS:
                return FCConstants.SettingType.TasksRecordCount;
            case FCConstants.PageType.SESSIONS:
                return FCConstants.SettingType.SessionsRecordCount;
            case FCConstants.PageType.EVENT_LOG:
                return FCConstants.SettingType.EventLogRecordCount;
            case FCConstants.PageType.ERROR_LOG:
                return FCConstants.SettingType.ErrorLogRecordCount;
            case FCConstants.PageType.FULL_CORRECTOR:
                return FCConstants.SettingType.FullCorrectorRecordCount;
            case FCConstants.PageType.GENERAL_CORRECTOR:
                return FCConstants.SettingType.GeneralCorrectorRecordCount;
            case FCConstants.PageType.FULL_VERIFICATOR:
                return FCConstants.SettingType.FullVerificatorRecordCount;
            case FCConstants.PageType.GENERAL_VERIFICATOR:
                return FCConstants.SettingType.GeneralVerificatorRecordCount;
            case FCConstants.PageType.FULL_SCANNERS:
                return FCConstants.SettingType.FullScannersRecordCount;
            case FCConstants.PageType.VERIFICATOR_BATCH:
                return FCConstants.SettingType.VerificatorBatchRecordCount;

            case FCConstants.PageType.SLABatchs:
                return FCConstants.SettingType.SLABatchsRecordCount;

        }

        Utility.Assert(false, "MSG_ERR_INVALID_PAGE_TYPE");
        return FCConstants.SettingType.Undefined;
    }

    /// <summary>
    /// FULL_ and GENERAL_ pages map to names without the Full prefix, for example FULL_CORRECTOR
    /// uses CorrectorSortExpression and GENERAL_CORRECTOR uses CorrectorGeneralSortExpression.
    /// </summary>
    private static FCConstants.SettingType getSettingTypeForSortExpression(FCConstants.PageType pageType)
    {
        switch (pageType)
        {
            case FCConstants.PageType.BATCHES:
                return FCConstants.SettingType.BatchSortExpression;
            case FCConstants.PageType.TASKS:
                return FCConstants.SettingType.TaskSortExpression;
            case FCConstants.PageType.SESSIONS:
                return FCConstants.SettingType.SessionSortExpression;
            case FCConstants.PageType.EVENT_LOG:
                return FCConstants.SettingType.EventLogSortExpression;
            case FCConstants.PageType.ERROR_LOG:
                return FCConstants.SettingType.ErrorLogSortExpression;
            case FCConstants.PageType.FULL_CORRECTOR:
                return FCConstants.SettingType.CorrectorSortExpression;
            case FCConstants.PageType.GENERAL_CORRECTOR:
                return FCConstants.SettingType.CorrectorGeneralSortExpression;
            case FCConstants.PageType.FULL_VERIFICATOR:
                return FCConstants.SettingType.VerificatorSortExpression;
            case FCConstants.PageType.GENERAL_VERIFICATOR:
                return FCConstants.SettingType.VerificatorGeneralSortExpression;
            case FCConstants.PageType.FULL_SCANNERS:
                return FCConstants.SettingType.FullScannersSortExpression;
            case FCConstants.PageType.VERIFICATOR_BATCH:
                return FCConstants.SettingType.VerificatorBatchSortExpression;

            case FCConstants.PageType.SLABatchs:
                return FCConstants.SettingType.SLABatchsSortExpression;
        }

        Utility.Assert(false, "MSG_ERR_INVALID_PAGE_TYPE");
        return FCConstants.SettingType.Undefined;
    }

    /// <summary>
    /// Same page-to-setting pattern as the sort-expression map, but for direction settings read as
    /// integers.
    /// </summary>
    private static FCConstants.SettingType getSettingTypeForSortDirection(FCConstants.PageType pageType)
    {
        switch (pageType)
        {
            case FCConstants.PageType.BATCHES:
                return FCConstants.SettingType.BatchSortDirection;
            case FCConstants.PageType.TASKS:
                return FCConstants.SettingType.TaskSortDirection;
            case FCConstants.PageType.SESSIONS:
                return FCConstants.SettingType.SessionSortDirection;
            case FCConstants.PageType.EVENT_LOG:
                return FCConstants.SettingType.EventLogSortDirection;
            case FCConstants.PageType.ERROR_LOG:
                return FCConstants.SettingType.ErrorLogSortDirection;
            case FCConstants.PageType.FULL_CORRECTOR:
                return FCConstants.SettingType.CorrectorSortDirection;
            case FCConstants.PageType.GENERAL_CORRECTOR:
                return FCConstants.SettingType.CorrectorGeneralSortDirection;
            case FCConstants.PageType.FULL_VERIFICATOR:
                return FCConstants.SettingType.VerificatorSortDirection;
            case FCConstants.PageType.GENERAL_VERIFICATOR:
                return FCConstants.SettingType.VerificatorGeneralSortDirection;
            case FCConstants.PageType.FULL_SCANNERS:
                return FCConstants.SettingType.FullScannersSortDirection;
            case FCConstants.PageType.VERIFICATOR_BATCH:
                return FCConstants.SettingType.VerificatorBatchSortDirection;

            case FCConstants.PageType.SLABatchs:
                return FCConstants.SettingType.SLABatchsSortDirection;

        }

        Utility.Assert(false, "MSG_ERR_INVALID_PAGE_TYPE");
        return FCConstants.SettingType.Undefined;
    }

    /// <summary>
    /// A fresh helper is created for each call. CurrentConnectionString caches the result, so this
    /// runs only while the session holds no non-empty value.
    /// </summary>
    private static string loadConnectionString()
    {
        ApplicationServerHelper svHelper = new ApplicationServerHelper();
        return svHelper.ConnectionString;
    }

    /// <summary>
    /// Called only when CurrentSQLType finds no session entry.
    /// </summary>
    private static SqlDBManager.SupportedSQLType loadSQLType()
    {
        ApplicationServerHelper svHelper = new ApplicationServerHelper();
        return svHelper.SQLType;
    }

    #endregion
}
