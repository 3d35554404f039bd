/*
 * Runs every database call of the application through named stored procedures on either SQL Server
 * or Oracle, and picks the provider from Configuration on each call. A public method builds a
 * command with createCommand, which gives it a new connection. Parameters are added through
 * helpers that rename '@name' to 'v_name' on Oracle. The command then runs through executeCommand,
 * executeQueryCommand, executeReader or executeScalarCommand; the caller must open the connection
 * for the last two. Procedure return codes come back through a ReturnValue parameter that is added
 * first and read by name afterwards. Many changes write an audit row through writeToLog, and user
 * full names are cached in static fields.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Data.Common;
using System.Configuration;
using System.Web;
using System.Web.UI;
using System.Security.Principal;
using System.Data.OracleClient;
using System.Web.UI.WebControls;

/// <summary>
/// Methods that reach the database take the connection string as an argument, except
/// WriteEntryEventToLog, GetFullNamesList and GetUserFullName, which use
/// Configuration.CurrentConnectionString. Apart from the full-name cache near the end, the class
/// keeps no state of its own. The database type is read from Configuration every time a helper
/// runs.
/// </summary>
public static class SqlDBManager
{
    #region Constants

    /// <summary>
    /// Column names of the result tables returned by the procedures. They are public so callers
    /// index DataRow values with the same strings this class uses, as in row[DBIdColumn] in the
    /// group sync methods and in GetProjectName. A row is looked up by the string value, not by the
    /// constant's name.
    /// </summary>
    public const string DBIdColumn = "Id";
    public const string DBTypeColumn = "Type";
    public const string DBNameColumn = "Name";
    public const string DBCreationDateColumn = "CreationDate";
    public const string DBUserIdColumn = "UserId";
    public const string DBFullNameColumn = "FullName";
    public const string DBEmailColumn = "Email";
    public const string DBRoleNameColumn = "RoleName";
    public const string DBRoleTypeColumn = "RoleType";
    public const string DBStageNameColumn = "StageName";
    public const string DBStageTypeColumn = "StageType";
    public const string DBWSNameColumn = "WorkstationName";
    public const string DBWSTypeColumn = "WorkstationType";
    public const string DBIsSysAdminColumn = "IsSystemAdministrator";
    public const string DBEventTypeColumn = "EventType";
    public const string DBEventNameColumn = "EventName";
    public const string DBStateColumn = "State";
    public const string DBStateNameColumn = "StateName";
    public const string DBBatchNameColumn = "BatchName";
    public const string DBPriorityNameColumn = "PriorityName";
    public const string DBPriorityColumn = "Priority";
    public const string DBUserNameColumn = "UserName";
    public const string DBSessionUserNameColumn = "SessionUserName";
    public const string DBCommentColumn = "Comment";
    public const string DBDocIdColumn = "DocId";
    public const string DBBatchIdColumn = "BatchId";
    public const string DBTaskIdColumn = "TaskId";
    public const string DBSessionIdColumn = "SessionId";
    public const string DBDetailsColumn = "Details";
    public const string DBBatchTypeNameColumn = "BatchTypeName";
    public const string DBBatchTypeDescriptionColumn = "BatchTypeDescription";
    public const string DBIsExistsInArchiveColumn = "IsExistsInArchive";
    public const string DBIsExistsInBDArchiveColumn = "IsExistsInBD";
    public const string DBProjectIdColumn = "ProjectId";
    public const string DBStageFromColumn = "StageFrom";
    public const string DBStageToColumn = "StageTo";
    public const string DBStageFromNameColumn = "StageFromName";
    public const string DBStageToNameColumn = "StageToName";
    public const string DBIsAllowedColumn = "IsAllowed";
    public const string DBIsFromGroupColumn = "IsFromGroup";
    public const string DBGroupNameColumn = "GroupName";
    public const string DBGroupFullNameColumn = "GroupFullName";
    public const string DBGroupIdColumn = "GroupId";
    public const string DBBatchTypeIdColumn = "BatchTypeId";
    public const string DBStartDateColumn = "StartDate";
    public const string DBEventLogRecordsCountColumn = "EventLogRecordsCount";
    public const string DBEventLogBatchsRecordsCountColumn = "EventLogBatchsRecordsCount";
    public const string DBBatchsCountColumn = "BatchsCount";
    public const string DBFlagsColumn = "Flags";
    public const string DBProcessingStageTypeNameColumn = "ProcessingStageTypeName";
    public const string DBProcessingStageTypeColumn = "ProcessingStageType";
    public const string DBExpireBatchCountColumn = "ExpireBatchCount";
    public const string DBElapsedExpireBatchCountColumn = "ElapsedExpireBatchCount";
    public const string DBSLABatchsCountColumn = "SLABatchesCount";

    /// <summary>
    /// Threshold used by both writeToLog overloads. A comment of at most 255 characters goes into
    /// the description parameter, and details is sent as NULL. A longer comment goes whole into
    /// details, and description is sent as an empty string. For example, a 300-character comment
    /// yields description "" and details holding all 300 characters.
    /// </summary>
    const int MaxNvarcharFieldLength = 255;

    // stored proc names
    const string StoredProcUpdateUser = "User_Update";
    /// <summary>
    /// Procedure names passed by createCommand as the CommandText of a StoredProcedure command.
    /// Each string must match a procedure in the target database exactly, including case where the
    /// database is case-sensitive about identifiers.
    /// </summary>
    const string StoredProcFindUser = "User_Find";
    const string StoredProcAddUser = "User_Add";
    const string StoredProcAddUserWithPassword = "User_AddWithPassword";
    const string StoredProcDeleteUser = "User_Delete";

    const string StoredProcGetUser = "User_Get";
    const string StoredProcGetUsersInRole = "User_GetUsersInRole";
    const string StoredProcUserGetAvailable = "User_GetAvailable";
    const string StoredProcGetUsersInGroup = "User_GetUsersInGroup";

    const string StoredProcAddUserToGroup = "User_AddToGroup";
    const string StoredProcDeleteUserFromGroup = "User_DeleteFromGroup";

    const string StoredProcUserHasPermission = "User_HasPermission";

    const string StoredProcResetUserPassword = "User_ResetPassword";
    const string StoredProcChangeUserPassword = "User_ChangePassword";

    const string StoredProcAddGroup = "Group_Add";
    const string StoredProcUpdateGroup = "Group_Update";
    const string StoredProcDeleteGroup = "Group_Delete";
    const string StoredProcFindGroup = "Group_Find";
    const string StoredProcGetGroup = "Group_Get";
    const string StoredProcGetGroups = "Group_GetGroups";

    const string StoredProcGetUserGroups = "Group_GetGroupsForUser";

    const string StoredGetAllChildGroups = "Group_GetAllChildGroups";

    const string StoredGetChildGroups = "Group_GetChildGroups";

    const string StoredProcAddUserPermission = "UserPermission_Add";
    const string StoredProcDeleteUserPermission = "UserPermission_Delete";
    const string StoredProcHasUserPermission = "UserPermission_Has";
    const string StoredProcDeleteRoleUserPermission = "UserPermission_DeleteRole";
    const string StoredProcGetUserBatchTypes = "UserPermission_GetBatchTypes";

    const string StoredProcAddGroupPermission = "GroupPermission_Add";
    const string StoredProcDeleteGroupPermission = "GroupPermission_Delete";
    const string StoredProcHasGroupPermission = "GroupPermission_Has";
    const string StoredProcDeleteRoleGroupPermission = "GroupPermission_DeleteRole";
    const string StoredProcGetGroupBatchTypes = "GroupPermission_GetBatchTypes";

    const string StoredProcGetSetting = "Settings_GetValue";
    const string StoredProcSetSetting = "Settings_SetValue";
    const string StoredProcGetStages = "ProcessingStage_Get";
    const string StoredProcGetBatchTypes = "BatchType_Get";
    const string StoredProcGetProjects = "Project_Get";
    const string StoredProcGetRoles = "Role_Get";
    const string StoredProcGetAllRoles = "Role_GetAll";
    const string StoredProcGetPrincipalAllPermission = "Role_GetPrincipalAllPermission";
    const string StoredProcGetPrincipalAllPermissionForGroups = "Role_GetPrincipalAllPermissionForGroups";
    /// <summary>
    /// Each constant ending in Oracle is chosen instead of its plain counterpart when
    /// GetCurrentSQLType returns Oracle. None of these Oracle names is longer than 30 characters,
    /// while several of their counterparts are.
    /// </summary>
    const string StoredProcGetPrincipalAllPermissionForGroupsOracle = "Role_GetPrincipalAllPermForGrp";
    const string StoredProcGetWorkstationTypes = "WorkstationType_Get";
    // archive & cleanup
    const string StoredProcGetPotentialArchiveInfo = "Archive_GetPotentialArchiveInfo";
    const string StoredProcGetPotentialArchiveInfoOracle = "Archive_GetPotentialArchiveInf";
    const string StoredProcGetPotentialCleanUpInfo = "Archive_GetPotentialCleanUpInfo";
    /// <summary>
    /// This constant and the one on the next line hold the same string. As a result, the int
    /// overload of GetPotentialCleanUpInfo calls a single procedure name whatever the database
    /// type.
    /// </summary>
    const string StoredProcGetPotentialCleanUpInfoOracle = "CleanUp_GetPotencialInfo";
    const string StoredProcCleanUpGetPotentialInfo = "CleanUp_GetPotencialInfo";
    const string StoredProcEventLogOneDayArchive = "Archive_EventLogOneDayArchive";
    const string StoredProcEventLogOneDayDelete = "Archive_EventLogOneDayDelete";
    const string StoredProcGetCompletedBatchs = "Archive_GetCompletedBatchs";
    const string StoredProcGetAllCompletedBatchs = "Archive_GetAllCompletedBatchs";
    const string StoredProcEventLogOneDayCleanUp = "CleanUp_ELDayCleanUp";
    const string StoredReportDataOneDayCleanUp = "CleanUp_ReportDataDayCleanUp";
    const string StoredProcAddCleanUpHistory = "CleanUpHistory_Add";
    const string StoredProcCompleteCleanUpHistory = "CleanUpHistory_Complete";
    const string StoredProcBatchArchive = "Archive_BatchArchive";
    const string StoredProcDeleteStatisticByDate = "DocumentsStatistic_DeleteStatisticByDate";
    const string StoredProcDeleteStatisticByDateOracle = "DS_DeleteStatisticByDate";

    // Federal Office
    const string StoredProcGetFOfficeBatchTypes = "BatchType_GetFOfficeBatchTypes";

    /// <summary>
    /// Pair selected by GetBatchesWithFreeDocuments according to the current database type.
    /// </summary>
    const string StoredProcGetBatchesWithFreeDocuments = "Batch_GetBatchesWithFreeDocuments";
    const string StoredProcGetBatchesWithFreeDocumentsOracle = "Batch_GetBatchesWithFreeDocs";

    //Reports
    const string StoredProcReportClientDocumentsDetailsReport = "ReportClientDocumentsDetailsReport";
    /// <summary>
    /// The Oracle name is picked in GetClientDocumentsDetailsReportTable. The other report
    /// procedures of that family are named by literals inside their methods.
    /// </summary>
    const string StoredProcReportClientDocumentsDetailsReportOracle = "ReportClientDocumentsDetails";
    const string StoredProcReportGetAllBatchParameters = "ReportGetAllBatchParameters";
    const string StoredProcReportGetAllBatchParameterValues = "ReportGetAllBatchParameterValues";
    const string StoredProcReportGetAllBatchParameterValuesOracle = "ReportGetAllBatchParamValues";
    const string StoredProcReportGetOperatorsProcessingStages = "ReportGetOperatorsProcessingStages";
    const string StoredProcReportGetOperatorsProcessingStagesOracle = "ReportGetOperatorsStages";
    const string StoredProcGetFilters = "Filter_GetFilters";
    const string StoredProcAddFilter = "Filter_Add";
    const string StoredProcFindFilter = "Filter_Find";
    const string StoredProcGetFilter = "Filter_Get";
    const string StoredProcDeleteFilter = "Filter_Delete";
    const string StoredProcUpdateFilter = "Filter_Update";
    const string StoredProcGetFilterSetting = "FilterSettings_GetValue";
    const string StoredProcSetFilterSetting = "FilterSettings_SetValue";
    const string StoredProcDeleteFilterSetting = "FilterSettings_Delete";

    const string StoredProcSLAExpireBatchsInfo = "SLA_GetExpireBatchsInfo";
    const string StoredProcSLABatchsCount = "SLA_GetSLABatchsCount";

    const string StoredProcDeleteEvents = "EventLog_Delete";
    const string StoredProcDeleteAllEvents = "EventLog_DeleteAll";
    const string StoredProcGetErrorsCount = "EventLog_GetErrorsCount";
    const string StoredProcGetSortedEvents = "EventLog_GetEventsSorted";
    const string StoredProcGetEventsCount = "EventLog_GetEventsCount";
    const string StoredProcWriteErrorEvent = "EventLog_WriteErrorEvent";

    const string StoredProcGetBatchList = "Batch_GetWOParameters";
    const string StoredProcGetBatchListByName = "Batch_GetTopByName";

    const string StoredProcGetBatch = "Batch_Get";
    const string StoredProcGetBatches = "Batch_GetProjectBatches";
    const string StoredProcGetSordedBatches = "Batch_GetSortedBatches";
    const string StoredProcGetBatchesCount = "Batch_GetBatchesCount";
    const string StoredProcGetBatchReport = "EventLog_GetBatchesReport";
    const string StoredProcGetEvents = "EventLog_GetEvents";
    const string StoredProcGetErrors = "EventLog_GetAllErrors";
    /// <summary>
    /// These report names are public, unlike most of the others. The report methods below first
    /// build the command with the plain name, then rebuild it with the Oracle name when the current
    /// type is Oracle.
    /// </summary>
    public const string StoredProcGetCorrectorsFullReport = "EventLog_GetCorrectorsFullReport";
    public const string StoredProcGetCorrectorsFullReportOracle = "ELog_GetCorrectorsFullReport";
    public const string StoredProcGetCorrectorsGeneralReport = "EventLog_GetCorrectorsGeneralReport";
    public const string StoredProcGetCorrectorsGeneralReportOracle = "EL_GetCorrectorsGeneralReport";
    public const string StoredProcGetVerificatorsFullReport = "EventLog_GetVerificatorsFullReport";
    public const string StoredProcGetVerificatorsFullReportOracle = "ELog_GetVerificatorsFullReport";
    public const string StoredProcGetVerificatorsGeneralReport = "EventLog_GetVerificatorsGeneralReport";
    public const string StoredProcGetVerificatorsGeneralReportOracle = "ELog_GetVerificatorsGenReport";

    const string StoredProcGetSessions = "Session_GetSessions";
    const string StoredProcGetBatchesByStages = "GetBatchesByQueues";
    const string StoredProcGetTasks = "Task_GetProjectTasks";
    const string StoredProcGetDocuments = "Document_GetBatchDocuments";
    const string StoredProcGetScannersFullReport = "EventLog_GetScanningReport";
    public const string StoredProcGetCorrectorsBatchReport = "EventLog_GetCorrectorsBatchReport";
    public const string StoredProcGetCorrectorsBatchReportOracle =  "EL_GetCorrectorsBatchReport";
    
    // session
    const string StoredProcDeleteSession = "Session_Delete";
    /// <summary>
    /// Checked by HasSession, which turns a user id of -1 into NULL before calling it.
    /// </summary>
    const string StoredProcHasSession = "Session_Has";
    public const string StoredProcGetPrincipalAllRoles = "Principal_GetAllRoles";
    // users with permissions
    const string StoredProcGetPrincipalGroups = "Principal_GetPrincipalGroups";

    // permissions request
    const string StoredProcGetPermissionsRequest = "PermissionsRequest_Get";
    /// <summary>
    /// Called by ProcessPermissionsRequests with a single request id; no result is read back.
    /// </summary>
    const string StoredProcProcessPermissionsRequest = "PermissionsRequest_Process";

    // messages
    const string StoredProcGetAllMessageSubscription = "MessageSubscription_GetAll";
    /// <summary>
    /// Message type rows are looked up by the integer value of MailSenderHelper.MessageType.
    /// </summary>
    const string StoredProcGetMessageType = "MessageType_Get";
    const string StoredProcUpdateMessageType = "MessageTypeTemplate_Update";
    const string StoredProcDeleteMessageSubscription = "MessageSubscription_Delete";
    const string StoredProcAddMessageSubscription = "MessageSubscription_Add";

    // stored proc params
    const string MessageTypeIdParam = "@messageTypeId";
    const string SubjectTemplateParam = "@subjectTemplate";
    const string BodyTemplateParam = "@bodyTemplate";
    const string AdditionalBodyTextParam = "@additionalBodyText";
    const string UserIdParam = "@userId";
    const string NewPasswordHashParam = "@newPasswordHash";
    const string OldPasswordHashParam = "@oldPasswordHash";
    const string PasswordHashParam = "@passwordHash";
    const string OnlyUsersParam = "@onlyUsers";
    const string UserNameParam = "@userName";
    const string NameParam = "@name";
    const string FullNameParam = "@fullName";
    const string GroupIdParam = "@groupId";
    const string GroupNameParam = "@groupName";
    const string GroupIdsParam = "@groupIds";
    
    /// <summary>
    /// Name of the ReturnValue parameter created by addResultParameter. Methods read the
    /// procedure's return code through cmd.Parameters[prepareNameParametr(ResultParam)]. On Oracle
    /// that key resolves to "v_result", the same renamed key used when the parameter was added.
    /// </summary>
    const string ResultParam = "@result";
    const string PermissionTypeParam = "@permissionType";
    const string AllowedParam = "@isAllowed";
    const string SettingTypeParam = "@settingType";
    const string SettingValueParam = "@settingValue";
    const string SettingIdParam = "@settingId";
    const string ProjectIdParam = "@projectId";
    const string BatchTypeIdParam = "@batchTypeId";
    const string WorkstationParam = "@workstation";
    const string RoleIdParam = "@roleId";
    const string RoleTypeParam = "@roleType";
    const string ProcessingStageParam = "@processingStage";
    const string ValueParam = "@value";
    const string TypeParam = "@type";
    const string FilterIdParam = "@filterId";
    const string FilterNameParam = "@filterName";
    const string TimeStampParam = "@timestamp";
    const string EventTypeParam = "@eventType";
    const string DateFromParam = "@dateFrom";
    const string DateToParam = "@dateTo";
    const string StageTypeParam = "@stageType";
    const string StageIDsParam = "@stageIds";
    const string StationTypeParam = "@stationType";
    const string PriorityParam = "@priority";
    const string StateParam = "@state";
    const string IsAdminParam = "@isAdmin";
    const string EmailParam = "@email";
    const string SessionIdParam = "@sessionId";
    const string ProjectAssociateParam = "@projectAssociate";
    const string BatchIdParam = "@batchId";
    const string DocumentIdParam = "@documentId";
    const string DetailsParam = "@details";
    const string ErrorDescriptionParam = "@errorDescription";
    const string BatchNameParam = "@batchName";
    const string OperatorIdParam = "@operatorId";
    const string SortExpressionParam = "@sortExpr";
    const string StartRowIndexParam = "@startRowIndex";
    const string RowCountParam = "@rowCount";
    const string DateParam = "@date";
    const string DescriptionParam = "@description";
    const string TaskIdParam = "@taskId";
    const string PrincipalIdParam = "@principalId";
    const string IsNoCheckInArchiveParam = "@isNoCheckInArchive";

    const string IsClearStatisticParam = "@isClearStatistic";
    // permissions request
    const string IsProcessedParam = "@isProcessed";
    const string PermissionsRequestIdParam = "@permissionsRequestId";
    
    const string CleanUpTypeIdParam = "@cleanUpTypeId";
    const string CleanUpHistoryIdParam = "@cleanUpHistoryId";
    const string TypeIdParam = "@typeId";
    #endregion
    #region CurrentSQLType
    /// <summary>
    /// Reads the type from Configuration on every call instead of caching it. Nearly every helper
    /// below switches on this value, so a command must be built and run under the same type.
    /// Otherwise the casts to SqlCommand or OracleCommand throw InvalidCastException.
    /// </summary>
    public static SupportedSQLType GetCurrentSQLType()
    {
        return Configuration.CurrentSQLType; 
    }

    /// <summary>
    /// Passes the value straight through from Configuration. The first writeToLog overload takes
    /// the user id for each audit row from the same property.
    /// </summary>
    public static int GetCurrentUserId()
    {
        return Configuration.CurrentUserId;
    }

    /// <summary>
    /// Returns the ADO.NET invariant provider name only for Oracle. For SQL Server the result is an
    /// empty string rather than a provider name.
    /// </summary>
    public static string GetProviderName()
    {
        string nameProvider = "";
        if (GetCurrentSQLType() == SupportedSQLType.Oracle)
        {
            nameProvider = "System.Data.OracleClient";
        }
        //default nameProvider == ""
        return nameProvider;
    }

    public static string ToOracleParameterNameIfNeed(string name)
    {
        if (GetCurrentSQLType() == SupportedSQLType.Oracle)
        {
            return ("v_" + name.Replace("@", ""));
        }
        else
        {
            return name;
        }
    }

    /// <summary>
    /// For parameter collections built outside this class. On Oracle, each parameter is renamed
    /// with the same "v_" scheme, then an output cursor parameter named "rc" is appended, and the
    /// result rows are read from it. On SQL Server the collection is left untouched. A second call
    /// on the same collection turns "v_batchId" into "v_v_batchId" and appends another "rc".
    /// </summary>
    public static void PrepareOracleParameters(DbParameterCollection parameters)
    {
        if (GetCurrentSQLType() == SupportedSQLType.Oracle)
        {
            foreach (DbParameter parameter in parameters)
            {
                parameter.ParameterName = "v_" + parameter.ParameterName.Replace("@", "");
            }
            DbParameter rc = new OracleParameter("rc", OracleType.Cursor);
            rc.Direction = ParameterDirection.Output;
            parameters.Add(rc);
        }
    }
    #endregion
    #region Cleanup save proc

    /// <summary>
    /// Picks the procedure by database type, then runs a query with a single date parameter. The
    /// 1200-second timeout (20 minutes) replaces the provider default, as in the other archive and
    /// cleanup methods here. The rows come back as a DataTable filled by executeQueryCommand.
    /// </summary>
    public static DataTable GetPotentialCleanUpInfo(string connString, DateTime date)
    {
        string nameSP;
        if (GetCurrentSQLType() != SupportedSQLType.Oracle)
        {
            nameSP = StoredProcGetPotentialCleanUpInfo;
        }
        else
        {
            nameSP = StoredProcGetPotentialCleanUpInfoOracle;
        }
        DbCommand cmd = createCommand(connString, nameSP);
        cmd.CommandTimeout = 1200; //in seconds
        addParameter(cmd, DateParam, date);
        return executeQueryCommand(cmd);
    }

    public static DataTable GetPotentialCleanUpInfo(string connString, int olderDayCount)
    {
        string nameSP;
        if (GetCurrentSQLType() != SupportedSQLType.Oracle)
        {
            nameSP = StoredProcCleanUpGetPotentialInfo;
        }
        else
        {
            nameSP = StoredProcGetPotentialCleanUpInfoOracle;
        }
        DbCommand cmd = createCommand(connString, nameSP);
        cmd.CommandTimeout = 1200; //in seconds
        addParameter(cmd, "@olderDayCount", olderDayCount);
        return executeQueryCommand(cmd);
    }
    #endregion

    #region Archive save proc

    /// <summary>
    /// Query for the archive stage. It chooses the procedure by database type, sends only the date,
    /// and returns whatever columns the procedure produces.
    /// </summary>
    public static DataTable GetPotentialArchiveInfo(string connString , DateTime date)
    {
        string nameSP;
        if (GetCurrentSQLType() != SupportedSQLType.Oracle)
        {
            nameSP = StoredProcGetPotentialArchiveInfo;
        }
        else
        {
            nameSP = StoredProcGetPotentialArchiveInfoOracle;
        }
        DbCommand cmd = createCommand(connString , nameSP);
        cmd.CommandTimeout = 1200; //in seconds
        addParameter(cmd, DateParam, date);
        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Runs without a result set and with only the date. Unlike the query methods around it, it
    /// uses one procedure name for both database types.
    /// </summary>
    public static void EventLogOneDayArchive(string connString , DateTime date)
    {
        DbCommand cmd = createCommand(connString, StoredProcEventLogOneDayArchive);
        cmd.CommandTimeout = 1200; //in seconds
        addParameter(cmd, DateParam, date);
        executeCommand(cmd);
    }

    /// <summary>
    /// The isNoCheckInArchive flag is passed through as a boolean parameter; the procedure decides
    /// what to do with it.
    /// </summary>
    public static void EventLogOneDayDelete(string connString, DateTime date, bool isNoCheckInArchive)
    {
        DbCommand cmd = createCommand(connString, StoredProcEventLogOneDayDelete);
        cmd.CommandTimeout = 1200; //in seconds
        addParameter(cmd, DateParam, date);
        addParameter(cmd, IsNoCheckInArchiveParam, isNoCheckInArchive);
        executeCommand(cmd);
    }

    /// <summary>
    /// Chooses the shorter name on Oracle and runs without a result set under the long timeout.
    /// </summary>
    public static void DeleteStatisticByDate(string connString, DateTime date)
    {
        string nameSP;
        if (GetCurrentSQLType() != SupportedSQLType.Oracle)
        {
            nameSP = StoredProcDeleteStatisticByDate;
        }
        else
        {
            nameSP = StoredProcDeleteStatisticByDateOracle;
        }
        DbCommand cmd = createCommand(connString, nameSP);
        cmd.CommandTimeout = 1200; //in seconds
        addParameter(cmd, DateParam, date);
        executeCommand(cmd);
    }

    /// <summary>
    /// Returns the new history id from the procedure's return value. The ReturnValue parameter must
    /// be added before execution and is read by name afterwards. A DBNull return makes the cast to
    /// int throw InvalidCastException.
    /// </summary>
    public static int AddCleanUpHistory(string connString, int cleanUpTypeId)
    {
        DbCommand cmd = createCommand(connString, StoredProcAddCleanUpHistory);
        addResultParameter(cmd, SqlDbType.Int);
        addParameter(cmd, CleanUpTypeIdParam, cleanUpTypeId);
        executeCommand(cmd);
        return (int)cmd.Parameters[prepareNameParametr(ResultParam)].Value;
    }

    /// <summary>
    /// Has no timeout override, so the provider default applies, unlike the day-level cleanup calls
    /// around it.
    /// </summary>
    public static void CompleteCleanUpHistory(string connString, int cleanUpHistoryId, string description)
    {
        DbCommand cmd = createCommand(connString, StoredProcCompleteCleanUpHistory);
        addParameter(cmd, CleanUpHistoryIdParam, cleanUpHistoryId);
        addParameter(cmd, DescriptionParam, description);
        executeCommand(cmd);
    }

    /// <summary>
    /// Day-level cleanup of event log data, run without a result set under the 1200-second timeout.
    /// </summary>
    public static void EventLogCleanUp(string connString, DateTime date)
    {
        DbCommand cmd = createCommand(connString, StoredProcEventLogOneDayCleanUp);
        cmd.CommandTimeout = 1200; //in seconds
        addParameter(cmd, DateParam, date);
        executeCommand(cmd);
    }

    /// <summary>
    /// Same shape as EventLogCleanUp, but against the report data procedure.
    /// </summary>
    public static void ReportDataOneDayCleanUp(string connString, DateTime date)
    {
        DbCommand cmd = createCommand(connString, StoredReportDataOneDayCleanUp);
        cmd.CommandTimeout = 1200; //in seconds
        addParameter(cmd, DateParam, date);
        executeCommand(cmd);
    }

    /// <summary>
    /// Takes the same isNoCheckInArchive flag as EventLogOneDayDelete. GetAllCompletedBatchs below
    /// calls a separate procedure without that flag.
    /// </summary>
    public static DataTable GetCompletedBatchs(string connString, DateTime date, bool isNoCheckInArchive)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetCompletedBatchs);
        cmd.CommandTimeout = 1200; //in seconds
        addParameter(cmd, DateParam, date);
        addParameter(cmd, IsNoCheckInArchiveParam, isNoCheckInArchive);
        return executeQueryCommand(cmd);
    }

    public static DataTable GetAllCompletedBatchs(string connString, DateTime date)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetAllCompletedBatchs);
        cmd.CommandTimeout = 1200; //in seconds
        addParameter(cmd, DateParam, date);
        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Archives one batch per call. A caller working through a table of completed batches makes one
    /// round trip, on a new connection, for each batch id.
    /// </summary>
    public static void BatchArchive(string connString , int batchId)
    {
        DbCommand cmd = createCommand(connString, StoredProcBatchArchive);
        cmd.CommandTimeout = 1200; //in seconds
        addParameter(cmd, BatchIdParam, batchId);
        executeCommand(cmd);
    }

    #endregion
    
    #region Federal Office save proc

    /// <summary>
    /// Uses the provider's default timeout; only the project id is sent.
    /// </summary>
    public static DataTable GetFOfficeBatchTypes(string connString, int projectId)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetFOfficeBatchTypes);
        addParameter(cmd, ProjectIdParam, projectId);
        return executeQueryCommand(cmd);
    }

    #endregion
    
    #region Get FreeBatchs save proc
    /// <summary>
    /// Sends no parameters. The name is chosen by database type, and the 1200-second timeout
    /// applies.
    /// </summary>
    public static DataTable GetBatchesWithFreeDocuments(string connString)
    {
        string nameSP;
        if (GetCurrentSQLType() != SupportedSQLType.Oracle)
        {
            nameSP = StoredProcGetBatchesWithFreeDocuments;
        }
        else
        {
            nameSP = StoredProcGetBatchesWithFreeDocumentsOracle;
        }
        DbCommand cmd = createCommand(connString, nameSP);
        cmd.CommandTimeout = 1200; //in seconds
        return executeQueryCommand(cmd);
    }
    #endregion
    #region MAIN METHODS (not depending on storage type)
    /// <summary>
    /// Opens and closes a connection of the current type. Any failure is rethrown as an
    /// ApplicationException that carries a localized message from ResourceHelper and the original
    /// exception as InnerException, so callers catch a single exception type.
    /// </summary>
    public static void CheckDBConnection(string connString)
    {
        try
        {
            testConnection(connString);
        }
        catch (Exception ex)
        {
            throw new ApplicationException(
                ResourceHelper.LoadResString("MSG_ERR_CANNOT_SET_DBCONNECTION"),ex);
        }
    }

    /// <summary>
    /// Returns false instead of throwing. Must run inside an HTTP request: on failure it clears the
    /// server error through HttpContext.Current, which is null outside a request.
    /// </summary>
    public static bool IsValidDBConnection(string connString)
    {
        try
        {
            testConnection(connString);
            return true;
        }
        catch (Exception)
        {
            HttpContext.Current.Server.ClearError();
        }
        return false;
    }

    /// <summary>
    /// Builds a connection string from its parts and tests it with the given type instead of the
    /// configured one. On failure, the localized message, formatted with the exception text, is
    /// appended to errMsg rather than assigned, so repeated calls with the same variable collect
    /// several messages.
    /// </summary>
    public static bool IsValidDBConnection(string serverName, string dbName, string userName, string password,
                                    ref string errMsg, SupportedSQLType sqlType)
    {
        string strConnection = buildConnectionString(serverName, dbName, userName, password, sqlType);
        try
        {
            testConnection(strConnection, sqlType);
            return true;
        }
        catch (Exception ex)
        {
            errMsg += string.Format(
                ResourceHelper.LoadResString("MSG_ERR_INVALID_DB_CONNECTION_SETTINGS"),
                ex.Message);
            HttpContext.Current.Server.ClearError();
        }
        return false;
    }
    #endregion //main methods
    #region Convert methods to DB and from DB
    /// <summary>
    /// Accepts a decimal or a boxed int. A decimal goes through Decimal.ToInt32, which truncates
    /// toward zero (7.9 gives 7) and throws OverflowException outside the Int32 range. Any other
    /// value is unboxed directly, so it must already be a boxed int; a long or DBNull throws
    /// InvalidCastException.
    /// </summary>
    public static int ColumnToInt(object columnValue)
    {
        if (columnValue is decimal)
        {
            return Decimal.ToInt32((decimal)columnValue);
        }
        else
        {
            return (int)columnValue;
        }
    }
    #endregion //Convert methods to DB and from DB
    #region write to LOG

    /// <summary>
    /// Writes one audit row with the current local time and the configured user id. Text is routed
    /// by MaxNvarcharFieldLength: up to 255 characters go into description with details NULL, and
    /// anything longer goes whole into details with an empty description. The session, workstation,
    /// role, task, project, batch and document parameters are always NULL. A null comment throws on
    /// comment.Length. The write uses its own new connection, separate from the command being
    /// logged.
    /// </summary>
    private static void writeToLog(string connString, int eventType, string comment)
    {
        DbCommand cmd = createCommand(connString, StoredProcWriteErrorEvent);
        addParameter(cmd, DateParam, DateTime.Now);
        addParameter(cmd, EventTypeParam, eventType);
        addParameter(cmd, UserIdParam, Configuration.CurrentUserId);
        if (comment.Length <= MaxNvarcharFieldLength)
        {
            addParameter(cmd, DescriptionParam, comment);
        }
        else
        {
            addParameter(cmd, DescriptionParam, "");
        }
        addNullParameter(cmd, SessionIdParam);
        addNullParameter(cmd, WorkstationParam);
        addNullParameter(cmd, RoleIdParam);
        addNullParameter(cmd, TaskIdParam);
        addNullParameter(cmd, ProjectIdParam);
        addNullParameter(cmd, BatchIdParam);
        addNullParameter(cmd, DocumentIdParam);
        if (comment.Length <= MaxNvarcharFieldLength)
        {
            addNullParameter(cmd, DetailsParam);
        }
        else
        {
            addParameter(cmd, DetailsParam, comment);
        }
        executeCommand(cmd);
    }

    /// <summary>
    /// Uses the same row layout as the other overload, but takes the database type and user id as
    /// arguments and hands the type to every helper. Command creation and parameters therefore do
    /// not depend on Configuration. Only WriteExitEventToLog calls this overload.
    /// </summary>
    private static void writeToLog(string connString, int eventType, string comment,
        SupportedSQLType sqlType, int userId)
    {
        DbCommand cmd = createCommand(connString, StoredProcWriteErrorEvent, sqlType);
        addParameter(cmd, DateParam, DateTime.Now, sqlType);
        addParameter(cmd, EventTypeParam, eventType, sqlType);
        addParameter(cmd, UserIdParam, userId, sqlType);
        if (comment.Length <= MaxNvarcharFieldLength)
        {
            addParameter(cmd, DescriptionParam, comment, sqlType);
        }
        else
        {
            addParameter(cmd, DescriptionParam, "", sqlType);
        }
        addNullParameter(cmd, SessionIdParam, sqlType);
        addNullParameter(cmd, WorkstationParam, sqlType);
        addNullParameter(cmd, RoleIdParam, sqlType);
        addNullParameter(cmd, TaskIdParam, sqlType);
        addNullParameter(cmd, ProjectIdParam, sqlType);
        addNullParameter(cmd, BatchIdParam, sqlType);
        addNullParameter(cmd, DocumentIdParam, sqlType);
        if (comment.Length <= MaxNvarcharFieldLength)
        {
            addNullParameter(cmd, DetailsParam, sqlType);
        }
        else
        {
            addParameter(cmd, DetailsParam, comment, sqlType);
        }
        executeCommand(cmd);
    }
    #endregion
    #region Methods static save for FromPOWA (Batch & ProcessingStage)

    /// <summary>
    /// Returns the stage list for one project; the batch type parameter is always sent as NULL.
    /// </summary>
    public static DataTable GetProcessingStages(string connString, int projectId)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetStages);
        addParameter(cmd, ProjectIdParam, projectId);
        addParameter(cmd, BatchTypeIdParam, DBNull.Value);
        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Runs the same stage query as GetProcessingStages and returns only the display names of the
    /// stages whose Id appears in stageIDs. An id that matches no row adds nothing, and an empty
    /// stageIDs gives an empty array.
    /// </summary>
    public static string[] GetProcessingStageNames(string connString, int projectId, string[] stageIDs)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetStages);
        addParameter(cmd, ProjectIdParam, projectId);
        addParameter(cmd, BatchTypeIdParam, DBNull.Value);
        DataTable dt = executeQueryCommand(cmd);

        List<string> list = new List<string>();
        foreach (DataRow row in dt.Rows)
        {
            int curType = ColumnToInt(row[DBTypeColumn]);
            int curId = ColumnToInt(row[DBIdColumn]);
            // The display name comes from ResourceHelper.LoadStageName, with the stage type and
            // the stored name as inputs. It is computed for every row, before the Id filter is
            // applied.
            string name = ResourceHelper.LoadStageName(curType, Convert.ToString(row[DBNameColumn]));
            // Compares the row Id as a string, ignoring case, with each entry. With stageIDs
            // {"5","9"} and rows whose Ids are 3, 5 and 9, the names for 5 and 9 are returned in
            // row order, not in stageIDs order. A null stageIDs makes Array.Exists throw
            // ArgumentNullException, and an entry such as " 5" with a space does not match.
            if (Array.Exists<string>(stageIDs, delegate(string id) { return String.Equals(id, curId.ToString(), StringComparison.InvariantCultureIgnoreCase); }))
            {
                list.Add(name);
            }
        }
        return list.ToArray();
    }

    /// <summary>
    /// Sends NULL for both project and batch type to the same procedure as GetProcessingStages.
    /// </summary>
    public static DataTable GetProcessingStagesDefaultNames(string connString)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetStages);
        addParameter(cmd, ProjectIdParam, DBNull.Value);
        addParameter(cmd, BatchTypeIdParam, DBNull.Value);
        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// The timestamp is sent as 0 and the batch type as NULL. GetBatchTypeName calls the same
    /// procedure with a concrete batch type id and reads the first row's name.
    /// </summary>
    public static DataTable GetBatchTypes(string connString, int projectId)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetBatchTypes);
        addParameter(cmd, ProjectIdParam, projectId);
        addParameter(cmd, BatchTypeIdParam, DBNull.Value);
        addParameter(cmd, TimeStampParam, 0);
        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Sends only the project id. GetBatchName calls the same procedure with an additional batch
    /// id.
    /// </summary>
    public static DataTable GetBatches(string connString, int projectId)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetBatchList);
        addParameter(cmd, ProjectIdParam, projectId);

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Project id plus a name, passed as given; an empty name is not turned into NULL here.
    /// </summary>
    public static DataTable GetBatchesByName(string connString, int projectId, string name)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetBatchListByName);
        addParameter(cmd, ProjectIdParam, projectId);
        addParameter(cmd, NameParam, name);

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Single batch by project and id, with the timestamp fixed at 0 as in GetBatchTypes.
    /// </summary>
    public static DataTable GetBatch(string connString, int projectId, int batchId)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetBatch);
        addParameter(cmd, ProjectIdParam, projectId);
        addParameter(cmd, BatchIdParam, batchId);
        addParameter(cmd, TimeStampParam, 0);
        return executeQueryCommand(cmd);
    }

    #endregion
    #region Role methods

    /// <summary>
    /// Goes through getDataTable, which unboxes the boxed int again before adding the project
    /// parameter.
    /// </summary>
    public static DataTable GetRoles(string connString, int projectId)
    {
        return getDataTable(connString, StoredProcGetRoles, projectId);
    }

    /// <summary>
    /// Takes no parameters, so on Oracle only the "rc" cursor added by executeQueryCommand is
    /// attached.
    /// </summary>
    public static DataTable GetAllRoles(string connString)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetAllRoles);
        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// A nullable filter with no value is sent as DBNull.Value. A filter with a value is passed as
    /// the boxed int?, which boxes to a plain int. A C# null must not reach a parameter, because
    /// ADO.NET treats a parameter with a null Value as not supplied rather than as NULL.
    /// </summary>
    public static DataTable GetPrincipalAllPermission(string connString, int principalId, int? projectId, int? roleType)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetPrincipalAllPermission);
        addParameter(cmd, PrincipalIdParam, principalId);
        if (projectId.HasValue)
        {
            addParameter(cmd, ProjectIdParam, projectId);
        }
        else
        {
            addParameter(cmd, ProjectIdParam, DBNull.Value);
        }
        if (roleType.HasValue)
        {
            addParameter(cmd, RoleTypeParam, roleType);
        }
        else
        {
            addParameter(cmd, RoleTypeParam, DBNull.Value);
        }

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Has the same filters as GetPrincipalAllPermission plus a group id list. It picks the shorter
    /// procedure name on Oracle and sends the list as one comma-separated string parameter.
    /// </summary>
    public static DataTable GetPrincipalAllPermissionForGroups(string connString, int principalId, int? projectId, int? roleType, int[] groupIds)
    {
        string sp;
        if (GetCurrentSQLType() != SupportedSQLType.Oracle)
        {
            sp = StoredProcGetPrincipalAllPermissionForGroups;
        }
        else
        {
            sp = StoredProcGetPrincipalAllPermissionForGroupsOracle;
        }
        
        DbCommand cmd = createCommand(connString, sp);

        addParameter(cmd, PrincipalIdParam, principalId);
        
        if (projectId != null)
        {
            addParameter(cmd, ProjectIdParam, projectId);
        }
        else
        {
            addParameter(cmd, ProjectIdParam, DBNull.Value);
        }
        
        if (roleType != null)
        {
            addParameter(cmd, RoleTypeParam, roleType);
        }
        else
        {
            addParameter(cmd, RoleTypeParam, DBNull.Value);
        }

        // Joins the ids with commas and no spaces. {3, 7, 12} gives "3,7,12", a single id gives
        // just that id, and an empty array leaves the string empty. groupIds must not be null
        // because its Length is read.
        string groupIdsAsString = "";

        for (int i = 0; i < groupIds.Length; i++ )
        {
            if (i != (groupIds.Length - 1))
            {
                groupIdsAsString = string.Format("{0}{1},", groupIdsAsString, groupIds[i]);
            }
            else
            {
                groupIdsAsString = string.Format("{0}{1}", groupIdsAsString, groupIds[i]);
            }
        }

        addParameter(cmd, GroupIdsParam, groupIdsAsString);

        return executeQueryCommand(cmd);
    }
    #endregion
    #region Get DataTable methods

    /// <summary>
    /// Project-scoped list through getDataTable, in the same way as GetRoles.
    /// </summary>
    public static DataTable GetWorkstationTypes(string connString, int projectId)
    {
        return getDataTable(connString, StoredProcGetWorkstationTypes, projectId);
    }

    /// <summary>
    /// Casting null to object takes getDataTable's null branch, so no project parameter is added at
    /// all. This differs from sending DBNull.Value.
    /// </summary>
    public static DataTable GetProjects(string connString)
    {
        return getDataTable(connString, StoredProcGetProjects, (object)null);
    }

    /// <summary>
    /// Sends the user id as DBNull. GetUsers(string, int), GetUserName, GetFullUserName and
    /// IsSystemAdministrator call the same procedure with a concrete id.
    /// </summary>
    public static DataTable GetUsers(string connString)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetUser);
        addParameter(cmd, UserIdParam, DBNull.Value);
        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// The role type is sent as a plain int, with no -1 mapping.
    /// </summary>
    public static DataTable GetUsersInRole(string connString, int roleType)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetUsersInRole);
        addParameter(cmd, RoleTypeParam, roleType);
        return executeQueryCommand(cmd);
    }

    public static DataTable GetUsers(string connString, int userId)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetUser);
        addParameter(cmd, UserIdParam, userId);
        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// The procedure name here is a literal rather than one of the constants above. Only the user
    /// name is sent.
    /// </summary>
    public static DataTable GetUserPasswordHash(string connString, string userName)
    {
        DbCommand cmd = createCommand(connString, "User_GetUserPasswordHash");
        addParameter(cmd, UserNameParam, userName);
        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Returns the groups recorded for one principal id, as a table.
    /// </summary>
    public static DataTable GetPrincipalGroups(string connString, int principalId)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetPrincipalGroups);
        addParameter(cmd, PrincipalIdParam, principalId);
        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Calls the available-users procedure with project and batch type NULL and the stage type
    /// fixed to StageType.Exceptions, which is 1000.
    /// </summary>
    public static DataTable GetSeniorVerificators(string connString)
    {
        DbCommand cmd = createCommand(connString, StoredProcUserGetAvailable);
        addParameter(cmd, ProjectIdParam, DBNull.Value);
        addParameter(cmd, BatchTypeIdParam, DBNull.Value);
        addParameter(cmd, StageTypeParam, (int)StageType.Exceptions);
        return executeQueryCommand(cmd);
    }

    public static DataTable GetGroups(string connString)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetGroups);

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// The bool? filter is mapped explicitly, so the procedure receives one of three values: 1, 0
    /// or NULL. A principal id with no value likewise becomes NULL.
    /// </summary>
    public static DataTable GetPermissionsRequests(string connString, int? principalId, bool? isProcessed)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetPermissionsRequest);
        if (principalId.HasValue)
        {
            addParameter(cmd, PrincipalIdParam, principalId.Value);
        }
        else
        {
            addParameter(cmd, PrincipalIdParam, DBNull.Value);
        }

        if (isProcessed.HasValue)
        {
            addParameter(cmd, IsProcessedParam, (isProcessed.Value ? 1 : 0));
        }
        else
        {
            addParameter(cmd, IsProcessedParam, DBNull.Value);
        }

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Marks one request through the procedure. No return value is read, so this method reports
    /// neither success nor a missing id.
    /// </summary>
    public static void ProcessPermissionsRequests(string connString, int permissionsRequestId)
    {
        DbCommand cmd = createCommand(connString, StoredProcProcessPermissionsRequest);
        addParameter(cmd, PermissionsRequestIdParam, permissionsRequestId);
        executeCommand(cmd);
    }

    #endregion
    #region DML for users

    /// <summary>
    /// Both public AddUser overloads go through the private addUser with isAdmin false. That method
    /// also writes a UserAdded entry (event type 17) and returns the id from the procedure's return
    /// value.
    /// </summary>
    public static int AddUser(string connString, string userName, string fullName)
    {
        return addUser(connString, userName, false, fullName);
    }

    public static int AddUser(string connString, string userName, string fullName, string email)
    {
        return addUser(connString, userName, false, fullName, email);
    }

    /// <summary>
    /// Unlike addUser, it logs before reading the return value, and the log text is only the user
    /// name. The literal 17 is EventType.UserAdded. The new id comes from the ReturnValue
    /// parameter; a DBNull return makes the int cast throw.
    /// </summary>
    public static int AddUserWithPassword(string connString, string userName, string passwordHash, string email)
    {
        DbCommand cmd= createCommand(connString, StoredProcAddUserWithPassword);
        addResultParameter(cmd, SqlDbType.Int);
        addParameter(cmd, NameParam, userName);
        addParameter(cmd, PasswordHashParam, passwordHash);
        addParameter(cmd, EmailParam, email);
        executeCommand(cmd);
        writeToLog(connString, 17, string.
            Format("{0}", userName));
        return (int)cmd.Parameters[prepareNameParametr(ResultParam)].Value;
    }

    /// <summary>
    /// Sends three fields; the overload below adds the email as a fourth parameter.
    /// </summary>
    public static void UpdateUser(string connString, int userId, string userName, string fullName)
    {
        DbCommand cmd = createCommand(connString, StoredProcUpdateUser);
        addParameter(cmd, UserIdParam, userId);
        addParameter(cmd, NameParam, userName);
        addParameter(cmd, FullNameParam, fullName);
        executeCommand(cmd);
    }

    /// <summary>
    /// Same as the overload above, plus the email parameter.
    /// </summary>
    public static void UpdateUser(string connString, int userId, string userName, string fullName, string email)
    {
        DbCommand cmd = createCommand(connString, StoredProcUpdateUser);
        addParameter(cmd, UserIdParam, userId);
        addParameter(cmd, NameParam, userName);
        addParameter(cmd, FullNameParam, fullName);
        addParameter(cmd, EmailParam, email);
        executeCommand(cmd);
    }

    /// <summary>
    /// Takes its arguments as (userName, connString), the reverse of most methods here. It returns
    /// the procedure's return value. EnsureUserExists treats -1 as "not found".
    /// </summary>
    public static int GetUser(string userName, string connString)
    {
        DbCommand cmd= createCommand(connString, StoredProcFindUser);
        addResultParameter(cmd, SqlDbType.Int);
        addParameter(cmd, UserNameParam, userName);
        executeCommand(cmd);
        return (int)cmd.Parameters[prepareNameParametr(ResultParam)].Value;
    }

    /// <summary>
    /// Uses the reader pattern shared with GetFullUserName, IsSystemAdministrator, GetGroupName,
    /// GetFilterName, GetBatchTypeName and GetBatchName. The connection is opened explicitly, only
    /// the first row is read, then the reader and connection are closed. An unknown id yields
    /// string.Empty.
    /// </summary>
    public static string GetUserName(int userId, string connString)
    {
        string result = string.Empty;

        DbCommand cmd = createCommand(connString, StoredProcGetUser);
        addParameter(cmd, UserIdParam, userId);
        // executeReader does not open the connection itself; on Oracle it also appends the "rc"
        // cursor before executing.
        cmd.Connection.Open();

        DbDataReader dr = executeReader(cmd);
        if(dr.Read())
        {            
            result =  dr[DBNameColumn].ToString();            
        }
        dr.Close();

        cmd.Connection.Close();

        return result;
    }

   /// <summary>
   /// Uses the same reader pattern as GetUserName, but returns the FullName column; no row gives
   /// string.Empty.
   /// </summary>
   public static string GetFullUserName(int userId, string connString)
   {
       string result = string.Empty;

       DbCommand cmd = createCommand(connString, StoredProcGetUser);
       addParameter(cmd, UserIdParam, userId);
       cmd.Connection.Open();

       DbDataReader dr = executeReader(cmd);
       if (dr.Read())
       {
           result = dr[DBFullNameColumn].ToString();
       }
       dr.Close();

       cmd.Connection.Close();

       return result;
   }

    /// <summary>
    /// Convert.ToBoolean accepts a bool or a numeric 1/0 such as an Oracle decimal. A DBNull in the
    /// column throws InvalidCastException. If there is no row, the result stays false.
    /// </summary>
    public static bool IsSystemAdministrator(int userId, string connString)
    {
        bool result = false;

        DbCommand cmd = createCommand(connString, StoredProcGetUser);
        addParameter(cmd, UserIdParam, userId);
        cmd.Connection.Open();

        DbDataReader dr = executeReader(cmd);
        if (dr.Read())
        {
            result = Convert.ToBoolean( dr[DBIsSysAdminColumn] );
        }
        dr.Close();

        cmd.Connection.Close();

        return result;
    }

    /// <summary>
    /// The argument order is (id, connString), as in GetUser.
    /// </summary>
    public static void DeleteUser(int id, string connString)
    {
        DbCommand cmd = createCommand(connString, StoredProcDeleteUser);
        addParameter(cmd, UserIdParam, id);
        // The user name is looked up and logged as UserDeleted (18) before the delete procedure
        // has run. If the delete then fails, the log entry has already been written.
        writeToLog(connString, 18, GetUserName(id,connString));
        executeCommand(cmd);
    }

    /// <summary>
    /// Adds the user with an empty full name only when the lookup returns exactly -1. Any other
    /// return value, including 0, counts as an existing user.
    /// </summary>
    public static void EnsureUserExists(string userName, string connString)
    {
        int userId = GetUser(userName, connString);
        if(userId == -1)
        {
            AddUser(connString, userName, string.Empty);
        }
    }

    /// <summary>
    /// Creates the user with isAdmin true, then grants RoleType.Administrator. Passing -1 for
    /// project and batch type makes AddUserPermission send both as NULL through getNullIfNotFound.
    /// No existence check is made first.
    /// </summary>
    public static void AddAdminUser(string userName, string connString)
    {
        int id = addUser(connString, userName, true, string.Empty);
        AddUserPermission(connString, -1, id, (int)RoleType.Administrator, -1);
    }

    /// <summary>
    /// Same sequence as AddAdminUser, but with isAdmin false and the ServerProcessor role.
    /// </summary>
    public static void AddProcessServerUser(string userName, string connString)
    {
        int id = addUser(connString, userName, false, string.Empty);
        AddUserPermission(connString, -1, id, (int)RoleType.ServerProcessor, -1);
    }
    #endregion
    #region DML for group

    /// <summary>
    /// The projectId argument is not sent to the procedure; only the name is. The group is logged
    /// as GroupAdded (22) before the new id is read from the return value.
    /// </summary>
    public static int AddGroup(string connString, string groupName, int projectId)
    {
        DbCommand cmd = createCommand(connString, StoredProcAddGroup);
        addResultParameter(cmd, SqlDbType.Int);
        addParameter(cmd, NameParam, groupName);
        executeCommand(cmd);
        writeToLog(connString, 22, groupName);
        int result = (int)cmd.Parameters[prepareNameParametr(ResultParam)].Value;
        return result;
    }

    /// <summary>
    /// Adds the full name as a second input; otherwise it behaves like the overload above.
    /// </summary>
    public static int AddGroup(string connString, string groupName, string groupFullName)
    {
        DbCommand cmd = createCommand(connString, StoredProcAddGroup);
        addResultParameter(cmd, SqlDbType.Int);
        addParameter(cmd, NameParam, groupName);
        addParameter(cmd, FullNameParam, groupFullName);
        executeCommand(cmd);
        writeToLog(connString, 22, groupName);
        int result = (int)cmd.Parameters[prepareNameParametr(ResultParam)].Value;
        return result;
    }

    /// <summary>
    /// Accepts projectId but does not send it; the lookup is by group name only, and the return
    /// value is returned unchanged.
    /// </summary>
    public static int GetGroup(string connString, string groupName, int projectId)
    {
        DbCommand cmd = createCommand(connString, StoredProcFindGroup);
        addResultParameter(cmd, SqlDbType.Int);
        addParameter(cmd, GroupNameParam, groupName);
        executeCommand(cmd);
        return (int)cmd.Parameters[prepareNameParametr(ResultParam)].Value;
    }

    /// <summary>
    /// Renames a group by id. The overload below also sends the full name.
    /// </summary>
    public static void UpdateGroup(string connString, string groupName, int groupId)
    {
        DbCommand cmd = createCommand(connString, StoredProcUpdateGroup);
        addParameter(cmd, GroupIdParam, groupId);
        addParameter(cmd, NameParam, groupName);
        executeCommand(cmd);
    }

    public static void UpdateGroup(string connString, string groupName, string groupFullName, int groupId)
    {
        DbCommand cmd = createCommand(connString, StoredProcUpdateGroup);
        addParameter(cmd, GroupIdParam, groupId);
        addParameter(cmd, NameParam, groupName);
        addParameter(cmd, FullNameParam, groupFullName);
        executeCommand(cmd);
    }

    /// <summary>
    /// Reader pattern; returns the first row's Name for the group id, or string.Empty.
    /// </summary>
    public static string GetGroupName(int groupId, string connString)
    {
        string result = string.Empty;

        DbCommand cmd = createCommand(connString, StoredProcGetGroup);
        addParameter(cmd, GroupIdParam, groupId);
        cmd.Connection.Open();

        DbDataReader dr = executeReader(cmd);
        if (dr.Read())
        {
            result = dr[DBNameColumn].ToString();
        }
        dr.Close();

        cmd.Connection.Close();

        return result;
    }

    /// <summary>
    /// Uses the user-lookup procedure with an extra onlyUsers flag set to 0, and returns the
    /// FullName column of the first row. If there is no row, it returns string.Empty.
    /// </summary>
    public static string GetGroupDescription(int userId, string connString)
    {
        string result = string.Empty;

        DbCommand cmd = createCommand(connString, StoredProcGetUser);
        addParameter(cmd, UserIdParam, userId);
        addParameter(cmd, OnlyUsersParam, 0);
        cmd.Connection.Open();

        DbDataReader dr = executeReader(cmd);
        if (dr.Read())
        {
            result = dr[DBFullNameColumn].ToString();
        }
        dr.Close();

        cmd.Connection.Close();

        return result;
    }

    /// <summary>
    /// Table form of the group lookup that GetGroupName reads from.
    /// </summary>
    public static DataTable GetGroup(int groupId, string connString)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetGroup);
        addParameter(cmd, GroupIdParam, groupId);
        return executeQueryCommand(cmd);
    }
    
    /// <summary>
    /// As in DeleteUser, the name is looked up and logged (GroupDeleted, 23) before the delete
    /// procedure runs.
    /// </summary>
    public static void DeleteGroup(int id, string connString)
    {
        DbCommand cmd = createCommand(connString, StoredProcDeleteGroup);
        addParameter(cmd, GroupIdParam, id);
        writeToLog(connString, 23, GetGroupName(id, connString));
        executeCommand(cmd);
    }

    /// <summary>
    /// Accepts projectId but does not send it; only the user id reaches the procedure.
    /// </summary>
    public static DataTable GetGroupsForUser(string connString, int projectId, int userId)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetUserGroups);
        addParameter(cmd, UserIdParam, userId);
        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Single principal id; GetAllChildGroups below calls a separate procedure with the same
    /// parameter.
    /// </summary>
    public static DataTable GetChildGroups(string connString, int principalId)
    {
        DbCommand cmd = createCommand(connString, StoredGetChildGroups);
        addParameter(cmd, PrincipalIdParam, principalId);
        return executeQueryCommand(cmd);
    }

    public static DataTable GetAllChildGroups(string connString, int principalId)
    {
        DbCommand cmd = createCommand(connString, StoredGetAllChildGroups);
        addParameter(cmd, PrincipalIdParam, principalId);
        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// The sync method below starts from this table and compares its Id column with the list.
    /// </summary>
    public static DataTable GetUsersInGroup(string connString, int groupId)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetUsersInGroup);
        addParameter(cmd, GroupIdParam, groupId);

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Makes the group's membership equal to the list of user ids in users. Members missing from
    /// the list are removed first, then list entries missing from the table are added. Each change
    /// is a separate call with its own connection and audit entry, and no transaction spans them.
    /// </summary>
    public static void UpdateUsersInGroup(string connString, int groupId, ListItemCollection users)
    {
        DataTable usersInGroup = GetUsersInGroup(connString, groupId);

        // The primary key on Id is what lets Rows.Contains(userId) work in the second loop.
        // Without a key, Contains throws MissingPrimaryKeyException.
        setPrimaryKey(usersInGroup, DBIdColumn);

        //check which user in DB is isn't found in the list
        foreach (DataRow row in usersInGroup.Rows)
        {
            int userId = ColumnToInt(row[DBIdColumn]);
            // FindByValue compares the item Value with the id's decimal string. List values must
            // therefore be plain integers such as "42"; "042" would not match, and that user would
            // be removed.
            if (users.FindByValue(userId.ToString()) == null)
            {
                deleteUserFromGroup(connString, groupId, userId);
            }
        }

        // The table still holds the rows read at the start, so additions are tested against the
        // original membership. Convert.ToInt32 throws FormatException on a non-numeric value,
        // after the removals have already run.
        foreach (ListItem li in users)
        {
            int userId = Convert.ToInt32(li.Value);
            if (!usersInGroup.Rows.Contains(userId))
            {
                addUserToGroup(connString, groupId, userId);
            }
        }
    }

    /// <summary>
    /// Mirror of UpdateUsersInGroup for one user across groups: it removes the user from groups
    /// missing from the list, then adds the user to the listed groups it was not in. projectId only
    /// goes to GetGroupsForUser, which does not send it.
    /// </summary>
    public static void UpdateGroupsForUser(string connString, int projectId, int userId, ListItemCollection groups)
    {
        DataTable oldGroups = GetGroupsForUser(connString, projectId, userId);

        setPrimaryKey(oldGroups, DBIdColumn);

        foreach (DataRow row in oldGroups.Rows)
        {
            int groupId = ColumnToInt(row[DBIdColumn]);
            if (groups.FindByValue(groupId.ToString()) == null)
            {
                deleteUserFromGroup(connString, groupId, userId);
            }
        }

        foreach (ListItem li in groups)
        {
            int groupId = Convert.ToInt32(li.Value);
            if (!oldGroups.Rows.Contains(groupId))
            {
                addUserToGroup(connString, groupId, userId);
            }
        }
    }

    /// <summary>
    /// The enum is cast to int because the procedure takes the numeric type id.
    /// </summary>
    public static DataTable GetAllMessageSubscription(string connString, MailSenderHelper.MessageType messageType)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetAllMessageSubscription);

        addParameter(cmd, MessageTypeIdParam, (int)messageType);

        return executeQueryCommand(cmd);
    }

    public static DataTable GetMessageType(string connString, MailSenderHelper.MessageType messageType)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetMessageType);

        addParameter(cmd, MessageTypeIdParam, (int)messageType);

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Sends all three template strings as given. A null string would become a parameter with a
    /// null Value, which ADO.NET does not send as NULL.
    /// </summary>
    public static void UpdateMessageType(string connString, MailSenderHelper.MessageType messageType, string subjectTemplate, string bodyTemplate, string additionalBodyText)
    {
        DbCommand cmd = createCommand(connString, StoredProcUpdateMessageType);

        addParameter(cmd, MessageTypeIdParam, (int)messageType);
        addParameter(cmd, SubjectTemplateParam, subjectTemplate);
        addParameter(cmd, BodyTemplateParam, bodyTemplate);
        addParameter(cmd, AdditionalBodyTextParam, additionalBodyText);

        executeCommand(cmd);
    }

    /// <summary>
    /// Project, batch type and batch are always sent as NULL here, while AddMessageSubscription can
    /// set them. A principal id with no value is also sent as NULL.
    /// </summary>
    public static void DeleteMessageSubscription(string connString, int? principalId, MailSenderHelper.MessageType messageType)
    {
        DbCommand cmd = createCommand(connString, StoredProcDeleteMessageSubscription);

        if (principalId.HasValue)
        {
            addParameter(cmd, PrincipalIdParam, principalId);
        }
        else
        {
            addParameter(cmd, PrincipalIdParam, DBNull.Value);
        }
        addParameter(cmd, TypeIdParam, (int)messageType);
        addParameter(cmd, ProjectIdParam, DBNull.Value);
        addParameter(cmd, BatchTypeIdParam, DBNull.Value);
        addParameter(cmd, BatchIdParam, DBNull.Value);

        executeCommand(cmd);
    }

    /// <summary>
    /// The optional ids default to null and are then sent as NULL. Set values are passed as boxed
    /// ints.
    /// </summary>
    public static void AddMessageSubscription(string connString, int principalId, MailSenderHelper.MessageType messageType, int? projectId = null, int? batchTypeId = null, int? batchId = null)
    {
        DbCommand cmd = createCommand(connString, StoredProcAddMessageSubscription);

        addParameter(cmd, PrincipalIdParam, principalId);
        addParameter(cmd, TypeIdParam, (int)messageType);
        if (projectId.HasValue)
        {
            addParameter(cmd, ProjectIdParam, projectId);
        }
        else
        {
            addParameter(cmd, ProjectIdParam, DBNull.Value);
        }

        if (batchTypeId.HasValue)
        {
            addParameter(cmd, BatchTypeIdParam, batchTypeId);
        }
        else
        {
            addParameter(cmd, BatchTypeIdParam, DBNull.Value);
        }

        if (batchId.HasValue)
        {
            addParameter(cmd, BatchIdParam, batchId);
        }
        else
        {
            addParameter(cmd, BatchIdParam, DBNull.Value);
        }

        executeCommand(cmd);
    }

    /// <summary>
    /// Takes an already computed hash; no hashing happens in this method, and no return value is
    /// read.
    /// </summary>
    public static void ResetUserPassword(string connString, string userName, string passwordHash)
    {
        DbCommand cmd = createCommand(connString, StoredProcResetUserPassword);
        addParameter(cmd, UserNameParam, userName);
        addParameter(cmd, NewPasswordHashParam, passwordHash);
        executeCommand(cmd);
    }

    /// <summary>
    /// Sends both hashes and returns the procedure's integer return value unchanged. Interpreting
    /// that code is left to the caller.
    /// </summary>
    public static int ChangeUserPassword( string connString, string userName, 
                                            string oldPasswordhash, string newPasswordHash)
    {
        DbCommand cmd = createCommand( connString, StoredProcChangeUserPassword );
        addResultParameter( cmd, SqlDbType.Int);
        addParameter( cmd, UserNameParam, userName );
        addParameter( cmd, OldPasswordHashParam, oldPasswordhash );
        addParameter( cmd, NewPasswordHashParam, newPasswordHash );
        executeCommand( cmd );
        return ( int )cmd.Parameters[ prepareNameParametr(ResultParam) ].Value;
    }
    #endregion
    #region DML for permissions

    /// <summary>
    /// projectId -1 becomes NULL, and hasUserRealPermission always sends the batch type as NULL, so
    /// only the user and the role narrow the check. It uses a different procedure from
    /// HasPrincipalOwnPermission.
    /// </summary>
    public static bool HasAdminPermission(string connString, int userId)
    {
        return hasUserRealPermission(connString, userId, -1, (int)RoleType.Administrator);
    }

    /// <summary>
    /// Same check as HasAdminPermission, for RoleType.MonitoringOperator.
    /// </summary>
    public static bool HasMonitoringPermission(string connString, int userId)
    {
        return hasUserRealPermission(connString, userId, -1, (int)RoleType.MonitoringOperator);
    }

    /// <summary>
    /// A -1 for projectId or batchTypeId is sent as NULL, and isAllowed is always sent as true. The
    /// audit text is built afterwards from four lookups (user name, role name, project name and
    /// batch type name), several of which open their own connection, and is logged as
    /// AccessRightsChanged (20).
    /// </summary>
    public static void AddUserPermission(string connString, int projectId, int userId, int roleType, int batchTypeId)
    {
        DbCommand cmd = createCommand(connString, StoredProcAddUserPermission);
        addParameter(cmd, ProjectIdParam, getNullIfNotFound(projectId));
        addParameter(cmd, UserIdParam, userId);
        addParameter(cmd, RoleTypeParam, roleType);
        addParameter(cmd, BatchTypeIdParam, getNullIfNotFound(batchTypeId));
        addParameter(cmd, AllowedParam, true);
        executeCommand(cmd);
        writeToLog(connString, 20, 
            string.Format(ResourceHelper.LoadResString("USER_DETAILS_ADD_USER_PERMISSION"),
                            GetUserName(userId,connString),
                            ResourceHelper.LoadRoleName(roleType,roleType.ToString()),
                            GetProjectName(projectId,connString),
                            GetBatchTypeName(projectId, batchTypeId, connString)));
    }

    /// <summary>
    /// Returns without deleting or logging when the role is Administrator and the user is flagged
    /// as a system administrator. Every other delete proceeds, with the same NULL mapping and audit
    /// entry as AddUserPermission.
    /// </summary>
    public static void DeleteUserPermission(string connString, int projectId, int userId, int roleType, int batchTypeId)
    {
        if (roleType == (int)RoleType.Administrator)
        {
            if (IsSystemAdministrator(userId, connString) == true)
            {
                //we cann't delete Administrator's permission
                return; 
            }
        }
        DbCommand cmd = createCommand(connString, StoredProcDeleteUserPermission);
        addParameter(cmd, ProjectIdParam, getNullIfNotFound(projectId));
        addParameter(cmd, UserIdParam, userId);
        addParameter(cmd, RoleTypeParam, roleType);
        addParameter(cmd, BatchTypeIdParam, getNullIfNotFound(batchTypeId));
        addParameter(cmd, AllowedParam, true);
        executeCommand(cmd);
        writeToLog(connString, 20,
            string.Format( ResourceHelper.LoadResString("USER_DETAILS_DELETE_USER_PERMISSION"),
                            GetUserName(userId, connString),
                            ResourceHelper.LoadRoleName(roleType, roleType.ToString()),
                            GetProjectName(projectId, connString),
                            GetBatchTypeName(projectId, batchTypeId, connString)));
    
    }

    /// <summary>
    /// projectId is sent as given, without the -1-to-NULL mapping used by the single-permission
    /// methods. The log entry is written before the delete runs.
    /// </summary>
    public static void DeleteAllUserPermissions(string connString, int projectId, int userId, int roleType)
    {
        DbCommand cmd = createCommand(connString, StoredProcDeleteRoleUserPermission);
        addParameter(cmd, ProjectIdParam, projectId);
        addParameter(cmd, UserIdParam, userId);
        addParameter(cmd, RoleTypeParam, roleType);
        addParameter(cmd, AllowedParam, true);
        writeToLog(connString, 20,
            string.Format(ResourceHelper.LoadResString("USER_DETAILS_DELETE_USER_ROLE"),
                GetUserName(userId, connString),
                ResourceHelper.LoadRoleName(roleType, roleType.ToString()),
                GetProjectName(projectId, connString)));
        executeCommand(cmd);
    }

    /// <summary>
    /// Logs event type 12 (EventType.Information) using the configured connection string and user
    /// id.
    /// </summary>
    public static void WriteEntryEventToLog(string userIdentityName)
    {
        string connString = Configuration.CurrentConnectionString;
        writeToLog(connString, 12,
            string.Format(ResourceHelper.LoadResString("USER_ENTRY_MONITORING"),
                userIdentityName));
    }

    /// <summary>
    /// Uses the writeToLog overload that takes the type and user id as arguments, so the exit entry
    /// does not depend on the values in Configuration.
    /// </summary>
    public static void WriteExitEventToLog(string connString, string userIdentityName,
        SupportedSQLType sqlType, int userId)
    {
        writeToLog(connString, 12,
            string.Format(ResourceHelper.LoadResString("USER_EXIT_MONITORING"),
                userIdentityName), sqlType, userId);
    }

    /// <summary>
    /// Sets the permission to the desired state. It compares isEnabled with the user's own
    /// permission and calls Add or Delete only when they differ, so repeated calls with the same
    /// value change nothing and write no log. Disabling Administrator for a system administrator
    /// ends in DeleteUserPermission's early return.
    /// </summary>
    public static void UpdateUserPermission(bool isEnabled, string connString, int projectId, int userId, int roleType, int batchTypeId)
    {
        if (isEnabled == hasUserOwnPermission(connString, projectId, userId, roleType, batchTypeId))
        {
            return;
        }

        if (isEnabled)
        {
            AddUserPermission(connString, projectId, userId, roleType, batchTypeId);
        }
        else
        {
            DeleteUserPermission(connString, projectId, userId, roleType, batchTypeId);
        }
    }

    /// <summary>
    /// Returns the procedure's Bit return value through Convert.ToBoolean. A DBNull return makes
    /// the conversion throw InvalidCastException.
    /// </summary>
    public static bool HasGroupPermission(string connString, int projectId, int groupId, int roleType, int batchTypeId)
    {
        DbCommand cmd = createCommand(connString, StoredProcHasGroupPermission);
        addResultParameter(cmd, SqlDbType.Bit);
        addParameter(cmd, ProjectIdParam, getNullIfNotFound(projectId));
        addParameter(cmd, GroupIdParam, groupId);
        addParameter(cmd, RoleTypeParam, roleType);
        addParameter(cmd, BatchTypeIdParam, getNullIfNotFound(batchTypeId));
        addParameter(cmd, AllowedParam, true);
        executeCommand(cmd);
        return Convert.ToBoolean(cmd.Parameters[prepareNameParametr(ResultParam)].Value);
    }

    /// <summary>
    /// Group version of AddUserPermission: the same NULL mapping, and the same audit entry with the
    /// group name in place of the user name.
    /// </summary>
    public static void AddGroupPermission(string connString, int projectId, int groupId, int roleType, int batchTypeId)
    {
        DbCommand cmd = createCommand(connString, StoredProcAddGroupPermission);
        addParameter(cmd, ProjectIdParam, getNullIfNotFound(projectId));
        addParameter(cmd, GroupIdParam, groupId);
        addParameter(cmd, RoleTypeParam, roleType);
        addParameter(cmd, BatchTypeIdParam, getNullIfNotFound(batchTypeId));
        addParameter(cmd, AllowedParam, true);
        executeCommand(cmd);
        writeToLog(connString, 20,
            string.Format( ResourceHelper.LoadResString("USER_DETAILS_ADD_GROUP_PERMISSION"),
                            GetGroupName(groupId, connString),
                            ResourceHelper.LoadRoleName(roleType, roleType.ToString()),
                            GetProjectName(projectId, connString),
                            GetBatchTypeName(projectId, batchTypeId, connString)));

    }

    /// <summary>
    /// Group version of DeleteUserPermission, but with no Administrator exception: every call
    /// deletes and logs.
    /// </summary>
    public static void DeleteGroupPermission(string connString, int projectId,int groupId, int roleType, int batchTypeId)
    {
        DbCommand cmd = createCommand(connString, StoredProcDeleteGroupPermission);
        addParameter(cmd, ProjectIdParam, getNullIfNotFound(projectId));
        addParameter(cmd, GroupIdParam, groupId);
        addParameter(cmd, RoleTypeParam, roleType);
        addParameter(cmd, BatchTypeIdParam, getNullIfNotFound(batchTypeId));
        addParameter(cmd, AllowedParam, true);
        executeCommand(cmd);
        writeToLog(connString, 20,
            string.Format( ResourceHelper.LoadResString("USER_DETAILS_DELETE_GROUP_PERMISSION"),
                            GetGroupName(groupId, connString),
                            ResourceHelper.LoadRoleName(roleType, roleType.ToString()),
                            GetProjectName(projectId, connString),
                            GetBatchTypeName(projectId, batchTypeId, connString)));

    }

    /// <summary>
    /// Here the delete runs before the log entry, the reverse of DeleteAllUserPermissions.
    /// projectId is sent without -1 mapping.
    /// </summary>
    public static void DeleteAllGroupPermissions(string connString, int projectId, int groupId, int roleType)
    {
        DbCommand cmd = createCommand(connString, StoredProcDeleteRoleGroupPermission);
        addParameter(cmd, ProjectIdParam, projectId);
        addParameter(cmd, GroupIdParam, groupId);
        addParameter(cmd, RoleTypeParam, roleType);
        addParameter(cmd, AllowedParam, true);
        executeCommand(cmd);
        writeToLog(connString, 20,
            string.Format(ResourceHelper.LoadResString("USER_DETAILS_DELETE_GROUP_ROLE"),
                GetGroupName(groupId, connString),
                ResourceHelper.LoadRoleName(roleType, roleType.ToString()),
                GetProjectName(projectId, connString)));
    }

    /// <summary>
    /// Same desired-state check as UpdateUserPermission, using the public HasGroupPermission.
    /// </summary>
    public static void UpdateGroupPermission(bool isEnabled, string connString, int projectId, int groupId, int roleType, int batchTypeId)
    {
        if (isEnabled == HasGroupPermission(connString, projectId, groupId, roleType, batchTypeId))
        {
            return;
        }

        if (isEnabled)
        {
            AddGroupPermission(connString, projectId, groupId, roleType, batchTypeId);
        }
        else
        {
            DeleteGroupPermission(connString, projectId, groupId, roleType, batchTypeId);
        }
    }

    /// <summary>
    /// projectId is sent as given and isAllowed as true; only the rows the procedure returns are
    /// passed on.
    /// </summary>
    public static DataTable GetUserBatchTypes(string connString, int projectId, int userId, int roleType)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetUserBatchTypes);
        addParameter(cmd, ProjectIdParam, projectId);
        addParameter(cmd, UserIdParam, userId);
        addParameter(cmd, RoleTypeParam, roleType);
        addParameter(cmd, AllowedParam, true);

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Group counterpart of GetUserBatchTypes, with identical parameter handling.
    /// </summary>
    public static DataTable GetGroupBatchTypes(string connString, int projectId, int groupId, int roleType)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetGroupBatchTypes);
        addParameter(cmd, ProjectIdParam, projectId);
        addParameter(cmd, GroupIdParam, groupId);
        addParameter(cmd, RoleTypeParam, roleType);
        addParameter(cmd, AllowedParam, true);

        return executeQueryCommand(cmd);
    }

    #endregion
    #region Save settings

    /// <summary>
    /// A userId of -1 is sent as NULL, and the other context parameters are always NULL, so the
    /// lookup is by user and name only. executeScalarCommand needs an open connection, hence the
    /// explicit Open. A missing row or NULL value gives string.Empty, and a non-string value makes
    /// the cast throw.
    /// </summary>
    public static string GetUserSetting(string connString, int userId, string settingName)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetSetting);
        addParameter(cmd, UserIdParam, getNullIfNotFound(userId));
        addParameter(cmd, NameParam, settingName);
        addParameter(cmd, ProjectIdParam, DBNull.Value);
        addParameter(cmd, BatchTypeIdParam, DBNull.Value);
        addParameter(cmd, WorkstationParam, DBNull.Value);
        addParameter(cmd, RoleIdParam, DBNull.Value);
        addParameter(cmd, ProcessingStageParam, DBNull.Value);

        cmd.Connection.Open();
        object result = executeScalarCommand(cmd);
        cmd.Connection.Close();
        if (result == null || result == DBNull.Value)
        {
            return string.Empty;
        }
        return (string)result;
    }

    /// <summary>
    /// Uses the same key parameters as GetUserSetting plus the value. An empty or null settingValue
    /// is sent as given, not deleted as in SetFilterSetting.
    /// </summary>
    public static void SaveUserSetting(string connString, int userId, string settingName, string settingValue)
    {
        DbCommand cmd = createCommand(connString, StoredProcSetSetting);
        addParameter(cmd, UserIdParam, getNullIfNotFound(userId));
        addParameter(cmd, NameParam, settingName);
        addParameter(cmd, ProjectIdParam, DBNull.Value);
        addParameter(cmd, BatchTypeIdParam, DBNull.Value);
        addParameter(cmd, WorkstationParam, DBNull.Value);
        addParameter(cmd, RoleIdParam, DBNull.Value);
        addParameter(cmd, ProcessingStageParam, DBNull.Value);
        addParameter(cmd, ValueParam, settingValue);
        executeCommand(cmd);
    }
    #endregion
    #region DML for Filters ( PermissionType - Batch )
    /// <summary>
    /// Numeric filter types stored with each saved filter. The alias names below share values with
    /// the primary names, so a number read back cannot tell them apart, and ToString on such a
    /// value may return any of the names with that number.
    /// </summary>
    public enum FilterType
    {
        None = 0,
        Batch = 1,
        Task = 2,
        Session = 3,
        Verificator = 4,
        Corrector = 5,
        EventLog = 6,
        BatchGeneral = 7,
        VerificatorGeneral = 8,
        CorrectorGeneral = 9,
        ErrorLog = 10,
        FullScanner = 11,
        VerificatorBatch = 12,
        SLABatchs = 13,

        // Names that callers spell otherwise, pointed at the filter types above (by the filter
        // editor and the filter description that each one uses).
        NONE = None, BATCH = Batch, TASK = Task, SESSION = Session, VERIFICATOR = Verificator, CORRECTOR = Corrector,
        EVENT_LOG = EventLog, BATCH_MANAGEMENT = BatchGeneral, VERIFICATOR_GENERAL = VerificatorGeneral,
        CORRECTOR_GENERAL = CorrectorGeneral, ERROR_LOG = ErrorLog, FULL_SCANNERS = FullScanner,
        VERIFICATOR_BATCH = VerificatorBatch, SLA_BATCH = SLABatchs,
        BatchFilter = Batch, TaskFilter = Task, SessionFilter = Session, EventLogFilter = EventLog, ErrorLogFilter = ErrorLog,
        BatchesPerUserFilter = Verificator, TaskPerUserFilter = Corrector,
        DeletedDocsPerStageFilter = BatchGeneral, DeletedXMLPerStageFilter = VerificatorGeneral, DeletedTiffPerStageFilter = CorrectorGeneral,
        FullScanningFilter = FullScanner, FullQCingFilter = VerificatorBatch, FrontOfficeOperatorsPerfomanceReportFilter = SLABatchs,
        VerificationBatch = Verificator, CorrectionBatch = Corrector,
        TodayWorking = BatchGeneral, AnyDateWorking = VerificatorGeneral, UserExplorer = CorrectorGeneral,
        FullVerificationBatch = VerificatorBatch, FullCorrectionBatch = FullScanner, SLABatches = SLABatchs
    }

    /// <summary>
    /// Identifies which setting of a filter a stored value belongs to. GetFilterSetting and
    /// SetFilterSetting send it as an int.
    /// </summary>
    public enum FilterSettingType
    {
        BatchType = 1,
        Operator = 2,
        StartDate = 3,
        FinishDate = 4,
        Stage = 5,
        Role = 6,
        Workstation = 7,
        Priority = 8,
        TaskState = 9,
        EventType = 10,
        ProjectAssociate = 11,
        BatchId = 12,
        ErrorDescription = 13,
        BatchName = 14,
        DocumentId = 15,
        StageIds = 16,
        FOOperatorId = 17
    }

    /// <summary>
    /// A projectId of -1 is sent as NULL, and the type is cast to int before it is added.
    /// </summary>
    public static DataTable GetFilters(string connString, int projectId, int userId, FilterType type)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetFilters);
        addParameter(cmd, ProjectIdParam, getNullIfNotFound(projectId));
        addParameter(cmd, UserIdParam, userId);
        addParameter(cmd, TypeParam, (int)type);
        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// projectId is sent without -1 mapping, and the enum is added boxed rather than cast to int as
    /// in GetFilters. The new id comes from the return value.
    /// </summary>
    public static int AddFilter(string connString, int projectId, int userId, FilterType type, string name
                )
    {
        DbCommand cmd = createCommand(connString, StoredProcAddFilter);
        addResultParameter(cmd, SqlDbType.Int);
        addParameter(cmd, ProjectIdParam, projectId);
        addParameter(cmd, UserIdParam, userId);
        addParameter(cmd, TypeParam, type);
        addParameter(cmd, NameParam, name);
        executeCommand(cmd);
        return (int)cmd.Parameters[prepareNameParametr(ResultParam)].Value;
    }

    /// <summary>
    /// Looks up by project (-1 sent as NULL), user, type and name, and returns the procedure's
    /// return value.
    /// </summary>
    public static int GetFilter(string connString, int projectId, int userId, FilterType type, string name)
    {
        DbCommand cmd = createCommand(connString, StoredProcFindFilter);
        addResultParameter(cmd, SqlDbType.Int);
        addParameter(cmd, ProjectIdParam, getNullIfNotFound(projectId));
        addParameter(cmd, UserIdParam, userId);
        addParameter(cmd, TypeParam, type);
        addParameter(cmd, FilterNameParam, name);
        executeCommand(cmd);
        return (int)cmd.Parameters[prepareNameParametr(ResultParam)].Value;
    }

    public static void DeleteFilter(string connString, int filterId)
    {
        DbCommand cmd = createCommand(connString, StoredProcDeleteFilter);
        addParameter(cmd, FilterIdParam, filterId);
        executeCommand(cmd);
    }

    public static void UpdateFilter(string connString, int filterId, string name)
    {
        DbCommand cmd = createCommand(connString, StoredProcUpdateFilter);
        addParameter(cmd, FilterIdParam, filterId);
        addParameter(cmd, NameParam, name);
        executeCommand(cmd);
    }

    /// <summary>
    /// Reader pattern; returns the first row's Name for the filter id, or string.Empty.
    /// </summary>
    public static string GetFilterName(string connString, int filterId)
    {
        string result = string.Empty;

        DbCommand cmd = createCommand(connString, StoredProcGetFilter);
        addParameter(cmd, FilterIdParam, filterId);
        cmd.Connection.Open();

        DbDataReader dr = executeReader(cmd);
        if (dr.Read())
        {
            result = dr[DBNameColumn].ToString();
        }
        dr.Close();

        cmd.Connection.Close();

        return result;
    }

    /// <summary>
    /// Scalar read that needs the explicit Open. It returns string.Empty for no row or a NULL
    /// value.
    /// </summary>
    public static string GetFilterSetting(string connString, int filterId, FilterSettingType type)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetFilterSetting);
        addParameter(cmd, FilterIdParam, filterId);
        addParameter(cmd, TypeParam, (int)type);

        cmd.Connection.Open();
        object result = executeScalarCommand(cmd);
        cmd.Connection.Close();
        if (result == null || result == DBNull.Value)
        {
            return string.Empty;
        }
        return (string)result;
    }

    /// <summary>
    /// A null or empty value calls the delete procedure instead of storing an empty string, and
    /// returns at once. Any other value is written through the set procedure.
    /// </summary>
    public static void SetFilterSetting(string connString, int filterId, FilterSettingType type, string value)
    {
        if (string.IsNullOrEmpty(value))
        {
            DbCommand cmdDeleteSetting = createCommand(connString, StoredProcDeleteFilterSetting);
            addParameter(cmdDeleteSetting, FilterIdParam, filterId);
            addParameter(cmdDeleteSetting, TypeParam, (int)type);
            executeCommand(cmdDeleteSetting);
            return;
        }
        DbCommand cmd = createCommand(connString, StoredProcSetFilterSetting);
        addParameter(cmd, FilterIdParam, filterId);
        addParameter(cmd, TypeParam, (int)type);
        addParameter(cmd, ValueParam, value);
        executeCommand(cmd);
    }
    #endregion
    #region DML for User & Batch ( Corrector, Verificator, SLA )

    /// <summary>
    /// Uses Configuration.DefaultCommandTimeout instead of the fixed 1200 seconds used by the
    /// archive methods.
    /// </summary>
    public static DataTable GetSLAExpireBatchesInfo(string connString, int projectId)
    {
        DbCommand cmd = createCommand(connString, StoredProcSLAExpireBatchsInfo);
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        addParameter(cmd, ProjectIdParam, projectId);
        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Same timeout and parameter as GetSLAExpireBatchesInfo.
    /// </summary>
    public static DataTable GetSLABatchsCount(string connString, int projectId)
    {
        DbCommand cmd = createCommand(connString, StoredProcSLABatchsCount);
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        addParameter(cmd, ProjectIdParam, projectId);
        return executeQueryCommand(cmd);
    }
    #endregion
    #region DML for LOG & EventLog

    /// <summary>
    /// Logs LogCleared (21) with an empty comment after the delete has run.
    /// </summary>
    public static void DeleteAllEvents(string connString)
    {
        DbCommand cmd = createCommand(connString, StoredProcDeleteAllEvents);
        executeCommand(cmd);
        writeToLog(connString, 21, "");
    }

    /// <summary>
    /// Date strings go through getDateOrNull, which parses with Convert.ToDateTime under the
    /// current culture; an empty string or null becomes NULL. The count is the procedure's return
    /// value.
    /// </summary>
    public static int GetErrorsCount(string connString, int projectId, string dateFrom, string dateTo)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetErrorsCount);
        addResultParameter(cmd, SqlDbType.Int);
        addParameter(cmd, ProjectIdParam, projectId);
        addParameter(cmd, DateFromParam, getDateOrNull(dateFrom));
        addParameter(cmd, DateToParam, getDateOrNull(dateTo));
        executeCommand(cmd);
        return (int)cmd.Parameters[prepareNameParametr(ResultParam)].Value;
    }

    /// <summary>
    /// dateFrom and dateTo accept either a string, parsed through getDateOrNull, or any other
    /// object passed as is, such as a DateTime or DBNull. projectId and projectAssociate are sent
    /// without null mapping. This method pairs with GetSortedEvents, which takes the same filters
    /// but sends the dates as quoted text.
    /// </summary>
    public static int GetEventsCount(string connString, string projectId, object eventType, object userId, object roleType,
                                    object dateFrom, object dateTo, object batchId, object documentId, object projectAssociate)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetEventsCount);
        addResultParameter(cmd, SqlDbType.Int);
        cmd.CommandTimeout = 1200; //in seconds
        addParameter(cmd, ProjectIdParam, projectId);
        addParameter(cmd, EventTypeParam, getObjectOrNull(eventType));
        addParameter(cmd, UserIdParam, getObjectOrNull(userId));
        addParameter(cmd, RoleTypeParam, getObjectOrNull(roleType));
        addParameter(cmd, DateFromParam, dateFrom is string ? getDateOrNull((string)dateFrom) : dateFrom);
        addParameter(cmd, DateToParam, dateTo is string ? getDateOrNull((string)dateTo) : dateTo);
        addParameter(cmd, BatchIdParam, getObjectOrNull(batchId));
        addParameter(cmd, DocumentIdParam, getObjectOrNull(documentId));
        addParameter(cmd, ProjectAssociateParam, projectAssociate);
        executeCommand(cmd);
        return (int)cmd.Parameters[prepareNameParametr(ResultParam)].Value;
    }

    /// <summary>
    /// Returns one page of events: the same filters as GetEventsCount, plus sort expression, start
    /// row and row count. Dates are converted by getDateInSqlFormat into quoted strings rather than
    /// DateTime values.
    /// </summary>
    public static DataTable GetSortedEvents(string connString,
                                    string projectId,
                                    object eventType,
                                    object userId,
                                    object roleType,
                                    object dateFrom,
                                    object dateTo,
                                    object batchId,
                                    object documentId,
                                    object projectAssociate,
                                    int startRow,
                                    int rowCount,
                                    string sortExpr)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetSortedEvents);
        cmd.CommandTimeout = 1200; //in seconds
        addParameter(cmd, ProjectIdParam, projectId);
        addParameter(cmd, EventTypeParam, getObjectOrNull(eventType));
        addParameter(cmd, UserIdParam, getObjectOrNull(userId));
        addParameter(cmd, RoleTypeParam, getObjectOrNull(roleType));
        addParameter(cmd, DateFromParam, getDateInSqlFormat(dateFrom));
        addParameter(cmd, DateToParam, getDateInSqlFormat(dateTo));
        addParameter(cmd, BatchIdParam, getObjectOrNull(batchId));
        addParameter(cmd, DocumentIdParam, getObjectOrNull(documentId));
        addParameter(cmd, ProjectAssociateParam, projectAssociate);
        // An empty sort expression falls back to event date descending. A non-empty one is sent as
        // given.
        addParameter(cmd, SortExpressionParam, string.IsNullOrEmpty(sortExpr) ? "EventLog.Date desc" : sortExpr);
        // startRow is zero-based here and one-based for the procedure. For example, 0 is sent as
        // 1, and with rowCount 20 the second page starts at 20, which is sent as 21.
        addParameter(cmd, StartRowIndexParam, startRow + 1);
        addParameter(cmd, RowCountParam, rowCount);

        return executeQueryCommand(cmd);
    }

    #endregion
    #region DML for Custom Reports ( Design - CRViewer )

    /// <summary>
    /// Runs a user-defined report either as a stored procedure or as raw SQL text, with the
    /// report's own parameter list, under the default timeout.
    /// </summary>
    public static DataTable GetCustomReportTable(string connString, CustomReport rep)
    {
        // Utility.Assert receives the check that the report is of the dataset type.
        Utility.Assert(rep.Type == CustomReportType.DataSetReport, "");

        DbCommand cmd = null;
        // A non-empty procedure name wins; otherwise the report's SQL text runs as a text command.
        if (!string.IsNullOrEmpty(rep.StoredProcedureName))
        {
            cmd = createCommand(connString, rep.StoredProcedureName);
        }
        else
        {
            cmd = createSQLTextCommand( connString, rep.SQLText);
        }
        
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;

        // Parameters with a value are added with that value, and null values are added as DBNull.
        // In both cases the Oracle renaming of '@' still applies, because the WOChangeName helpers
        // have the same body as their plain versions.
        foreach (CustomReportParameterBase item in rep.Parameters)
        {
            if (item.Value != null )
            {
                addParameterWOChangeName(cmd, item.Name, item.Value);
            }
            else
            {
                addNullParameterWOChangeName(cmd, item.Name);
            }
        }

        // A text command has no procedure to fill an "rc" cursor, so isNoRcParameter is true for
        // it. Procedure reports get the cursor like every other query.
        if (string.IsNullOrEmpty(rep.StoredProcedureName))
        {
            return executeQueryCommand(cmd,true);
        }
        else
        {
            return executeQueryCommand(cmd);
        }
    }

    #endregion
    #region DML for OpetationReportsSettings ( BatchTypes &  SIPs)

    /// <summary>
    /// Uses a literal procedure name and no parameters, under the default timeout.
    /// </summary>
    public static DataTable GetAllSourceImagePaths(string connString)
    {
        DbCommand cmd = null;
        cmd = createCommand(connString, "ReportGetAllSourceImagePaths");
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        return executeQueryCommand(cmd);
    }

    public static DataTable GetAllBatchTypes(string connString, int projectId)
    {
        DbCommand cmd = null;
        cmd = createCommand(connString, "ReportGetAllBatchTypes");
        addParameter(cmd, ProjectIdParam, projectId);
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        return executeQueryCommand(cmd);
    }
    #endregion
    #region DML for OperationReportsSetting ( BatchParameters & Values for Reports)
    public static DataTable GetAllBatchParameters(string connString, int projectId)
    {
        DbCommand cmd = null;
        cmd = createCommand(connString, StoredProcReportGetAllBatchParameters);
        addParameter(cmd, ProjectIdParam, projectId);
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        return executeQueryCommand(cmd);
    }

    public static DataTable GetAllBatchParameters(string connString, int projectId, string prefix)
    {
        DbCommand cmd = null;
        cmd = createCommand(connString, StoredProcReportGetAllBatchParameters);
        addParameter(cmd, ProjectIdParam, projectId);
        addParameter(cmd, "@prefix", prefix);
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        return executeQueryCommand(cmd);
    }
    /// <summary>
    /// Picks the shorter name on Oracle and sends no parameters.
    /// </summary>
    public static DataTable GetOperatorsProcessingStages(string connString)
    {
        DbCommand cmd = null;
        string nameStoredProc = "";
        if (SqlDBManager.GetCurrentSQLType() != SupportedSQLType.Oracle)
        {
            nameStoredProc = StoredProcReportGetOperatorsProcessingStages;
        }
        else
        {
            nameStoredProc = StoredProcReportGetOperatorsProcessingStagesOracle;
        }
        cmd = createCommand(connString, nameStoredProc);
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        return executeQueryCommand(cmd);
    }

    public static DataTable GetAllBatchParameterValues(string connString, string batchParameterName, int projectId)
    {
        DbCommand cmd = null;
        string nameStoredProc = "";
        if (SqlDBManager.GetCurrentSQLType() != SupportedSQLType.Oracle)
        {
            nameStoredProc = StoredProcReportGetAllBatchParameterValues;
        }
        else
        {
            nameStoredProc = StoredProcReportGetAllBatchParameterValuesOracle;
        }
        cmd = createCommand(connString, nameStoredProc);
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        addParameter(cmd, "@batchParameterName", batchParameterName);
        addParameter(cmd, ProjectIdParam, projectId);
        return executeQueryCommand(cmd);
    }

    public static DataTable GetAllBatchParameterValues(string connString, string batchParameterName, int projectId, string prefix)
    {
        DbCommand cmd = null;
        string nameStoredProc = "";
        if (SqlDBManager.GetCurrentSQLType() != SupportedSQLType.Oracle)
        {
            nameStoredProc = StoredProcReportGetAllBatchParameterValues;
        }
        else
        {
            nameStoredProc = StoredProcReportGetAllBatchParameterValuesOracle;
        }
        cmd = createCommand(connString, nameStoredProc);
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        addParameter(cmd, "@batchParameterName", batchParameterName);
        addParameter(cmd, ProjectIdParam, projectId);
        addParameter(cmd, "@prefix", prefix);
        return executeQueryCommand(cmd);
    }
    #endregion
    #region DML for OperatorsReport ( used for preview & report)

    /// <summary>
    /// Maps OperatorsReportParameters to the procedure. A null date becomes NULL, and the string
    /// "-1" in UserId, StageType or the text of ProjectId means "no filter" and also becomes NULL.
    /// Other values are passed as they are, so UserId and StageType reach the database as strings.
    /// </summary>
    public static DataTable GetAllOperatorsReportTable(string connString , OperatorsReportParameters parameters)
    { 
        DbCommand cmd = null;
        cmd = createCommand(connString, "ReportOperatorReport");
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        if (parameters.DateFrom != null)
        {
            addParameter(cmd, DateFromParam, (DateTime)parameters.DateFrom);
        }
        else
        {
            addNullParameter(cmd, DateFromParam);
        }

        if (parameters.DateTo != null)
        {
            addParameter(cmd, DateToParam, (DateTime)parameters.DateTo);
        }
        else
        {
            addNullParameter(cmd, DateToParam);
        }

        if (parameters.UserId == "-1")
        {
            addNullParameter(cmd, UserIdParam);
        }
        else
        {
            addParameter(cmd, UserIdParam, parameters.UserId);
        }

        if (parameters.StageType == "-1")
        {
            addNullParameter(cmd, "@processingStageType");
        }
        else
        {
            addParameter(cmd, "@processingStageType", parameters.StageType);
        }

        // ProjectId is compared through ToString, so the test holds whether the property is an int
        // or a string; -1 maps to NULL.
        if (parameters.ProjectId.ToString() == "-1")
        {
            addNullParameter(cmd, ProjectIdParam);
        }
        else
        {
            addParameter(cmd, ProjectIdParam, parameters.ProjectId);
        }

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Uses the same mapping as GetAllOperatorsReportTable, but calls the details procedure.
    /// </summary>
    public static DataTable GetOperatorsDetailsReportTable(string connString, OperatorsReportParameters parameters)
    {
        DbCommand cmd = null;
        cmd = createCommand(connString, "ReportOperatorsReportDetails");
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        if (parameters.DateFrom != null)
        {
            addParameter(cmd, DateFromParam, (DateTime)parameters.DateFrom);
        }
        else
        {
            addNullParameter(cmd, DateFromParam);
        }

        if (parameters.DateTo != null)
        {
            addParameter(cmd, DateToParam, (DateTime)parameters.DateTo);
        }
        else
        {
            addNullParameter(cmd, DateToParam);
        }

        if (parameters.UserId == "-1")
        {
            addNullParameter(cmd, UserIdParam);
        }
        else
        {
            addParameter(cmd, UserIdParam, parameters.UserId);
        }

        if (parameters.StageType == "-1")
        {
            addNullParameter(cmd, "@processingStageType");
        }
        else
        {
            addParameter(cmd, "@processingStageType", parameters.StageType);
        }

        if (parameters.ProjectId.ToString() == "-1")
        {
            addNullParameter(cmd, ProjectIdParam);
        }
        else
        {
            addParameter(cmd, ProjectIdParam, parameters.ProjectId);
        }

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Uses the same procedure name and the same mapping as GetAllOperatorsReportTable.
    /// </summary>
    public static DataTable GetOperatorReportTable(string connString, OperatorsReportParameters parameters)
    {
        DbCommand cmd = null;
        cmd = createCommand(connString, "ReportOperatorReport");
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        if (parameters.DateFrom != null)
        {
            addParameter(cmd, DateFromParam, (DateTime)parameters.DateFrom);
        }
        else
        {
            addNullParameter(cmd, DateFromParam);
        }

        if (parameters.DateTo != null)
        {
            addParameter(cmd, DateToParam, (DateTime)parameters.DateTo);
        }
        else
        {
            addNullParameter(cmd, DateToParam);
        }

        if (parameters.UserId == "-1")
        {
            addNullParameter(cmd, UserIdParam);
        }
        else
        {
            addParameter(cmd, UserIdParam, parameters.UserId);
        }

        if (parameters.StageType == "-1")
        {
            addNullParameter(cmd, "@processingStageType");
        }
        else
        {
            addParameter(cmd, "@processingStageType", parameters.StageType);
        }
        
        if (parameters.ProjectId.ToString() == "-1")
        {
            addNullParameter(cmd, ProjectIdParam);
        }
        else
        {
            addParameter(cmd, ProjectIdParam, parameters.ProjectId);
        }

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Unlike the three methods above, UserId has no "-1" check here and is always sent as given.
    /// </summary>
    public static DataTable GetOperatorDetailsReportTable(string connString, OperatorsReportParameters parameters)
    {
        DbCommand cmd = null;
        cmd = createCommand(connString, "ReportOperatorReportDetails");
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        if (parameters.DateFrom != null)
        {
            addParameter(cmd, DateFromParam, (DateTime)parameters.DateFrom);
        }
        else
        {
            addNullParameter(cmd, DateFromParam);
        }

        if (parameters.DateTo != null)
        {
            addParameter(cmd, DateToParam, (DateTime)parameters.DateTo);
        }
        else
        {
            addNullParameter(cmd, DateToParam);
        }

        // Sent as is, so a "-1" reaches the procedure as that string.
        addParameter(cmd, UserIdParam, parameters.UserId);

        if (parameters.StageType == "-1")
        {
            addNullParameter(cmd, "@processingStageType");
        }
        else
        {
            addParameter(cmd, "@processingStageType", parameters.StageType);
        }

        if (parameters.ProjectId.ToString() == "-1")
        {
            addNullParameter(cmd, ProjectIdParam);
        }
        else
        {
            addParameter(cmd, ProjectIdParam, parameters.ProjectId);
        }

        return executeQueryCommand(cmd);
    }
    #endregion
    #region DML for DocumentsReport ( used for preview & report)

    /// <summary>
    /// Maps DocumentsReportParameters: null dates, path, batch type, parameter name and parameter
    /// value become NULL, and a ProjectId whose text is "-1" becomes NULL. An empty string is not
    /// treated as null and is sent as given.
    /// </summary>
    public static DataTable GetDocumentsReportTable(string connString, DocumentsReportParameters parameters)
    {
        DbCommand cmd = null;
        cmd = createCommand(connString, "ReportDocumentsReport");
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        if (parameters.DateFrom != null)
        {
            addParameter(cmd, DateFromParam, (DateTime)parameters.DateFrom);
        }
        else
        {
            addNullParameter(cmd, DateFromParam);
        }

        if (parameters.DateTo != null)
        {
            addParameter(cmd, DateToParam, (DateTime)parameters.DateTo);
        }
        else
        {
            addNullParameter(cmd, DateToParam);
        }

        if (parameters.SourceImagePath == null)
        {
            addNullParameter(cmd, "@sourceImagePath");
        }
        else
        {
            addParameter(cmd, "@sourceImagePath", parameters.SourceImagePath);
        }

        if (parameters.BatchTypeId == null)
        {
            addNullParameter(cmd, BatchTypeIdParam);
        }
        else
        {
            addParameter(cmd, BatchTypeIdParam, parameters.BatchTypeId);
        }

        if (parameters.BatchParameterName == null)
        {
            addNullParameter(cmd, "@batchParameterName");
        }
        else
        {
            addParameter(cmd, "@batchParameterName", parameters.BatchParameterName);
        }

        if (parameters.BatchParameterValue == null)
        {
            addNullParameter(cmd, "@batchParameterValue");
        }
        else
        {
            addParameter(cmd, "@batchParameterValue", parameters.BatchParameterValue);
        }

        if (parameters.ProjectId.ToString() == "-1")
        {
            addNullParameter(cmd, ProjectIdParam);
        }
        else
        {
            addParameter(cmd, ProjectIdParam, parameters.ProjectId);
        }

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Takes the same inputs as GetDocumentsReportTable, but sends no batch type parameter.
    /// </summary>
    public static DataTable GetDocumentsDetailsReportTable(string connString, DocumentsReportParameters parameters)
    {
        DbCommand cmd = null;
        cmd = createCommand(connString, "ReportDocumentsDetailsReport");
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        if (parameters.DateFrom != null)
        {
            addParameter(cmd, DateFromParam, (DateTime)parameters.DateFrom);
        }
        else
        {
            addNullParameter(cmd, DateFromParam);
        }

        if (parameters.DateTo != null)
        {
            addParameter(cmd, DateToParam, (DateTime)parameters.DateTo);
        }
        else
        {
            addNullParameter(cmd, DateToParam);
        }

        if (parameters.SourceImagePath == null)
        {
            addNullParameter(cmd, "@sourceImagePath");
        }
        else
        {
            addParameter(cmd, "@sourceImagePath", parameters.SourceImagePath);
        }

        if (parameters.BatchParameterName == null)
        {
            addNullParameter(cmd, "@batchParameterName");
        }
        else
        {
            addParameter(cmd, "@batchParameterName", parameters.BatchParameterName);
        }

        if (parameters.BatchParameterValue == null)
        {
            addNullParameter(cmd, "@batchParameterValue");
        }
        else
        {
            addParameter(cmd, "@batchParameterValue", parameters.BatchParameterValue);
        }

        if (parameters.ProjectId.ToString() == "-1")
        {
            addNullParameter(cmd, ProjectIdParam);
        }
        else
        {
            addParameter(cmd, ProjectIdParam, parameters.ProjectId);
        }

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Uses the shorter name on Oracle and the same seven-parameter mapping as
    /// GetDocumentsReportTable.
    /// </summary>
    public static DataTable GetClientDocumentsDetailsReportTable(string connString, DocumentsReportParameters parameters)
    {
        DbCommand cmd = null;
        string nameStoredProc = "";
        if (SqlDBManager.GetCurrentSQLType() != SupportedSQLType.Oracle)
        {
            nameStoredProc = StoredProcReportClientDocumentsDetailsReport;
        }
        else
        {
            nameStoredProc = StoredProcReportClientDocumentsDetailsReportOracle;
        }
        cmd = createCommand(connString, nameStoredProc);
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        if (parameters.DateFrom != null)
        {
            addParameter(cmd, DateFromParam, (DateTime)parameters.DateFrom);
        }
        else
        {
            addNullParameter(cmd, DateFromParam);
        }

        if (parameters.DateTo != null)
        {
            addParameter(cmd, DateToParam, (DateTime)parameters.DateTo);
        }
        else
        {
            addNullParameter(cmd, DateToParam);
        }

        if (parameters.SourceImagePath == null)
        {
            addNullParameter(cmd, "@sourceImagePath");
        }
        else
        {
            addParameter(cmd, "@sourceImagePath", parameters.SourceImagePath);
        }
        if (parameters.BatchTypeId == null)
        {
            addNullParameter(cmd, BatchTypeIdParam);
        }
        else
        {
            addParameter(cmd, BatchTypeIdParam, parameters.BatchTypeId);
        }

        if (parameters.BatchParameterName == null)
        {
            addNullParameter(cmd, "@batchParameterName");
        }
        else
        {
            addParameter(cmd, "@batchParameterName", parameters.BatchParameterName);
        }

        if (parameters.BatchParameterValue == null)
        {
            addNullParameter(cmd, "@batchParameterValue");
        }
        else
        {
            addParameter(cmd, "@batchParameterValue", parameters.BatchParameterValue);
        }

        if (parameters.ProjectId.ToString() == "-1")
        {
            addNullParameter(cmd, ProjectIdParam);
        }
        else
        {
            addParameter(cmd, ProjectIdParam, parameters.ProjectId);
        }

        return executeQueryCommand(cmd);
    }

    #endregion


    #region DML for WorkstationReport ( used for preview & report)
    /// <summary>
    /// Only the date range and project are mapped; a ProjectId whose text is "-1" becomes NULL.
    /// </summary>
    public static DataTable GetWorkstationsReportTable(string connString, WorkstationsReportParameters parameters)
    {

        DbCommand cmd = null;
        cmd = createCommand(connString, "ReportWorkstationReport");
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        if (parameters.DateFrom != null)
        {
            addParameter(cmd, DateFromParam, (DateTime)parameters.DateFrom);
        }
        else
        {
            addNullParameter(cmd, DateFromParam);
        }

        if (parameters.DateTo != null)
        {
            addParameter(cmd, DateToParam,(DateTime)parameters.DateTo);
        }
        else
        {
            addNullParameter(cmd, DateToParam);
        }

        if (parameters.ProjectId.ToString() == "-1")
        {
            addNullParameter(cmd, ProjectIdParam);
        }
        else
        {
            addParameter(cmd, ProjectIdParam, parameters.ProjectId);
        }

        return executeQueryCommand(cmd);
    }
    #endregion
    #region DML for ExceptionsReport ( used for preview & report)

    /// <summary>
    /// SeniorOperatorId "-1" means no operator filter and becomes NULL, in the same way as UserId
    /// in the operator reports.
    /// </summary>
    public static DataTable GetExceptionsReportTable(string connString, ExceptionsReportParameters parameters)
    {
        DbCommand cmd = null;
        cmd = createCommand(connString, "ReportExceptionsReport");
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        if (parameters.DateFrom != null)
        {
            addParameter(cmd, DateFromParam, (DateTime)parameters.DateFrom);
        }
        else
        {
            addNullParameter(cmd, DateFromParam);
        }

        if (parameters.DateTo != null)
        {
            addParameter(cmd, DateToParam,(DateTime)parameters.DateTo);
        }
        else
        {
            addNullParameter(cmd, DateToParam);
        }

        if (parameters.SeniorOperatorId == "-1")
        {
            addNullParameter(cmd, UserIdParam);
        }
        else
        {
            addParameter(cmd, UserIdParam, parameters.SeniorOperatorId);
        }

        if (parameters.ProjectId.ToString() == "-1")
        {
            addNullParameter(cmd, ProjectIdParam);
        }
        else
        {
            addParameter(cmd, ProjectIdParam, parameters.ProjectId);
        }

        return executeQueryCommand(cmd);
    }

    #endregion
    #region DML for EventLog ( Log for User & Batch )

    /// <summary>
    /// String filters: an empty string or null becomes NULL. Numeric filters go through
    /// Convert.ToInt32, which throws FormatException on text like "abc", and dates go through
    /// Convert.ToDateTime under the current culture.
    /// </summary>
    public static DataTable GetBatchesForReport(string connString, int projectId, string batchTypeId,string stageType, 
                                                string dateFrom, string dateTo, string priority,string batchName)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetBatches);
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        addParameter(cmd, ProjectIdParam, projectId);
        addParameter(cmd, BatchTypeIdParam, getIntOrNull(batchTypeId));
        addParameter(cmd, StageTypeParam, getIntOrNull(stageType));
        addParameter(cmd, DateFromParam, getDateOrNull(dateFrom));
        addParameter(cmd, DateToParam, getDateOrNull(dateTo));
        addParameter(cmd, PriorityParam,getIntOrNull(priority));
        addParameter(cmd, BatchNameParam, getStringOrNull(batchName));

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Date range and project only; empty date strings are sent as NULL.
    /// </summary>
    public static DataTable GetBatchesForGeneralReport(string connString, int projectId, string dateFrom, string dateTo)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetBatchReport);
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        addParameter(cmd, ProjectIdParam, projectId);
        addParameter(cmd, DateFromParam, getDateOrNull(dateFrom));
        addParameter(cmd, DateToParam, getDateOrNull(dateTo));

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// eventType is sent as a string rather than parsed to int, and associateType is passed without
    /// null mapping.
    /// </summary>
    public static DataTable GetEventsForReport(string connString, int projectId, string eventType, string userId, string roleType,
                                                 string dateFrom, string dateTo, string associateType, string batchId)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetEvents);
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        addParameter(cmd, ProjectIdParam, projectId);
        addParameter(cmd, EventTypeParam, getStringOrNull(eventType));
        addParameter(cmd, UserIdParam, getIntOrNull(userId));
        addParameter(cmd, RoleTypeParam, getIntOrNull(roleType));
        addParameter(cmd, DateFromParam, getDateOrNull(dateFrom));
        addParameter(cmd, DateToParam, getDateOrNull(dateTo));
        addParameter(cmd, ProjectAssociateParam, associateType);
        addParameter(cmd, BatchIdParam, getIntOrNull(batchId));

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// The error description is sent as NULL when empty; the role type is parsed as an int.
    /// </summary>
    public static DataTable GetErrorsForReport(string connString, int projectId, string roleType, string dateFrom, string dateTo, string associateType, string errorDescription)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetErrors);
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        addParameter(cmd, ProjectIdParam, projectId);
        addParameter(cmd, RoleTypeParam, getIntOrNull(roleType));
        addParameter(cmd, DateFromParam, getDateOrNull(dateFrom));
        addParameter(cmd, DateToParam, getDateOrNull(dateTo));
        addParameter(cmd, ProjectAssociateParam, associateType);
        addParameter(cmd, ErrorDescriptionParam, getStringOrNull(errorDescription));

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// The command is first built with the plain name, then rebuilt with the shorter name when the
    /// type is Oracle. Only the second command receives parameters and runs.
    /// </summary>
    public static DataTable GetCorrectorsForFullReport( string connString, string userId, string dateFrom, string dateTo)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetCorrectorsFullReport);
        if (SqlDBManager.GetCurrentSQLType() == SupportedSQLType.Oracle)
        {
            cmd = createCommand(connString, StoredProcGetCorrectorsFullReportOracle);
        }
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        addParameter(cmd, UserIdParam, getIntOrNull(userId));
        addParameter(cmd, DateFromParam, getDateOrNull(dateFrom));
        addParameter(cmd, DateToParam, getDateOrNull(dateTo));

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Same rebuild-on-Oracle pattern as GetCorrectorsForFullReport, with only the date range.
    /// </summary>
    public static DataTable GetCorrectorsForGeneralReport( string connString, string dateFrom, string dateTo)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetCorrectorsGeneralReport);
        if (SqlDBManager.GetCurrentSQLType() == SupportedSQLType.Oracle)
        {
            cmd = createCommand(connString, StoredProcGetCorrectorsGeneralReportOracle);
        }
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        addParameter(cmd, DateFromParam, getDateOrNull(dateFrom));
        addParameter(cmd, DateToParam, getDateOrNull(dateTo));

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Same rebuild-on-Oracle pattern, with user and date range.
    /// </summary>
    public static DataTable GetVerificatorsForFullReport( string connString, string userId, string dateFrom, string dateTo)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetVerificatorsFullReport);
        if (SqlDBManager.GetCurrentSQLType() == SupportedSQLType.Oracle)
        {
            cmd = createCommand(connString, StoredProcGetVerificatorsFullReportOracle);
        }
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        addParameter(cmd, UserIdParam, getIntOrNull(userId));
        addParameter(cmd, DateFromParam, getDateOrNull(dateFrom));
        addParameter(cmd, DateToParam, getDateOrNull(dateTo));

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// A single procedure name serves both database types; the batch type is parsed as an int or
    /// sent as NULL.
    /// </summary>
    public static DataTable GetScannersForFullReport(string connString, string userId, string dateFrom, string dateTo,
        string batchTypeId)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetScannersFullReport);
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        addParameter(cmd, UserIdParam, getIntOrNull(userId));
        addParameter(cmd, DateFromParam, getDateOrNull(dateFrom));
        addParameter(cmd, DateToParam, getDateOrNull(dateTo));
        addParameter(cmd, BatchTypeIdParam, getIntOrNull(batchTypeId));

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Same rebuild-on-Oracle pattern, with an added batch type filter.
    /// </summary>
    public static DataTable GetCorrectiosForBatchReport(string connString, string userId, string dateFrom, string dateTo,
        string batchTypeId)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetCorrectorsBatchReport);
        if (SqlDBManager.GetCurrentSQLType() == SupportedSQLType.Oracle)
        {
            cmd = createCommand(connString, StoredProcGetCorrectorsBatchReportOracle);
        }
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        addParameter(cmd, UserIdParam, getIntOrNull(userId));
        addParameter(cmd, DateFromParam, getDateOrNull(dateFrom));
        addParameter(cmd, DateToParam, getDateOrNull(dateTo));
        addParameter(cmd, BatchTypeIdParam, getIntOrNull(batchTypeId));

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Same rebuild-on-Oracle pattern, with the date range only.
    /// </summary>
    public static DataTable GetVerificatorsForGeneralReport(string connString, string dateFrom, string dateTo)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetVerificatorsGeneralReport);
        if (SqlDBManager.GetCurrentSQLType() == SupportedSQLType.Oracle)
        {
            cmd = createCommand(connString, StoredProcGetVerificatorsGeneralReportOracle);
        }
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        addParameter(cmd, DateFromParam, getDateOrNull(dateFrom));
        addParameter(cmd, DateToParam, getDateOrNull(dateTo));
        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Every filter is an int string; an empty string or null becomes NULL.
    /// </summary>
    public static DataTable GetSessionsForReport(string connString, string userId, string stationType, string roleType,
                                                    string stageType, string batchTypeId)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetSessions);
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        addParameter(cmd, UserIdParam, getIntOrNull(userId));
        addParameter(cmd, StationTypeParam, getIntOrNull(stationType));
        addParameter(cmd, RoleTypeParam, getIntOrNull(roleType));
        addParameter(cmd, StageTypeParam, getIntOrNull(stageType));
        addParameter(cmd, BatchTypeIdParam, getIntOrNull(batchTypeId));

        return executeQueryCommand(cmd);
    }

    public static DataTable GetBatchesByStagesForReport(string connString, int projectId)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetBatchesByStages);
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        addParameter(cmd, ProjectIdParam, projectId);

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// stageIds is sent as one string, NULL when empty, while the other numeric filters are parsed
    /// to int.
    /// </summary>
    public static DataTable GetTasksForReport(string connString, int projectId, string userId, 
        string stageIds, string priority, string state, string batchId)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetTasks);
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        addParameter(cmd, ProjectIdParam, projectId);
        addParameter(cmd, UserIdParam, getIntOrNull(userId));
        addParameter(cmd, StageIDsParam, getStringOrNull(stageIds));
        addParameter(cmd, PriorityParam, getIntOrNull(priority));
        addParameter(cmd, StateParam, getIntOrNull(state));
        addParameter(cmd, BatchIdParam, getIntOrNull(batchId));

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Single batch id under the default timeout.
    /// </summary>
    public static DataTable GetBatchDocumentsForReport(string connString, int batchId)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetDocuments);
        cmd.CommandTimeout = Configuration.DefaultCommandTimeout;
        addParameter(cmd, BatchIdParam, batchId);

        return executeQueryCommand(cmd);
    }

    #endregion
    #region DML for Session 

    /// <summary>
    /// Deletes one session by id; nothing is logged.
    /// </summary>
    public static void DeleteSession(string connString, int sessionId)
    {
        DbCommand cmd = createCommand(connString, StoredProcDeleteSession);
        addParameter(cmd, SessionIdParam, sessionId);
        executeCommand(cmd);
    }

    /// <summary>
    /// A userId of -1 is sent as NULL. The Bit return value is converted with Convert.ToBoolean.
    /// </summary>
    public static bool HasSession(string connString, int userId)
    {
        DbCommand cmd = createCommand(connString, StoredProcHasSession);
        addResultParameter(cmd, SqlDbType.Bit);
        addParameter(cmd, UserIdParam, getNullIfNotFound(userId));
        executeCommand(cmd);
        return Convert.ToBoolean(cmd.Parameters[prepareNameParametr(ResultParam)].Value);
    }

    #endregion

    /// <summary>
    /// projectId is sent as given, with no -1 mapping, and the permission-logging methods pass
    /// their projectId here unchanged. If no row is read, the result is string.Empty.
    /// </summary>
    public static string GetBatchTypeName(int projectId, int batchTypeId, string connString)
    {
        string result = string.Empty;

        DbCommand cmd = createCommand(connString, StoredProcGetBatchTypes);
        addParameter(cmd, ProjectIdParam, projectId);
        addParameter(cmd, BatchTypeIdParam, batchTypeId);
        addParameter(cmd, TimeStampParam, 0);
        cmd.Connection.Open();

        DbDataReader dr = executeReader(cmd);
        if (dr.Read())
        {
            result = dr[DBNameColumn].ToString();
        }
        dr.Close();

        cmd.Connection.Close();
        return result;
    }

    /// <summary>
    /// Loads the whole project list and scans it. A -1 or an unknown id matches nothing and yields
    /// string.Empty. Each call runs the project query again, so every permission change logged
    /// above costs one extra full project query.
    /// </summary>
    public static string GetProjectName(int projectId, string connString)
    {
        DataTable pDT = GetProjects(connString);
        foreach (DataRow r in pDT.Rows)
        {
            if (ColumnToInt(r[DBIdColumn]) == projectId)
            {
                return (string)r[DBNameColumn];
            }
        }
        return string.Empty;
    }

    /// <summary>
    /// Returns all roles recorded for one principal id.
    /// </summary>
    public static DataTable GetPrincipalAllRoles(string connString, int principalId)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetPrincipalAllRoles);
        addParameter(cmd, PrincipalIdParam, principalId);

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Reads the first row's Name from the batch list procedure, called here with a batch id in
    /// addition to the project.
    /// </summary>
    public static string GetBatchName(int projectId, int batchId, string connString)
    {
        string result = string.Empty;

        DbCommand cmd = createCommand(connString, StoredProcGetBatchList);
        addParameter(cmd, ProjectIdParam, projectId);
        addParameter(cmd, BatchIdParam, batchId);
        cmd.Connection.Open();

        DbDataReader dr = executeReader(cmd);
        if (dr.Read())
        {
            result = dr[DBNameColumn].ToString();
        }
        dr.Close();

        cmd.Connection.Close();
        return result;
    }

    /// <summary>
    /// Same as the overload above, with the project sent as NULL.
    /// </summary>
    public static string GetBatchName(int batchId, string connString)
    {
        string result = string.Empty;

        DbCommand cmd = createCommand(connString, StoredProcGetBatchList);
        addParameter(cmd, ProjectIdParam, DBNull.Value);
        addParameter(cmd, BatchIdParam, batchId);
        cmd.Connection.Open();

        DbDataReader dr = executeReader(cmd);
        if (dr.Read())
        {
            result = dr[DBNameColumn].ToString();
        }
        dr.Close();

        cmd.Connection.Close();
        return result;
    }

    /// <summary>
    /// Count counterpart of GetSortedBatches. String dates are parsed with getDateOrNull and other
    /// date objects are passed as they are. Empty-string filters become NULL, and projectId is sent
    /// as given.
    /// </summary>
    public static int GetBatchesCount(string connString, string projectId, object batchTypeId, object priority,
        object stageType, object dateFrom, object dateTo, object batchName, object operatorId)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetBatchesCount);
        addResultParameter(cmd, SqlDbType.Int);
        cmd.CommandTimeout = 1200; //in seconds
        addParameter(cmd, ProjectIdParam, projectId);
        addParameter(cmd, BatchTypeIdParam, getObjectOrNull(batchTypeId));
        addParameter(cmd, PriorityParam, getObjectOrNull(priority));
        addParameter(cmd, StageTypeParam, getObjectOrNull(stageType));
        addParameter(cmd, DateFromParam, dateFrom is string ? getDateOrNull((string)dateFrom) : dateFrom);
        addParameter(cmd, DateToParam, dateTo is string ? getDateOrNull((string)dateTo) : dateTo);
        addParameter(cmd, BatchNameParam, getObjectOrNull(batchName));
        addParameter(cmd, OperatorIdParam, getObjectOrNull(operatorId));
        executeCommand(cmd);
        return (int)cmd.Parameters[prepareNameParametr(ResultParam)].Value;
    }

    /// <summary>
    /// Uses the same filters as GetBatchesCount, with dates sent as quoted text by
    /// getDateInSqlFormat. An empty sort expression falls back to "vBatches.Id asc". startRow is
    /// zero-based and is sent as startRow + 1.
    /// </summary>
    public static DataTable GetSortedBatches(string connString, string projectId, object batchTypeId, object priority,
                                            object stageType, object dateFrom, object dateTo, object batchName,
                                            object operatorId, int startRow, int rowCount, string sortExpr)
    {
        DbCommand cmd = createCommand(connString, StoredProcGetSordedBatches);
        cmd.CommandTimeout = 1200; //in seconds
        addParameter(cmd, ProjectIdParam, projectId);
        addParameter(cmd, BatchTypeIdParam, getObjectOrNull(batchTypeId));
        addParameter(cmd, PriorityParam, getObjectOrNull(priority));
        addParameter(cmd, StageTypeParam, getObjectOrNull(stageType));
        addParameter(cmd, DateFromParam, getDateInSqlFormat(dateFrom));
        addParameter(cmd, DateToParam, getDateInSqlFormat(dateTo));
        addParameter(cmd, BatchNameParam, getObjectOrNull(batchName));
        addParameter(cmd, OperatorIdParam, getObjectOrNull(operatorId));
        addParameter(cmd, SortExpressionParam, string.IsNullOrEmpty(sortExpr) ? "vBatches.Id asc" : sortExpr);
        addParameter(cmd, StartRowIndexParam, startRow + 1);
        addParameter(cmd, RowCountParam, rowCount);

        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Builds once and caches an array of users that have a non-empty full name, using the
    /// configured connection string.
    /// </summary>
    public static CUserInfo[] GetFullNamesList()
    {
        if (!IsFullNamesListInitialized)
        {
            DataTable dt = GetUsers(Configuration.CurrentConnectionString);

            // The first pass only counts, so the array can be created at its exact size. The
            // second pass applies the same test, so the count and the fill agree. A FullName that
            // is not a string makes the cast throw.
            int count = 0;
            foreach (DataRow row in dt.Rows)
            {
                if (row[DBFullNameColumn] != DBNull.Value && !String.IsNullOrEmpty((string)row[DBFullNameColumn]))
                {
                    count++;
                }
            }

            // Array.CreateInstance with typeof(CUserInfo) produces a real CUserInfo[], which is
            // why the final cast succeeds.
            fullNamesList = Array.CreateInstance(typeof(CUserInfo), count);

            int i = 0;
            foreach (DataRow row in dt.Rows)
            {
                if (row[DBFullNameColumn] != DBNull.Value && !String.IsNullOrEmpty((string)row[DBFullNameColumn]))
                {
                    CUserInfo userInfo;
                    userInfo.UserId = ColumnToInt(row[DBIdColumn]);
                    userInfo.Login = (string)row[DBNameColumn];
                    userInfo.FullName = (string)row[DBFullNameColumn];
                    fullNamesList.SetValue(userInfo, i);
                    i++;
                }
            }
            // The flag is static and public. The list is built once and then shared by all
            // callers, and setting the flag to false makes the next call reload it from the
            // database. Users added in between are not seen until then.
            IsFullNamesListInitialized = true;
        }
        return (CUserInfo[])fullNamesList;
    }

    /// <summary>
    /// Linear search over the cached list with an ordinal, case-sensitive comparison of the login.
    /// If nothing matches, the login itself is returned, so a user without a full name shows up
    /// under the login.
    /// </summary>
    public static string GetUserFullName(string userName)
    {
        CUserInfo[] userArray = GetFullNamesList();
        foreach (CUserInfo res in userArray)
        {
            if (( res.Login == userName ))
            {
                return res.FullName;
            }
        }
        return userName;
    }

    /// <summary>
    /// Integrated authentication is chosen only when both user name and password are empty; if
    /// either is given, both are written into the string. The Oracle form uses only the server name
    /// as its data source and leaves out dbName. A type outside the two cases gives an empty
    /// string.
    /// </summary>
    private static string buildConnectionString(string serverName, string dbName, string userName, string password,
        SupportedSQLType sqlType)
    {
        string connString = "";
        switch (sqlType)
        {
            case SupportedSQLType.MSSQL:
                if (string.IsNullOrEmpty(userName) && string.IsNullOrEmpty(password))
                {
                    connString = string.Format("SERVER={0};DATABASE={1};Trusted_Connection=true", serverName, dbName);
                }
                else
                {
                    connString = string.Format("SERVER={0};DATABASE={1};UID={2};PWD={3}",
                        serverName, dbName, userName, password);
                }
                break;
            case SupportedSQLType.Oracle:
                if (string.IsNullOrEmpty(userName) && string.IsNullOrEmpty(password))
                {
                    connString = string.Format("Data Source={0};Integrated security=yes;", serverName);
                }
                else
                {
                    connString = string.Format("Data Source={0};User Id={1};Password={2};", serverName, userName, password);
                }
                break;
        }
        return connString;
    }

    private static void testConnection(string connString)
    {
        testConnection(connString, GetCurrentSQLType());
    }

    /// <summary>
    /// Creates a connection of the given provider, opens it and closes it. A failure surfaces as
    /// the provider's own exception, which the CheckDBConnection and IsValidDBConnection callers
    /// catch.
    /// </summary>
    private static void testConnection(string connString, SupportedSQLType sqlType)
    {
        DbConnection conn = null;
        switch (sqlType)
        {
            case SupportedSQLType.MSSQL:
                conn = new SqlConnection(connString);
                break;
            case SupportedSQLType.Oracle:
                conn = new OracleConnection(connString);
                break;
        }
        // A successful Open is the only check made; no query is run against the database.
        conn.Open();
        conn.Close();
    }

    /// <summary>
    /// Stage type codes in steps of 100. GetSeniorVerificators sends Exceptions, which is 1000.
    /// </summary>
    public enum StageType
    {
        Scanning = 100,
        Recognition = 200,
        AssemblyCheck = 300,
        Verification = 400,
        Validation = 500,
        BatchValidation = 600,
        ExportConfirmation = 700,
        Export = 800,
        Processed = 900,
        Exceptions = 1000,
    }
    
    /// <summary>
    /// Role codes. Administrator, ServerProcessor and MonitoringOperator are used by the permission
    /// helpers here, and DeleteUserPermission treats Administrator specially.
    /// </summary>
    public enum RoleType
    {
        ScanningOperator = 1,
        Verificator = 2,
        Corrector = 3,
        AssemblyCorrector = 4,
        BatchCorrector = 5,
        SeniorCorrector = 6,
        ServerProcessor = 7,
        SettingsEditor = 8,
        MonitoringOperator = 9,
        Administrator = 10,
    }

    /// <summary>
    /// Task state codes; TaskState is not used by any method in this class.
    /// </summary>
    public enum TaskState
    {
        Creation = 0,
        Waiting = 1,
        InProcess = 2,
        Completed = 3,
        Delayed = 4,
    }

    /// <summary>
    /// Event type codes. The writeToLog calls here pass them as the literals 12, 17, 18, 20, 21, 22
    /// and 23, which are Information, UserAdded, UserDeleted, AccessRightsChanged, LogCleared,
    /// GroupAdded and GroupDeleted. No member has the value 16.
    /// </summary>
    public enum EventType
    {
        OpenSession = 0,
        CloseSession = 1,
        AddDocument = 2,
        DeleteDocument = 3,
        UpdateDocument = 4,
        RouteDocument = 5,
        CreateTask = 6,
        GetTask = 7,
        ReturnTask = 8,
        CancelTask = 9,
        Error = 10,
        Warning = 11,
        Information = 12,
        EndTaskProcessing = 13,
        PostponeTask = 14,
        SendTask = 15,
        UserAdded = 17,
        UserDeleted = 18,
        ProjectSettingsChanged = 19,
        AccessRightsChanged = 20,
        LogCleared = 21,
        GroupAdded = 22,
        GroupDeleted=23,
    }

    /// <summary>
    /// MsSQL has the same value as MSSQL, so the MSSQL switch cases cover both names.
    /// </summary>
    public enum SupportedSQLType
    {
        MSSQL = 1,
        Oracle = 2,
        MsSQL = MSSQL,
    }
    #region Connection Notes

    /// <summary>
    /// Opens the command's own connection, runs it without a result set and closes it. Callers read
    /// ReturnValue parameters after this returns, because the values stay on the command once
    /// execution ends.
    /// </summary>
    private static void executeCommand(DbCommand cmd)
    {
        cmd.Connection.Open();
        cmd.ExecuteNonQuery();
        cmd.Connection.Close();
    }

    /// <summary>
    /// Default form used by every procedure query; it always lets Oracle receive the "rc" cursor.
    /// </summary>
    private static DataTable executeQueryCommand(DbCommand cmd)
    {
        return executeQueryCommand(cmd, false);
    }

    /// <summary>
    /// Fill opens and closes the connection itself when it is closed, so the query methods never
    /// open it explicitly. On Oracle, unless isNoRcParameter is set, an output cursor named "rc" is
    /// appended after all other parameters and the adapter reads rows from it. Every Oracle
    /// procedure used for queries must therefore expose a cursor parameter of that name.
    /// </summary>
    private static DataTable executeQueryCommand(DbCommand cmd, bool isNoRcParameter)
    {
        DataTable table = new DataTable();
        DbDataAdapter da = null;
        switch (GetCurrentSQLType())
        {
            case SupportedSQLType.MSSQL:
                da = new SqlDataAdapter((SqlCommand)cmd);
                break;
            case SupportedSQLType.Oracle:
                if (!isNoRcParameter)
                {
                    DbParameter rc = new OracleParameter("rc", OracleType.Cursor);
                    rc.Direction = ParameterDirection.Output;
                    ((OracleCommand)cmd).Parameters.Add(rc); 
                }
                da = new OracleDataAdapter((OracleCommand)cmd);
                break;
        }
        // Utility.Assert receives the check that an adapter was created for the current type
        // before Fill is called.
        Utility.Assert(da != null , "");
        da.Fill(table);
        return table;
    }

    /// <summary>
    /// The caller must open the connection before this call and close the reader and the connection
    /// afterwards. On Oracle the same "rc" cursor as in queries is appended.
    /// </summary>
    private static DbDataReader executeReader(DbCommand cmd)
    {
        DbDataReader reader = null;
        switch (GetCurrentSQLType())
        {
            case SupportedSQLType.MSSQL:
                reader = ((SqlCommand)cmd).ExecuteReader();
                break;
            case SupportedSQLType.Oracle:
                OracleParameter rc = new OracleParameter("rc", OracleType.Cursor);
                rc.Direction = ParameterDirection.Output;
                ((OracleCommand)cmd).Parameters.Add(rc);
                reader = ((OracleCommand)cmd).ExecuteReader();
                break;
        }
        return reader;
    }

    /// <summary>
    /// On SQL Server this returns the first column of the first row through ExecuteScalar. On
    /// Oracle it reads the first column of the first cursor row through a data reader, and returns
    /// null when the cursor is empty. The connection must already be open.
    /// </summary>
    private static object executeScalarCommand(DbCommand cmd)
    {
        object result = null;
        switch (GetCurrentSQLType())
        {
            case SupportedSQLType.MSSQL:
                result = cmd.ExecuteScalar();
                break;
            case SupportedSQLType.Oracle:
                OracleParameter rc = new OracleParameter("rc", OracleType.Cursor);
                rc.Direction = ParameterDirection.Output;
                ((OracleCommand)cmd).Parameters.Add(rc);
                OracleDataReader reader = ((OracleCommand)cmd).ExecuteReader();
                // FieldCount is checked together with Read, so a cursor row with no columns also
                // leaves the result null.
                if (reader.Read() == true && reader.FieldCount > 0)
                {
                    result = reader[0];
                }
                break;
        }
        return result;
    }

    /// <summary>
    /// Each command gets a new connection object of the provider matching the current type. The
    /// execute helper that runs the command, or its caller, opens and closes that connection.
    /// </summary>
    private static DbCommand createCommand(string connString, string storedProcName)
    {
        DbCommand cmd = null;
        switch (GetCurrentSQLType())
        {
            case SupportedSQLType.MSSQL:
                SqlConnection conn = new SqlConnection(connString);
                cmd = new SqlCommand(storedProcName, conn);
                cmd.CommandType = CommandType.StoredProcedure;
                break;
            case SupportedSQLType.Oracle:
                OracleConnection oracleConn = new OracleConnection(connString);
                cmd = new OracleCommand(storedProcName, oracleConn);
                cmd.CommandType = CommandType.StoredProcedure;
                break;
        }
        return cmd;
    }

    /// <summary>
    /// Same as the overload above, but the type is passed in; used only by the writeToLog overload
    /// that does not read Configuration.
    /// </summary>
    private static DbCommand createCommand(string connString, string storedProcName, SupportedSQLType sqlType)
    {
        DbCommand cmd = null;
        switch (sqlType)
        {
            case SupportedSQLType.MSSQL:
                SqlConnection conn = new SqlConnection(connString);
                cmd = new SqlCommand(storedProcName, conn);
                cmd.CommandType = CommandType.StoredProcedure;
                break;
            case SupportedSQLType.Oracle:
                OracleConnection oracleConn = new OracleConnection(connString);
                cmd = new OracleCommand(storedProcName, oracleConn);
                cmd.CommandType = CommandType.StoredProcedure;
                break;
        }
        return cmd;
    }

    /// <summary>
    /// Text-command variant for custom reports, with the same new-connection-per-command rule.
    /// </summary>
    private static DbCommand createSQLTextCommand(string connString, string SQLText)
    {
        DbCommand cmd = null;
        switch (GetCurrentSQLType())
        {
            case SupportedSQLType.MSSQL:
                SqlConnection conn = new SqlConnection(connString);
                cmd = new SqlCommand(SQLText, conn);
                cmd.CommandType = CommandType.Text;
                break;
            case SupportedSQLType.Oracle:
                OracleConnection oracleConn = new OracleConnection(connString);
                cmd = new OracleCommand(SQLText, oracleConn);
                cmd.CommandType = CommandType.Text;
                break;
        }
        return cmd;
    }

    /// <summary>
    /// The provider infers the database type from the boxed value. On Oracle the name is rewritten
    /// by prepareNameParametr. The parameter must be created for the same provider as the command,
    /// because a SqlParameterCollection rejects an OracleParameter and the reverse holds too.
    /// </summary>
    private static void addParameter(DbCommand cmd, string name, object value)
    {
        switch (GetCurrentSQLType())
        {
            case SupportedSQLType.MSSQL:
                SqlParameter sqlParam = new SqlParameter(name, value);
                cmd.Parameters.Add(sqlParam);
                break;
            case SupportedSQLType.Oracle:
                OracleParameter oraclePatameter = new OracleParameter(prepareNameParametr(name), value);
                cmd.Parameters.Add(oraclePatameter);
                break;
        }
    }


    /// <summary>
    /// Explicit-type twin of addParameter, paired with the explicit-type createCommand.
    /// </summary>
    private static void addParameter(DbCommand cmd, string name, object value, SupportedSQLType sqlType)
    {
        switch (sqlType)
        {
            case SupportedSQLType.MSSQL:
                SqlParameter sqlParam = new SqlParameter(name, value);
                cmd.Parameters.Add(sqlParam);
                break;
            case SupportedSQLType.Oracle:
                OracleParameter oraclePatameter = new OracleParameter(prepareNameParametr(name), value);
                cmd.Parameters.Add(oraclePatameter);
                break;
        }
    }

    /// <summary>
    /// Has the same body as addParameter: on Oracle the '@' in the name is still replaced by "v_".
    /// </summary>
    private static void addParameterWOChangeName(DbCommand cmd, string name, object value)
    {
        //used for self param ( ordinary names)
        switch (GetCurrentSQLType())
        {
            case SupportedSQLType.MSSQL:
                SqlParameter sqlParam = new SqlParameter(name, value);
                cmd.Parameters.Add(sqlParam);
                break;
            case SupportedSQLType.Oracle:
                OracleParameter oraclePatameter = new OracleParameter(prepareNameParametr(name), value);
                cmd.Parameters.Add(oraclePatameter);
                break;
        }
    }

    /// <summary>
    /// Convert.DBNull is DBNull.Value, so the parameter is sent as SQL NULL rather than omitted.
    /// </summary>
    private static void addNullParameter(DbCommand cmd, string name)
    {
        switch (GetCurrentSQLType())
        {
            case SupportedSQLType.MSSQL:
                SqlParameter sqlParam = new SqlParameter(name, Convert.DBNull);
                cmd.Parameters.Add(sqlParam);
                break;
            case SupportedSQLType.Oracle:
                OracleParameter oraclePatameter = new OracleParameter(prepareNameParametr(name), Convert.DBNull);
                cmd.Parameters.Add(oraclePatameter);
                break;
        }
    }

    /// <summary>
    /// Explicit-type twin of addNullParameter.
    /// </summary>
    private static void addNullParameter(DbCommand cmd, string name, SupportedSQLType sqlType)
    {
        switch (sqlType)
        {
            case SupportedSQLType.MSSQL:
                SqlParameter sqlParam = new SqlParameter(name, Convert.DBNull);
                cmd.Parameters.Add(sqlParam);
                break;
            case SupportedSQLType.Oracle:
                OracleParameter oraclePatameter = new OracleParameter(prepareNameParametr(name), Convert.DBNull);
                cmd.Parameters.Add(oraclePatameter);
                break;
        }
    }

    /// <summary>
    /// Has the same body as addNullParameter, including the Oracle renaming.
    /// </summary>
    private static void addNullParameterWOChangeName(DbCommand cmd, string name)
    {
        //used for self param ( ordinary names)
        switch (GetCurrentSQLType())
        {
            case SupportedSQLType.MSSQL:
                SqlParameter sqlParam = new SqlParameter(name, Convert.DBNull);
                cmd.Parameters.Add(sqlParam);
                break;
            case SupportedSQLType.Oracle:
                OracleParameter oraclePatameter = new OracleParameter(prepareNameParametr(name), Convert.DBNull);
                cmd.Parameters.Add(oraclePatameter);
                break;
        }
    }

    /// <summary>
    /// Adds the return-value parameter under ResultParam, renamed on Oracle. Every caller here adds
    /// it before its input parameters and reads it only after executeCommand.
    /// </summary>
    private static void addResultParameter(DbCommand cmd, SqlDbType type)
    {
        switch (GetCurrentSQLType())
        {
            case SupportedSQLType.MSSQL:
                SqlParameter sqlParam = new SqlParameter(ResultParam, type);
                sqlParam.Direction = ParameterDirection.ReturnValue;
                cmd.Parameters.Add(sqlParam);
                break;
            case SupportedSQLType.Oracle:
                OracleParameter oraclePatameter = new OracleParameter(prepareNameParametr(ResultParam), type);
                oraclePatameter.Direction = ParameterDirection.ReturnValue;
                cmd.Parameters.Add(oraclePatameter);
                break;
        }
    }

    private static string prepareNameParametr(string nameParametr)
    {
        if (GetCurrentSQLType() == SupportedSQLType.Oracle)
        {
            return nameParametr.Replace("@","v_");
        }
        else
        {
            return nameParametr;
        }
    }

    #endregion Connection Notes
    #region Private methods for reusing
    /// <summary>
    /// A non-null projectId is unboxed as int, so it must be a boxed int. A null projectId leaves
    /// the parameter out entirely.
    /// </summary>
    private static DataTable getDataTable(string connString, string storedProcName, object projectId)
    {
        DbCommand cmd = createCommand(connString, storedProcName);
        if (projectId != null)
        {
            addParameter(cmd, ProjectIdParam, (int)projectId);
        }
        return executeQueryCommand(cmd);
    }

    /// <summary>
    /// Single-column key; once it is set, Rows.Contains and Rows.Find look up by that column.
    /// Duplicate values in the column make the assignment throw.
    /// </summary>
    private static void setPrimaryKey(DataTable table, string colName)
    {
        DataColumn[] primeryKeys = new DataColumn[1];
        primeryKeys[0] = table.Columns[colName];
        table.PrimaryKey = primeryKeys;
    }

    /// <summary>
    /// Only exactly -1 maps to NULL; 0 or -2 are sent as numbers.
    /// </summary>
    private static object getNullIfNotFound(int value)
    {
        if (value != -1)
        {
            return value;
        }
        else
        {
            return DBNull.Value;
        }
    }

    /// <summary>
    /// "" or null gives NULL and "12" gives 12, while "x" makes Convert.ToInt32 throw
    /// FormatException.
    /// </summary>
    private static object getIntOrNull(string value)
    {
        if (!string.IsNullOrEmpty(value))
        {
            return Convert.ToInt32(value);
        }
        return DBNull.Value;
    }

    /// <summary>
    /// Parses with Convert.ToDateTime under the current culture. An empty string or null gives
    /// NULL, and unparsable text throws FormatException.
    /// </summary>
    private static object getDateOrNull(string value)
    {
        if (!string.IsNullOrEmpty(value))
        {
            return Convert.ToDateTime(value);
        }
        return DBNull.Value;
    }

    /// <summary>
    /// Only null and "" become NULL; a string of spaces is sent as is.
    /// </summary>
    private static object getStringOrNull(string value)
    {
        if (!string.IsNullOrEmpty(value))
        {
            return value;
        }
        return DBNull.Value;
    }

    /// <summary>
    /// A non-string value, including null and a DateTime, is returned unchanged. Only an empty
    /// string becomes DBNull. For example, 5 stays 5 and "" becomes NULL, while a null argument
    /// comes back as null.
    /// </summary>
    private static object getObjectOrNull(object value)
    {
        if (!(value is string) || !string.IsNullOrEmpty((string)value))
        {
            return value;
        }
        return DBNull.Value;
    }

    /// <summary>
    /// A DateTime or a non-empty date string becomes quoted text from convertToSqlString. Null, an
    /// empty string and any other type become NULL. The result is a string value, not a DateTime.
    /// </summary>
    private static object getDateInSqlFormat(object dateEx)
    {
        if (dateEx == null)
        {
            return DBNull.Value;
        }
        if (dateEx is DateTime)
        {
            return convertToSqlString((DateTime)dateEx);
        }
        else if ((dateEx is string))
        {
            string date = dateEx as string;
            if (string.IsNullOrEmpty(date))
            {
                return DBNull.Value;
            }
            else
            {
                return convertToSqlString(Convert.ToDateTime(date));
            }
        }
        else
        {
            return DBNull.Value;
        }
    }

    /// <summary>
    /// The single quotes are part of the returned text. Fields are not zero-padded, so month 3 and
    /// hour 9 appear as "3" and "9", and milliseconds are dropped.
    /// </summary>
    private static string convertToSqlString(DateTime date)
    {
        return string.Format("'{0}-{1}-{2} {3}:{4}:{5}'",
                                date.Year, date.Month, date.Day,
                                date.Hour, date.Minute, date.Second);
    }

    #endregion //Private methods for reusing
    #region FullNames
    /// <summary>
    /// Cache for GetFullNamesList; it is typed as Array but always created as a CUserInfo[].
    /// </summary>
    private static Array fullNamesList;

    /// <summary>
    /// Being public, it can be reset from outside, and the next GetFullNamesList call then rebuilds
    /// the list.
    /// </summary>
    public static bool IsFullNamesListInitialized = false;

    /// <summary>
    /// A value type, so each element read from the cached array is a copy; changing that copy does
    /// not change the cache.
    /// </summary>
    public struct CUserInfo
    {
        public int UserId;
        public string Login;
        public string FullName;
    }

    #endregion FullNames

    /// <summary>
    /// Adds the membership first and logs afterwards, looking up both names for the audit text.
    /// </summary>
    private static void addUserToGroup(string connString, int groupId, int userId)
    {
        DbCommand cmd = createCommand(connString, StoredProcAddUserToGroup);
        addParameter(cmd, GroupIdParam, groupId);
        addParameter(cmd, UserIdParam, userId);
        executeCommand(cmd);
        writeToLog(connString, 20,
            string.Format(ResourceHelper.LoadResString("USER_DETAILS_USER_ADDED_TO_GROUP"),
                GetUserName(userId, connString),
                GetGroupName(groupId, connString)));
    }

    /// <summary>
    /// Logs before the delete runs, so both names are looked up while the delete procedure has not
    /// yet been called.
    /// </summary>
    private static void deleteUserFromGroup(string connString, int groupId, int userId)
    {
        DbCommand cmd = createCommand(connString, StoredProcDeleteUserFromGroup);
        addParameter(cmd, GroupIdParam, groupId);
        addParameter(cmd, UserIdParam, userId);

        writeToLog(connString, 20,
            string.Format(ResourceHelper.LoadResString("USER_DETAILS_USER_DELETED_FROM_GROUP"),
                GetUserName(userId, connString),
                GetGroupName(groupId, connString)));

        executeCommand(cmd);
    }

    /// <summary>
    /// The log text is the user name, with " (Admin)" appended for admins: a user named "u1" gives
    /// "u1 (Admin)". The id is read from the return value after the log entry is written.
    /// </summary>
    private static int addUser(string connString, string userName, bool isAdmin, string fullName)
    {
        DbCommand cmd= createCommand(connString, StoredProcAddUser);
        addResultParameter(cmd, SqlDbType.Int);
        addParameter(cmd, NameParam, userName);
        addParameter(cmd, FullNameParam, fullName);
        addParameter(cmd,IsAdminParam,isAdmin);

        executeCommand(cmd);
        writeToLog(connString , 17,
                        string.Format("{0}{1}",
                            userName,
                            (isAdmin ? " (Admin)" : "")));

        return (int)cmd.Parameters[prepareNameParametr( ResultParam)].Value;
    }

    /// <summary>
    /// Same flow as the overload above, with the email added as a fifth input.
    /// </summary>
    private static int addUser(string connString, string userName, bool isAdmin, string fullName, string email)
    {
        DbCommand cmd = createCommand(connString, StoredProcAddUser);
        addResultParameter(cmd, SqlDbType.Int);
        addParameter(cmd, NameParam, userName);
        addParameter(cmd, FullNameParam, fullName);
        addParameter(cmd, IsAdminParam, isAdmin);
        addParameter(cmd, EmailParam, email);

        executeCommand(cmd);
        writeToLog(connString, 17,
                        string.Format("{0}{1}",
                            userName,
                            (isAdmin ? " (Admin)" : "")));

        return (int)cmd.Parameters[prepareNameParametr(ResultParam)].Value;
    }

    /// <summary>
    /// Public version of addUserToGroup for any principal id. The principal's name in the audit
    /// text still comes from GetUserName.
    /// </summary>
    public static void AddPrincipalToGroup(string connString, int groupId, int principalId)
    {
        DbCommand cmd = createCommand(connString, StoredProcAddUserToGroup);
        addParameter(cmd, GroupIdParam, groupId);
        addParameter(cmd, UserIdParam, principalId);

        executeCommand(cmd);
        writeToLog(connString, 20,
            string.Format(ResourceHelper.LoadResString("USER_DETAILS_USER_ADDED_TO_GROUP"),
                GetUserName(principalId, connString),
                GetGroupName(groupId, connString)));
    }

    /// <summary>
    /// Public version of deleteUserFromGroup, logging before the delete in the same way.
    /// </summary>
    public static void DeletePrincipalFromGroup(string connString, int groupId, int principalId)
    {
        DbCommand cmd = createCommand(connString, StoredProcDeleteUserFromGroup);
        addParameter(cmd, GroupIdParam, groupId);
        addParameter(cmd, UserIdParam, principalId);
        writeToLog(connString, 20,
            string.Format(ResourceHelper.LoadResString("USER_DETAILS_USER_DELETED_FROM_GROUP"),
                GetUserName(principalId, connString),
                GetGroupName(groupId, connString)));
        executeCommand(cmd);
    }

    /// <summary>
    /// Calls the user permission procedure with the batch type always NULL and no isAllowed
    /// parameter. HasAdminPermission and HasMonitoringPermission rely on this.
    /// </summary>
    private static bool hasUserRealPermission(string connString, int userId, int projectId, int roleType)
    {
        DbCommand cmd = createCommand(connString, StoredProcUserHasPermission);
        addResultParameter(cmd, SqlDbType.Bit);
        addParameter(cmd, ProjectIdParam, getNullIfNotFound(projectId));
        addParameter(cmd, UserIdParam, userId);
        addParameter(cmd, RoleTypeParam, roleType);
        addParameter(cmd, BatchTypeIdParam, DBNull.Value);
        executeCommand(cmd);
        return Convert.ToBoolean(cmd.Parameters[prepareNameParametr(ResultParam)].Value);
    }

    /// <summary>
    /// Calls a separate procedure from hasUserRealPermission, with batch type mapping and isAllowed
    /// true. UpdateUserPermission compares against this result.
    /// </summary>
    private static bool hasUserOwnPermission(string connString, int projectId, int userId, int roleType, int batchTypeId)
    {
        DbCommand cmd = createCommand(connString, StoredProcHasUserPermission);
        addResultParameter(cmd, SqlDbType.Bit);
        addParameter(cmd, ProjectIdParam, getNullIfNotFound(projectId));
        addParameter(cmd, UserIdParam, userId);
        addParameter(cmd, RoleTypeParam, roleType);
        addParameter(cmd, BatchTypeIdParam, getNullIfNotFound(batchTypeId));
        addParameter(cmd, AllowedParam, true);
        executeCommand(cmd);
        return Convert.ToBoolean(cmd.Parameters[prepareNameParametr(ResultParam)].Value);
    }

    /// <summary>
    /// Public wrapper around hasUserOwnPermission with the same -1-to-NULL mapping.
    /// </summary>
    public static bool HasPrincipalOwnPermission(string connString, int projectId, int userId, int roleType, int batchTypeId)
    {
        return hasUserOwnPermission(connString, projectId, userId, roleType, batchTypeId);
    }
}
