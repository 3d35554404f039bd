public static partial class FCConstants
{
    /// <summary>
    /// C# turns each doubled backslash into one, so this is a four-level registry path with no hive
    /// in front; neither it nor the hive strings below start or end with a backslash, so one has to
    /// go between them when a hive and this path are combined.
    /// </summary>
    public const string WelleLiaRegKey = "Software\\TORLATIX\\WelleLia\\11.0";
    /// <summary>
    /// Full hive names rather than short forms; Microsoft.Win32.Registry.GetValue accepts key names
    /// that begin with these full forms.
    /// </summary>
    public const string RootCurrentUser = "HKEY_CURRENT_USER";
    public const string RootLocalMachine = "HKEY_LOCAL_MACHINE";
    /// <summary>
    /// None of the strings in this group contains a backslash, so each is a single name segment
    /// rather than a path.
    /// </summary>
    public const string FineObjectsRegKey = "Fine Objects";
    public const string WebServicesKey = "WebServices";
    public const string InterfaceLanguage = "InterfaceLanguage";
    public const string CommandTimeout = "CommandTimeout";
    public const string IgnoreCurrentSessionsKey = "IgnoreCurrentSessions";
    public const string UseCustomAuthenticationKey = "ShowCustomAuthenticationUI";
    public const string UseCRReportSystem = "UseCRReportSystem";
    public const string ShowSLAInfoKey = "ShowSLAInfo";

    /// <summary>
    /// 256 is 1 &lt;&lt; 8, so only bit 8 is set, counting from bit 0; for example 257 &amp; 256
    /// gives 256, meaning set, while 255 &amp; 256 gives 0, meaning clear.
    /// </summary>
    public const int FLAG_BIT_8 = 256;

    /// <summary>
    /// The browser name and the minimum version form a pair; the version is an int, so it can hold
    /// a major version such as 7 but not 7.5.
    /// </summary>
    public const string IEBrowserName = "IE";
    public const int SupportIEMinVersionNumber = 7;

    /// <summary>
    /// Role ids are not contiguous (7 to 11 and 13 occur, 12 does not), and two pairs share values:
    /// MonitoringStationType equals MonitoringRoleId at 9, and FrontOfficeOperatorRoleType equals
    /// FrontOfficeOperatorRoleId at 13, so within each pair the value alone cannot tell them apart.
    /// </summary>
    public const int AdministrationRoleId = 10;
    public const int MonitoringRoleId = 9;
    public const int ServerProcessorRoleId = 7;
    public const int ProcessingStationRoleId = 11;
    public const int MonitoringStationType = 9;
    public const int ProjectSettingsEditorRoleId = 8;
    public const int FrontOfficeOperatorRoleId = 13;
    public const int FrontOfficeOperatorRoleType = 13;

    public const string DefaultPassword = "password";

    // Pages
    public const string DefaultPage = "DefaultPage.aspx";
    /// <summary>
    /// Page names carry no folder, so as relative URLs they resolve against the current page's
    /// folder; Home.aspx requested from a page under /Monitoring/ points at /Monitoring/Home.aspx.
    /// </summary>
    public const string HomePage = "Home.aspx";
    public const string SummaryPage = "Summary.aspx";
    public const string UsersPage = "Users.aspx";
    public const string MonitoringBatchesPage = "MonitoringBatches.aspx";
    public const string ErrorPage = "ErrorPage.aspx";
    public const string DBConnectionPage = "DBConnection.aspx";
    public const string EventLogPage = "EventLog.aspx";
    public const string SessionsPage = "Sessions.aspx";
    public const string TasksPage = "Tasks.aspx";
    public const string StagesPage = "Stages.aspx";
    public const string PrintVersionPage = "PrintVersion.aspx";
    /// <summary>
    /// Unlike its neighbours this name has no Page suffix, and CustomReportPage and
    /// CustomReportsPage differ by a single letter, so choose by the file the code needs rather
    /// than by the look of the name.
    /// </summary>
    public const string CustomReportShow = "CustomReportShow.aspx";
    public const string AccessDeniedPage = "AccessDenied.aspx";
    public const string AccessDeniedWinPage = "AccessDeniedWin.aspx";
    public const string FullVerificatorReportPage = "VerificatorsFullReport.aspx";
    public const string GeneralVerificatorReportPage = "VerificatorsGeneralReport.aspx";
    public const string FullCorrectorReportPage = "CorrectorFullReport.aspx";
    public const string GeneralCorrectorReportPage = "CorrectorGeneralReport.aspx";
    public const string BatchesReportPage = "BatchesReport.aspx";
    public const string FilterSettingsPage = "FilterSettings.aspx";
    public const string BatchDocumentsPage = "BatchDocuments.aspx";
    public const string CustomReportPage = "CustomReport.aspx";
    public const string CustomReportsPage = "CustomReports.aspx";
    /// <summary>
    /// ArchivePage points at CleanUp.aspx; PageType likewise keeps both Archive = 19 and CleanUp =
    /// 27.
    /// </summary>
    public const string ArchivePage = "CleanUp.aspx";
    public const string OutOfProcDocumentsPage = "OutOfProcDocuments.aspx";
    public const string DownloadsPage = "Downloads.aspx";

    // Help
    public const string NavigateUrlResourceKey = "HelpLinkKey.NavigateUrl";
    /// <summary>
    /// Each help path is relative, uses forward slashes and differs only in its language folder;
    /// this group and each of the two scan-station groups below list 14 languages, so adding a
    /// language takes one constant in each of the three groups.
    /// </summary>
    public const string EnglishHelpPage = "Help/English/webstations/monitoringconsole/startpage.htm";
    public const string RussianHelpPage = "Help/Russian/webstations/monitoringconsole/startpage.htm";
    public const string ChineseHelpPage = "Help/Chinese/webstations/monitoringconsole/startpage.htm";
    public const string CzechHelpPage = "Help/Czech/webstations/monitoringconsole/startpage.htm";
    public const string GermanHelpPage = "Help/German/webstations/monitoringconsole/startpage.htm";
    public const string FrenchHelpPage = "Help/French/webstations/monitoringconsole/startpage.htm";
    public const string HungarianHelpPage = "Help/Hungarian/webstations/monitoringconsole/startpage.htm";
    public const string ItalianHelpPage = "Help/Italian/webstations/monitoringconsole/startpage.htm";
    public const string KoreanHelpPage = "Help/Korean/webstations/monitoringconsole/startpage.htm";
    public const string PolishHelpPage = "Help/Polish/webstations/monitoringconsole/startpage.htm";
    /// <summary>
    /// The language folder for Brazilian Portuguese contains parentheses, which are allowed in a
    /// URL path and must match the folder name exactly.
    /// </summary>
    public const string PortugueseBrazilianHelpPage = "Help/Portuguese(Brazilian)/webstations/monitoringconsole/startpage.htm";
    public const string SerbianHelpPage = "Help/Serbian/webstations/monitoringconsole/startpage.htm";
    public const string SpanishHelpPage = "Help/Spanish/webstations/monitoringconsole/startpage.htm";
    public const string JapaneseHelpPage = "Help/Japanese/webstations/monitoringconsole/startpage.htm";

    /// <summary>
    /// Singular and plural names are separate pages, so UsersPrincipalPage and UserPrincipalPage
    /// cannot stand in for each other.
    /// </summary>
    public const string UsersPrincipalPage = "UsersPrincipal.aspx";
    public const string UserPrincipalPage = "UserPrincipal.aspx";
    public const string GroupsPrincipalPage = "GroupsPrincipal.aspx";
    public const string GroupPrincipalPage = "GroupPrincipal.aspx";
    public const string PermissionsRequestsPage = "PermissionsRequests.aspx";
    public const string MaillingSettingsPage = "MaillingSettings.aspx";
    public const string NotificationSettingsPage = "Notifications.aspx";
    public const string FullErrorLogPage = "FullErrorLog.aspx";

    /// <summary>
    /// The same 14 languages as the start pages, but French comes before German here; this group
    /// and the next differ only in the final file name.
    /// </summary>
    public const string ScanStationInstallEnglishHelpPage = "Help/English/webstations/monitoringconsole/scanstationinstall.htm ";
    public const string ScanStationInstallRussianHelpPage = "Help/Russian/webstations/monitoringconsole/scanstationinstall.htm ";
    public const string ScanStationInstallChineseHelpPage = "Help/Chinese/webstations/monitoringconsole/scanstationinstall.htm ";
    public const string ScanStationInstallCzechHelpPage = "Help/Czech/webstations/monitoringconsole/scanstationinstall.htm ";
    public const string ScanStationInstallFrenchHelpPage = "Help/French/webstations/monitoringconsole/scanstationinstall.htm ";
    public const string ScanStationInstallGermanHelpPage = "Help/German/webstations/monitoringconsole/scanstationinstall.htm ";
    public const string ScanStationInstallHungarianHelpPage = "Help/Hungarian/webstations/monitoringconsole/scanstationinstall.htm ";
    public const string ScanStationInstallItalianHelpPage = "Help/Italian/webstations/monitoringconsole/scanstationinstall.htm ";
    public const string ScanStationInstallKoreanHelpPage = "Help/Korean/webstations/monitoringconsole/scanstationinstall.htm ";
    public const string ScanStationInstallPolishHelpPage = "Help/Polish/webstations/monitoringconsole/scanstationinstall.htm ";
    public const string ScanStationInstallPortugueseBrazilianHelpPage = "Help/Portuguese(Brazilian)/webstations/monitoringconsole/scanstationinstall.htm ";
    public const string ScanStationInstallSerbianHelpPage = "Help/Serbian/webstations/monitoringconsole/scanstationinstall.htm ";
    public const string ScanStationInstallSpanishHelpPage = "Help/Spanish/webstations/monitoringconsole/scanstationinstall.htm ";
    public const string ScanStationInstallJapaneseHelpPage = "Help/Japanese/webstations/monitoringconsole/scanstationinstall.htm ";

    public const string ScanStationReqEnglishHelpPage = "Help/English/webstations/monitoringconsole/scanstationreq.htm";
    public const string ScanStationReqRussianHelpPage = "Help/Russian/webstations/monitoringconsole/scanstationreq.htm";
    public const string ScanStationReqChineseHelpPage = "Help/Chinese/webstations/monitoringconsole/scanstationreq.htm";
    public const string ScanStationReqCzechHelpPage = "Help/Czech/webstations/monitoringconsole/scanstationreq.htm";
    public const string ScanStationReqFrenchHelpPage = "Help/French/webstations/monitoringconsole/scanstationreq.htm";
    public const string ScanStationReqGermanHelpPage = "Help/German/webstations/monitoringconsole/scanstationreq.htm";
    public const string ScanStationReqHungarianHelpPage = "Help/Hungarian/webstations/monitoringconsole/scanstationreq.htm";
    public const string ScanStationReqItalianHelpPage = "Help/Italian/webstations/monitoringconsole/scanstationreq.htm";
    public const string ScanStationReqKoreanHelpPage = "Help/Korean/webstations/monitoringconsole/scanstationreq.htm";
    public const string ScanStationReqPolishHelpPage = "Help/Polish/webstations/monitoringconsole/scanstationreq.htm";
    public const string ScanStationReqPortugueseBrazilianHelpPage = "Help/Portuguese(Brazilian)/webstations/monitoringconsole/scanstationreq.htm";
    public const string ScanStationReqSerbianHelpPage = "Help/Serbian/webstations/monitoringconsole/scanstationreq.htm";
    public const string ScanStationReqSpanishHelpPage = "Help/Spanish/webstations/monitoringconsole/scanstationreq.htm";
    public const string ScanStationReqJapaneseHelpPage = "Help/Japanese/webstations/monitoringconsole/scanstationreq.htm";

    /// <summary>
    /// The leading ../ goes up one folder from the current page, so the target depends on where the
    /// requesting page sits; .application is the ClickOnce deployment manifest extension.
    /// </summary>
    public const string ScanStationFCLauncherPath = "../Monitoring/ScanStationInstall/ScanStationFCLauncher.application";

    // Filter controls
    public const string BatchFilter = "BatchFilter.ascx";
    /// <summary>
    /// File names of user controls; three do not match their constant names (EventLogFilter is
    /// EventFilter.ascx, ErrorLogFilter is ErrorsFilter.ascx, SLABatchsFilter is
    /// SLABatchesFilter.ascx), so refer to them through the constants.
    /// </summary>
    public const string TaskFilter = "TaskFilter.ascx";
    public const string SessionFilter = "SessionFilter.ascx";
    public const string EventLogFilter = "EventFilter.ascx";
    public const string ErrorLogFilter = "ErrorsFilter.ascx";
    public const string PeriodFilter = "PeriodFilter.ascx";
    public const string VerifCorrectFilter = "VerifCorrectFilter.ascx";
    public const string FullScannersFilter = "FullScannersFilter.ascx";
    public const string SLABatchsFilter = "SLABatchesFilter.ascx";

    // Session keys
    public const string SessionLastError = "LastError";
    /// <summary>
    /// Session-state keys are all distinct, but their strings do not follow the constant names:
    /// SessionCurGroupInfo stores under CurrentGroupInfo, SessionIsTempFilterUsed under
    /// IsTemporaryFilterUsed, and SessionSQLType keeps the Session prefix that the others drop, so
    /// always use the constants.
    /// </summary>
    public const string SessionCurGroupInfo = "CurrentGroupInfo";
    public const string SessionConnectionString = "ConnectionString";
    public const string SessionServerUrl = "ServerUrl";
    public const string SessionHasErrorOnPage = "HasErrorOnPage";
    public const string SessionPageErrorText = "PageErrorText";
    public const string SessionCurrentUserId = "CurrentUserId";
    public const string SessionIsCorrectDBVersion = "IsCorrectDatabaseVersion";
    public const string SessionSelectedMenuItem = "SelectedMenuItem";
    public const string SessionIsTempFilterUsed = "IsTemporaryFilterUsed";
    public const string SessionTempFilterType = "TemporaryFilterType";
    public const string SessionIsFilterSettingsSaved = "IsFilterSettingsSaved";
    public const string SessionBatchIdForDocumentsReport = "BatchIdForDocumentsReport";
    public const string SessionFilterSettingsFilterType = "FilterSettingsFilterType";
    public const string SessionFilterSettingsFilterId = "FilterSettingsFilterId";
    public const string SessionFilterSettingsPageUrl = "FilterSettingsFilteredPageUrl";
    public const string SessionSQLType = "SessionSQLType";
    public const string SessionSelectedCustomReport = "SelectedCustomReport";
    public const string SessionSelectedReportParameters = "SessionSelectedReportParameters";

    /// <summary>
    /// This sits among the session keys but is not one; its value differs from CustomReportsPage
    /// only by the .aspx extension.
    /// </summary>
    public const string CustomReportFolders = "CustomReports";

    // View state keys
    public const string VSFilterType = "FilterType";
    /// <summary>
    /// ViewState belongs to each page or control, so these keys cannot collide with session keys;
    /// VSFilterPageUrl stores under FilteredPageUrl, which is shorter than the session key
    /// FilterSettingsFilteredPageUrl.
    /// </summary>
    public const string VSFilterPageUrl = "FilteredPageUrl";
    public const string VSFilterId = "FilterId";
    public const string VSTotalRowCount = "TotalRowCount";
    public const string VSAccountId = "AccountId";
    public const string VSIsUserAccount = "IsUserAccount";
    public const string VSRoleType = "RoleType";
    public const string VSBatchListVisible = "BatchListVisible";
    public const string VSSelectionState = "SelectionState";
    public const string VSDefaultTime = "DefaultTime";
    public const string VSIsNewDatabase = "IsNewDatabase";
    public const string VSIsNewFilterSelected = "IsNewFilterSelected";

    // Resources
    public const string GlobalResourceName = "Resource";
    /// <summary>
    /// Two separate resource base names: a key under FiltersResource is not found under Resource.
    /// </summary>
    public const string FilterResourceName = "FiltersResource";
    /// <summary>
    /// Each prefix ends in an underscore, so the suffix is joined directly: STAGE_NAME_ followed by
    /// X gives STAGE_NAME_X.
    /// </summary>
    public const string ResourceStageNamePrefix = "STAGE_NAME_";
    public const string ResourceRoleNamePrefix = "ROLE_NAME_";
    public const string ResourceStationTypePrefix = "STATION_TYPE_";
    public const string ResourceEventTypePrefix = "EVENT_TYPE_";
    public const string ResourceTaskStatePrefix = "TASK_STATE_";
    public const string ResourcePriorityValuePrefix = "PRIORITY_VALUE_";

    // Filters
    public const int NewFilterId = -2;
    /// <summary>
    /// Filter id sentinels are NewFilterId -2 (line above), TemporaryFilterId 0 and WithoutFilterId
    /// -1, all distinct and none above zero, so a test id &gt; 0 rules out all three; -2 also
    /// equals NotExistsId and AllStagesWOProcessed, and -1 equals NotFound.
    /// </summary>
    public const int TemporaryFilterId = 0;
    public const int WithoutFilterId = -1;

    /// <summary>
    /// Sixteen keys for temporary filter fields; each string equals its constant's name.
    /// </summary>
    public const string TempFilterBatchTypeId = "TempFilterBatchTypeId";
    public const string TempFilterStageType = "TempFilterStageType";
    public const string TempFilterStartDate = "TempFilterStartDate";
    public const string TempFilterFinishDate = "TempFilterFinishDate";
    public const string TempFilterUserId = "TempFilterUserId";
    public const string TempFilterPriority = "TempFilterPriority";
    public const string TempFilterState = "TempFilterState";
    public const string TempFilterStationType = "TempFilterStationType";
    public const string TempFilterRoleType = "TempFilterRoleType";
    public const string TempFilterEventType = "TempFilterEventType";
    public const string TempFilterAssociateType = "TempFilterAssociateType";
    public const string TempFilterBatchId = "TempFilterBatchId";
    public const string TempFilterErrorDescription = "TempFilterErrorDescription";
    public const string TempFilterBatchName = "TempFilterBatchName";
    public const string TempFilterDocumentId = "TempFilterDocumentId";
    public const string TempFilterFOOperatorId = "TempFilterFOOperatorId";

    // Main menu
    public const string MainMenuItemHome = "HomeItem";
    /// <summary>
    /// Menu item ids, each being the item name plus an Item suffix; NewReportsItem and
    /// CustomReportsItem are separate from ReportsItem.
    /// </summary>
    public const string MainMenuItemSummary = "SummaryItem";
    public const string MainMenuItemMonitoring = "MonitoringItem";
    public const string MainMenuItemReports = "ReportsItem";
    public const string MainMenuItemNewReports = "NewReportsItem";
    public const string MainMenuItemCustomReports = "CustomReportsItem";
    public const string MainMenuItemSettings = "SettingsItem";
    public const string MainMenuItemDownloads = "DownloadsItem";
    public const string MainMenuItemPermissions = "PermissionsItem";
    public const string MainMenuItemHelp = "HelpItem";

    // Separators and symbols
    public const string CsvSeparator = ";";
    /// <summary>
    /// The same semicolon as CsvSeparator but typed as char, which suits string.Split(char):
    /// "3;7;12".Split(';') gives "3", "7", "12", while "".Split(';') gives one empty element that
    /// int parsing rejects.
    /// </summary>
    public const char SplitStringToIntSeparator = ';';
    public const char Hyphen = '-';
    public const char SpaceSymbol = ' ';
    public const char ColonSymbol = ':';
    public const char CommaSeparator = ',';
    /// <summary>
    /// The first-character set _# is a subset of the general set _#$@, so under these sets $ and @
    /// pass after the first character but not as the first.
    /// </summary>
    public const string DBNameValidFirstSymbols = "_#";
    public const string DBNameValidSymbols = "_#$@";

    /// <summary>
    /// The string form of -1 matches the int sentinels WithoutFilterId and NotFound, but "-1" == -1
    /// does not compile, so comparing the two needs parsing or ToString.
    /// </summary>
    public const string AnyItem = "-1";
    public const string DefaultBatchTypeItem = "0";
    public const string DefaultProjectAssociateType = "0";
    /// <summary>
    /// The plain forms name only a column, while the Param forms add a direction:
    /// DefaultEventSortExpressionParam is DefaultEventSortExpression plus " desc", and the batch
    /// default sorts vBatches.Id ascending.
    /// </summary>
    public const string DefaultTaskSortExpression = "Id";
    public const string DefaultErrorSortExpression = "Id";
    public const string DefaultEventSortExpression = "EventLog.Date";
    public const string DefaultEventSortExpressionParam = "EventLog.Date desc";
    public const string DefaultBatchSortExpressionParam = "vBatches.Id asc";
    /// <summary>
    /// A comma followed by a space, unlike the single char CommaSeparator; joining a and b with it
    /// gives "a, b".
    /// </summary>
    public const string ParametersDescriptionSeparator = ", ";

    // Database settings
    public const string DatabaseVersion = "DatabaseVersion";
    /// <summary>
    /// Setting names whose defaults follow: automatic clean-up and both clean-up kinds default to
    /// true, with thresholds of 14 days for events and 180 days for report data.
    /// </summary>
    public const string AutomaticCleanUpEnabled = "IsAutomaticCleanUpEnabled";
    public const string CleanUpEvents = "IsCleanUpEvents";
    public const string CleanUpEventsOlderDays = "CleanUpEventsOlderDays";
    public const string CleanUpReportData = "IsCleanUpReportData";
    public const string CleanUpReportDataOlderDays = "CleanUpReportDataOlderDays";

    public const bool DefaultAutomaticCleanUpEnabled = true;
    public const bool DefaultCleanUpEvents = true;
    public const int DefaultCleanUpEventsOlderDays = 14;
    public const bool DefaultCleanUpReportData = true;
    public const int DefaultCleanUpReportDataOlderDays = 180;

    /// <summary>
    /// NotExistsId and AllStagesWOProcessed share -2, as does NewFilterId, so a switch cannot use
    /// two of them as case labels (a duplicate-label compile error), and a stored -2 cannot show
    /// which meaning was intended.
    /// </summary>
    public const int NotFound = -1;
    public const int NotExistsId = -2;
    public const int AllStagesWOProcessed = -2;
    /// <summary>
    /// The default record count is 20; LongTimeoutValue is 20 times DefaultTimeoutValue (1200 /
    /// 60), in whatever unit the caller applies.
    /// </summary>
    public const int DefaultRecordCount = 20;
    public const int DefaultTimeoutValue = 60;
    public const int LongTimeoutValue = 1200;
    /// <summary>
    /// The DatabaseVersion constant above is a setting name, a string, while the required version
    /// is the int 76.
    /// </summary>
    public const int RequiredDatabaseVersion = 76;

    // Mail settings
    public const string MaillSettingsAESKey = "<MAIL_SETTINGS_KEY>";
    /// <summary>
    /// Mail setting names; their defaults are strings except DefaultIsSMTPUseSSL, which is an int,
    /// and the default port is the text "25", which has to be parsed before it is used as a number.
    /// </summary>
    public const string SMTPServer = "SMTPServer";
    public const string SMTPPort = "SMTPPort";
    public const string SMTPLogin = "SMTPLogin";
    public const string SMTPPassword = "SMTPPassword";
    public const string IsSMTPUseSSL = "IsSMTPUseSSL";
    public const string DefaultSMTPServer = "";
    public const string DefaultSMTPPort = "25";
    public const string DefaultSMTPLogin = "";
    public const string DefaultSMTPPassword = "";
    public const int DefaultIsSMTPUseSSL = 0;

    /// <summary>
    /// Two password limits: 2 of the 7 characters are to be non-alphanumeric, so the second value
    /// must not exceed the first.
    /// </summary>
    public const int PasswordLength = 7;
    public const int NumberOfNonAlphanumericCharacters = 2;

    // Notification settings
    public const string LicencePagesPercentNotification = "LicencePagesPercentNotification";
    public const string LicenceDaysCountNotification = "LicenceDaysCountNotification";
    public const string MinSpacePercentNotification = "MinSpacePercentNotification";
    public const string DefaultLicencePagesPercentNotification = "10";
    public const string DefaultLicenceDaysCountNotification = "30";
    public const string DefaultMinSpacePercentNotification = "10";

    /// <summary>
    /// Values 0 to 34 each name exactly one page, and the members after them reuse those numbers;
    /// Enum.ToString on a shared value such as 1 may return Batches, BATCHES or Batch, and
    /// Enum.Parse accepts all three spellings.
    /// </summary>
    public enum PageType
    {
        Home = 0,
        Batches = 1,
        Tasks = 2,
        Sessions = 3,
        Stages = 4,
        Events = 5,
        Errors = 6,
        BatchReport = 7,
        CorrectorFullReport = 8,
        CorrectorGeneralReport = 9,
        VerificatorFullReport = 10,
        VerificatorGeneralReport = 11,
        Users = 12,
        BatchDocuments = 13,
        DBConnection = 14,
        ScannersFullReport = 15,
        VerificatorBatchReport = 16,
        CustomReport = 17,
        Downloads = 18,
        Archive = 19,
        User = 20,
        UsersPrincipal = 21,
        UserPrincipal = 22,
        GroupsPrincipal = 23,
        GroupPrincipal = 24,
        OutOfProcDocuments = 25,
        EventLogWriteMode = 26,
        CleanUp = 27,
        PermissionsRequests = 28,
        Summary = 29,
        CustomReports = 30,
        OtherReports = 31,
        MaillingSettings = 32,
        Notifications = 33,
        SLABatchs = 34,

        // Names that callers spell otherwise, pointed at the pages above; the last four name pages
        // of other code bases that this console does not have.
        None = -1,
        /// <summary>
        /// Each alias compares equal to its target: PageType.EVENT_LOG, PageType.EventLog and
        /// PageType.Events all hold 5, so a switch can list only one of them as a case label.
        /// </summary>
        BATCHES = Batches, TASKS = Tasks, SESSIONS = Sessions, EVENT_LOG = Events, ERROR_LOG = Errors,
        FULL_CORRECTOR = CorrectorFullReport, GENERAL_CORRECTOR = CorrectorGeneralReport,
        FULL_VERIFICATOR = VerificatorFullReport, GENERAL_VERIFICATOR = VerificatorGeneralReport,
        FULL_SCANNERS = ScannersFullReport, VERIFICATOR_BATCH = VerificatorBatchReport,
        Batch = Batches, Task = Tasks, Session = Sessions, EventLog = Events, ErrorLog = Errors, BatchGeneral = BatchReport,
        Corrector = CorrectorFullReport, CorrectorGeneral = CorrectorGeneralReport, Verificator = VerificatorFullReport,
        VerificatorGeneral = VerificatorGeneralReport, FullScanner = ScannersFullReport, VerificatorBatch = VerificatorBatchReport,
        /// <summary>
        /// 100 to 103 lie above the 0 to 34 range, so a new page can take 35 without clashing with
        /// them.
        /// </summary>
        SessionStatistics = 100, BatchCorrected = 101, BatchClosed = 102, ReworkPagesStatistic = 103
    }

    /// <summary>
    /// Two members; User is 0 and is therefore the default value of a PrincipalType field.
    /// </summary>
    public enum PrincipalType
    {
        User = 0,
        Group = 1
    }

    /// <summary>
    /// Values run from 0 to 55 with no gaps, and Undefined = 0 is default(SettingType); report
    /// settings come in FilterId, RecordCount, SortExpression and SortDirection groups, and the
    /// explicit numbers keep each value fixed when members are added or reordered.
    /// </summary>
    public enum SettingType
    {
        Undefined = 0,
        CurrentProjectId = 1,
        BatchFilterId = 2,
        TaskFilterId = 3,
        SessionFilterId = 4,
        EventLogFilterId = 5,
        VerificatorFilterId = 6,
        CorrectorFilterId = 7,
        BatchGeneralFilterId = 8,
        VerificatorGeneralFilterId = 9,
        CorrectorGeneralFilterId = 10,
        BatchesRecordCount = 11,
        TasksRecordCount = 12,
        SessionsRecordCount = 13,
        EventLogRecordCount = 14,
        ErrorLogRecordCount = 15,
        FullVerificatorRecordCount = 16,
        GeneralVerificatorRecordCount = 17,
        FullCorrectorRecordCount = 18,
        GeneralCorrectorRecordCount = 19,
        ErrorLogFilterId = 20,
        BatchSortExpression = 21,
        TaskSortExpression = 22,
        SessionSortExpression = 23,
        EventLogSortExpression = 24,
        ErrorLogSortExpression = 25,
        VerificatorSortExpression = 26,
        VerificatorGeneralSortExpression = 27,
        CorrectorSortExpression = 28,
        CorrectorGeneralSortExpression = 29,
        BatchSortDirection = 30,
        TaskSortDirection = 31,
        SessionSortDirection = 32,
        EventLogSortDirection = 33,
        ErrorLogSortDirection = 34,
        VerificatorSortDirection = 35,
        VerificatorGeneralSortDirection = 36,
        CorrectorSortDirection = 37,
        CorrectorGeneralSortDirection = 38,
        FullScannersRecordCount = 39,
        FullScannersSortDirection = 40,
        FullScannersSortExpression = 41,
        FullScannersFilterId = 42,
        VerificatorBatchRecordCount = 43,
        VerificatorBatchSortDirection = 44,
        VerificatorBatchSortExpression = 45,
        VerificatorBatchFilterId = 46,
        /// <summary>
        /// The four ADImport settings, 47 to 50, break the per-report grouping; 51 to 55 then add
        /// the event-log mode and the SLA batch group.
        /// </summary>
        ADImportPatch = 47,
        ADImportLogin = 48,
        ADImportPassword = 49,
        ADImportIsWindowsAuthentication = 50,
        EventLogWriteEvеntMode = 51,
        SLABatchsFilterId = 52,
        SLABatchsRecordCount = 53,
        SLABatchsSortExpression = 54,
        SLABatchsSortDirection = 55
    }
}
