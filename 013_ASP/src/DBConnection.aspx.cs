/*
 * Drives a settings page that shows the configured database, lets a Windows administrator connect
 * to an existing MS SQL or Oracle database or create a new one, upgrades its schema from SQL
 * script files, and deletes projects stored in it. Three views inside mainView carry the flow: the
 * info view shows current settings and projects, the edit view collects server, database, login
 * and file storage values, and the upgrade view takes an uploaded script. Page_Load creates the
 * ApplicationServerHelper on each request and runs the access checks before any button handler,
 * and each action moves the page between views. Whether the edit view is creating or connecting is
 * kept in ViewState between postbacks, and a typed password is kept in session so it can be put
 * back into the password box before rendering.
 */
using System;
using System.Data;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Security.Principal;
using System.IO;

public partial class DBConnection : BasePage, System.Web.SessionState.IRequiresSessionState, IMonitoringPage
{
    #region Inner classes

    /// <summary>
    /// Login choices offered in loginTypesList; getSelectedLoginType casts the list item value back
    /// to this enum, so these numbers must stay equal to the values that fillLoginTypesList writes
    /// from these members.
    /// </summary>
    protected enum DBLoginType
    {
        WindowsAuthentication = 0,
        CustomLogin = 2
    }

    #endregion

    #region Constants

    /// <summary>
    /// Indexes for mainView.ActiveViewIndex, which picks a View by its position, so they must
    /// follow the order of the View controls inside mainView.
    /// </summary>
    private const int ViewSettingsIndex = 0;
    private const int EditSettingsIndex = 1;
    private const int UpgradeSettingsIndex = 2;

    /// <summary>
    /// Indexes for currentView: the empty view is shown when the helper reports no database, the
    /// current one when it reports one.
    /// </summary>
    private const int EmptySettingsIndex = 0;
    private const int CurrentSettingsIndex = 1;

    #endregion

    #region Controls

    /// <summary>
    /// Server controls declared in the page markup and bound to these fields by ID.
    /// </summary>
    protected Label Label3;
    protected Label Label6;
    protected View emptyView;
    protected Label Label7;
    protected Label Label8;
    protected Label Label9;
    protected Label lblSQLServer;
    protected Label lblDBName;
    protected LinkButton btnUpgradeToRequired;
    protected Label lblFileStorage;
    protected View settingsView;
    protected MultiView currentView;
    protected Button btnUpgrade;
    protected Button bntConnect;
    protected Button btnCreate;
    protected Label Label10;
    protected ListBox projectsList;
    protected Button btnRefreshProjects;
    protected Button btnDeleteProject;
    protected Label lblNoWinAdminInInfoView;
    protected View infoView;
    protected Label lblEditSettingsHeader;
    protected RadioButton rbtnMSSQL;
    protected RadioButton rbtnOracle;
    protected Label lblServerName;
    protected Label lblDBNamePrompt;
    protected Label lblAuthenticationHeader;
    protected Label Label1;
    protected Label lblUserName;
    protected Label lblPassword;
    protected TextBox txtSQLServer;
    protected RequiredFieldValidator ServerNameValidator;
    protected TextBox txtDBName;
    protected RequiredFieldValidator DBNameValidator;
    protected CustomValidator correctDBNameValidator;
    protected DropDownList loginTypesList;
    protected TextBox txtUserName;
    protected CustomValidator userNameValidator;
    protected TextBox txtPassword;
    protected CheckBox chkFileStorage;
    protected Label lblPath;
    protected TextBox txtFileStorage;
    protected RequiredFieldValidator fileStorageValidator;
    protected Button btnConfigure;
    protected Button btnCancel;
    protected Button btnTestConnection;
    protected Label lblNoWinAdminInEditView;
    protected CustomValidator sessionExistsValidator;
    protected View editView;
    protected Label lblUpgradeHeader;
    protected Label Label2;
    protected FileUpload fileUpload;
    protected Button btnSave;
    protected Button btnCancelUpgrade;
    protected Label lblNoWinAdminInUpgradeView;
    protected View upgradeView;
    protected MultiView mainView;

    #endregion

    /// <summary>
    /// Created anew in Page_Load on every request, so the handlers see settings read during that
    /// request; Upgrade, UpgradeToRequiredVersion and DeleteProject create their own instances
    /// instead.
    /// </summary>
    private ApplicationServerHelper _appServerHelper;

    #region Properties

    /// <summary>
    /// Set by ConnectDatabase and CreateDatabase and kept in ViewState so ConfigureServer, running
    /// on a later postback, knows which one opened the edit view; when nothing is stored yet it
    /// reads false, meaning connect to an existing database.
    /// </summary>
    private bool isNewDatabase
    {
        get
        {
            object thisValue = ViewState["IsNewDatabase"];
            if (thisValue != null)
                return (bool)thisValue;
            return false;
        }
        set { ViewState["IsNewDatabase"] = value; }
    }

    #endregion

    public void RefreshData()
    {
    }

    /// <summary>
    /// Fixed page type reported through IMonitoringPage.
    /// </summary>
    public FCConstants.PageType PageType
    {
        get { return FCConstants.PageType.DBConnection; }
    }

    public bool IsSortable
    {
        get { return false; }
    }

    #region Event Handlers

    protected void Page_Load(object sender, EventArgs e)
    {
        // Must run before any event handler, since the handlers and the helper methods below all
        // read this field.
        _appServerHelper = new ApplicationServerHelper();

        if (!IsPostBack)
        {
            Configuration.CurrentMenuItem = "SettingsItem";
        }

        string connString = Configuration.CurrentConnectionString;

        // The checks run on every request, postbacks included, so a button event cannot run for
        // a user who is not a Windows administrator of the database.
        if (!(HttpContext.Current.User.Identity is WindowsIdentity))
        {
            // Server.Transfer hands the request to the access-denied page and ends processing of
            // this one, so nothing after it runs for an identity that is not a Windows identity.
            Server.Transfer("AccessDeniedWin.aspx");
        }

        // The admin check needs a configured database and a working connection; when either is
        // missing, any Windows user gets past this point, so a first database can be set up.
        if (_appServerHelper.HasDatabase() && SqlDBManager.IsValidDBConnection(connString) && !SqlDBManager.HasAdminPermission(connString, Configuration.CurrentUserId))
        {
            Server.Transfer("AccessDeniedWin.aspx");
        }

        if (!IsPostBack)
        {
            // On the first request the info view is shown and any password kept in session from an
            // earlier visit is cleared.
            showInfoView();

            storedPassword = "";
        }
        else if (mainView.ActiveViewIndex == ViewSettingsIndex)
        {
            // On postbacks while the info view is active the labels are refilled from the helper,
            // so the version text and upgrade button follow the current database state.
            initControls();
        }

        showAdminWarningIfNeed();
        // Runs on every request so the database name field and its required validator match the
        // selected database type before validation and rendering.
        prepareSQLTypeControls();
    }

    protected void ConnectDatabase(object sender, EventArgs e)
    {
        // Opens the edit view for connecting; the flag is stored for ConfigureServer.
        showEditView(false);
        isNewDatabase = false;
    }

    protected void CreateDatabase(object sender, EventArgs e)
    {
        // Same as ConnectDatabase but marks the edit view as creating a new database, which also
        // shows the test connection button.
        showEditView(true);
        isNewDatabase = true;
    }

    protected void UpgradeDatabase(object sender, EventArgs e)
    {
        showUpgradeView();
    }

    protected void TestConnection(object sender, EventArgs e)
    {
        // Runs only when the page validators pass; under Windows authentication the login name and
        // password stay empty strings.
        if (IsValid)
        {
            string errorMessage = "";
            DBLoginType loginType = getSelectedLoginType();
            string loginName = "";
            string password = "";
            if (loginType == DBLoginType.CustomLogin)
            {
                loginName = txtUserName.Text;
                password = txtPassword.Text;
            }
            // Stored in session even when Windows authentication is chosen, so
            // txtPassword_PreRender puts the typed password back after this postback.
            storedPassword = txtPassword.Text;

            SqlDBManager.SupportedSQLType sqlType = rbtnOracle.Checked ? SqlDBManager.SupportedSQLType.Oracle :
                SqlDBManager.SupportedSQLType.MsSQL;

            // Three outcomes, each ending in one startup alert that also calls the client
            // selectLoginType function: success, failure under Windows authentication with an
            // added recommendation text, or failure under a custom login showing only the error.
            // All use the same script key, and each branch returns or is last, so only one is
            // registered per request.
            if (_appServerHelper.CheckServerConnection(sqlType, txtSQLServer.Text, loginName, password, out errorMessage))
            {
                ClientScript.RegisterStartupScript(Page.GetType(), "ShowTestConnectionSucceeded",
                                                   string.Format("<script type='text/javascript'>alert(\"{0}\");selectLoginType();</script>",
                                                       ResourceHelper.LoadResString("MSG_TESTCONNECTION_SUCCEEDED")));
                return;
            }

            if (loginType != DBLoginType.CustomLogin)
            {
                ClientScript.RegisterStartupScript(Page.GetType(), "ShowTestConnectionSucceeded",
                                                   string.Format("<script type='text/javascript'>alert(\"{0}\\n{1}\");selectLoginType()</script>",
                                                       errorMessage, ResourceHelper.LoadResString("MSG_AUTHENTICATION_RECOMMENDATION")));
                return;
            }

            ClientScript.RegisterStartupScript(Page.GetType(), "ShowTestConnectionSucceeded",
                                               string.Format("<script type='text/javascript'>alert(\"{0}\");selectLoginType()</script>", errorMessage));
        }
    }

    protected void ConfigureServer(object sender, EventArgs e)
    {
        // The file storage path validator is enabled here when storage is wanted and run by hand
        // so its result counts in Page.IsValid below.
        if (chkFileStorage.Checked)
        {
            fileStorageValidator.Enabled = true;
            fileStorageValidator.Validate();
        }
        if (!Page.IsValid)
        {
            return;
        }

        // The culture is read before the database and configuration steps and written back at the
        // end, so the user keeps the same culture whatever those steps set.
        string curculture = Configuration.CurrentCulture;
        
        // Login name and password come from getLoginName and getPassword, empty under Windows
        // authentication; the database type is Oracle when its radio button is checked and MS SQL
        // otherwise.
        _appServerHelper.ConfigureDataBase(
            txtDBName.Text.Trim(),
            txtSQLServer.Text.Trim(), getLoginName(), getPassword(), isNewDatabase,
            rbtnOracle.Checked ? SqlDBManager.SupportedSQLType.Oracle :
                SqlDBManager.SupportedSQLType.MsSQL);

        // An unchecked box passes an empty string instead of the typed path.
        string fileStorage = chkFileStorage.Checked ? txtFileStorage.Text.Trim() : string.Empty;
        _appServerHelper.ConfigureFileStorage(fileStorage);

        // The helper's resulting connection string and type become the current configuration, and
        // CheckDBConnection runs against it before any user records are written.
        Configuration.CurrentConnectionString = _appServerHelper.ConnectionString;
        Configuration.CurrentSQLType = _appServerHelper.SQLType;

        SqlDBManager.CheckDBConnection(Configuration.CurrentConnectionString);

        // For a new database the current Windows user is added as admin, with its password reset
        // to the hash of a fixed literal; cookie values, when present, then either add a second
        // user or replace that password.
        if (isNewDatabase)
        {
            SqlDBManager.AddAdminUser(User.Identity.Name, Configuration.CurrentConnectionString);
            SqlDBManager.ResetUserPassword(Configuration.CurrentConnectionString, User.Identity.Name, Utility.GetPasswordHash("password"));

            //Check for cookies data
            string cookieUserName = ApplicationServerHelper.GetUserNameFromCookies();
            string cookieUserPassword = ApplicationServerHelper.GetUserPasswordFromCookies();
            // A cookie user with a different name is added with the cookie password and global
            // permission for all actions; a cookie user equal to the Windows user instead gets the
            // fixed password changed to the cookie password, which matches because the old hash
            // passed is the one just set.
            if (!string.IsNullOrEmpty(cookieUserName))
            {
                if (!cookieUserName.Equals(User.Identity.Name, StringComparison.InvariantCultureIgnoreCase))
                {
                    int newUserId = SqlDBManager.AddUserWithPassword(Configuration.CurrentConnectionString, cookieUserName, Utility.GetPasswordHash(cookieUserPassword), "");
                    SqlDBManager.AddUserPermission(Configuration.CurrentConnectionString, (int)FCEnums.TPermWorkArea.waPermGlobal, newUserId, (int)FCEnums.TPermAction.paPermAllActions, -1);
                }
                else
                {
                    SqlDBManager.ChangeUserPassword(Configuration.CurrentConnectionString, User.Identity.Name, Utility.GetPasswordHash("password"), Utility.GetPasswordHash(cookieUserPassword));
                }
            }

            // With custom authentication and no cookie user the admin keeps the fixed password, so
            // a warning naming the Windows user is shown, its text passed through
            // PrepareTextForJavaScript.
            if (string.IsNullOrEmpty(cookieUserName) && Configuration.IsUseCustomAuthentication())
            {
                ClientScript.RegisterStartupScript(Page.GetType(), "ShowWarningResetAdminPassword",
                                                   string.Format("<script type='text/javascript'>alert(\"{0}\");</script>",
                                                       Utility.PrepareTextForJavaScript(string.Format(
                                                           ResourceHelper.LoadResString("MSG_WARNING_RESET_ADMIN_PASSWORD"),
                                                           User.Identity.Name))));
            }
            //Add account for process server
            SqlDBManager.AddProcessServerUser(ApplicationServerHelper.GetProcessServerAccountName(), Configuration.CurrentConnectionString);
        }

        // -1 clears the current project and user selection after switching the connection.
        Configuration.CurrentProjectId = -1;
        Configuration.CurrentUserId = -1;

        Configuration.CurrentCulture = curculture;

        // Runs before showInfoView, which reads DatabaseVersion and IsCorrectedDatabaseVersion to
        // build the version text.
        Configuration.CheckCorrectDatabaseVersion();

        showInfoView();
    }

    protected void Cancel(object sender, EventArgs e)
    {
        showInfoView();
    }

    protected void Upgrade(object sender, EventArgs e)
    {
        // Without an uploaded file nothing happens and the upgrade view stays open; otherwise the
        // file is saved under its client name in the system temporary folder, run as an upgrade
        // script, and deleted before the info view returns.
        if (fileUpload.HasFile)
        {
            string tmpFileName = Path.Combine(Path.GetTempPath(), fileUpload.FileName);
            fileUpload.SaveAs(tmpFileName);
            ApplicationServerHelper helper = new ApplicationServerHelper();
            helper.UpgradeDatabase(tmpFileName);
            File.Delete(tmpFileName);
            showInfoView();
        }
    }

    protected void UpgradeToRequiredVersion(object sender, EventArgs e)
    {
        ApplicationServerHelper helper = new ApplicationServerHelper();
        // Scripts are looked up in a folder named Server beside the page's folder: MapPath of "."
        // gives the page's physical folder and GetDirectoryName its parent.
        string scriptsFolder = Path.Combine(Path.GetDirectoryName(Server.MapPath(".")), "Server");

        // Walks versions upward to 76, always naming the script from the last version reached, so
        // a gap is bridged by a longer script. Example: from 73 with only Upgrade73to74 and
        // Upgrade74to76, step 74 runs the first, step 75 finds no Upgrade74to75 and moves on, and
        // step 76 runs Upgrade74to76.
        int currentVersion = Configuration.DatabaseVersion;
        for (int nextVersion = currentVersion+1; nextVersion <= 76; nextVersion ++)
        {
        	string scriptPath = Path.Combine(scriptsFolder, getStandardUpgradeScriptName(currentVersion, nextVersion));
        	if (File.Exists(scriptPath))
        	{
                helper.UpgradeDatabase(scriptPath);
                currentVersion = nextVersion;
            }
            else if (nextVersion == 76)
                break;
        }
        // Runs before showInfoView so the version shown there is read after the scripts have run.
        Configuration.CheckCorrectDatabaseVersion();

        showInfoView();
    }

    protected void CheckDBName(object source, ServerValidateEventArgs args)
    {
        // The first character must be a letter, underscore or hash sign and each following one a
        // letter, digit, _, #, $ or @; the first bad character goes into the error message.
        // Example: "1db" fails on '1', "db-1" fails on '-', "_db#1" passes.
        string dbName = args.Value.Trim();
        // Starts invalid so each early return leaves the field failed; only a complete scan sets
        // it valid.
        args.IsValid = false;
        if (!isValidSymbol(dbName[0], "_#") && !Char.IsLetter(dbName[0]))
        {
            correctDBNameValidator.ErrorMessage = String.Format(ResourceHelper.LoadResString("MSG_ERR_INVALID_CHARACTER_IN_DB_NAME"), dbName[0]);
            return;
        }

        for (int i = 1; i < dbName.Length; i++)
        {
            if (!isValidSymbol(dbName[i], "_#$@") && !Char.IsLetterOrDigit(dbName[i]))
            {
                correctDBNameValidator.ErrorMessage = String.Format(ResourceHelper.LoadResString("MSG_ERR_INVALID_CHARACTER_IN_DB_NAME"), dbName[i]);
                return;
            }
        }
        args.IsValid = true;
    }

    protected void CheckUserName(object source, ServerValidateEventArgs args)
    {
        DBLoginType loginType = getSelectedLoginType();
        // Only a custom login needs a name; a blank name fails and the name and password boxes are
        // enabled again so the user can fill them. Under Windows authentication args.IsValid keeps
        // its default of true.
        if (loginType == DBLoginType.CustomLogin)
        {
            string loginName = args.Value.Trim();

            if (String.IsNullOrEmpty(loginName))
            {
                args.IsValid = false;
                txtUserName.Enabled = true;
                txtPassword.Enabled = true;
            }
        }
    }

    protected void ValidateSessionExisting(object source, ServerValidateEventArgs args)
    {
        string connString = Configuration.CurrentConnectionString;
        // Passes without a check when there is no connection string, it is not a valid connection,
        // or the configuration says to ignore sessions; otherwise it fails while HasSession
        // reports a session for -1.
        if (String.IsNullOrEmpty(connString) ||
            !SqlDBManager.IsValidDBConnection(connString) ||
            Configuration.IsIgnoreCurrentSessions())
            return;
        args.IsValid = !SqlDBManager.HasSession(connString, -1);
    }

    private bool isValidSymbol(char symbol, string validSymbols)
    {
        // True when symbol occurs anywhere in validSymbols.
        return validSymbols.IndexOf(symbol) != -1;
    }

    #endregion

    #region Utility functions

    private DBLoginType getSelectedLoginType()
    {
        // An empty selection counts as Windows authentication; otherwise the value string, "0" or
        // "2", is converted and cast to the enum.
        string typeString = loginTypesList.SelectedValue;
        if (!string.IsNullOrEmpty(typeString))
        {
            return (DBLoginType)Convert.ToInt32(typeString);
        }
        return DBLoginType.WindowsAuthentication;
    }

    /// <summary>
    /// Under Windows authentication, and for any other value, no name is passed; a custom name is
    /// trimmed.
    /// </summary>
    private string getLoginName()
    {
        DBLoginType loginType = getSelectedLoginType();
        switch (loginType)
        {
            case DBLoginType.WindowsAuthentication:
                return String.Empty;
            case DBLoginType.CustomLogin:
                string loginName = txtUserName.Text.Trim();
                return loginName;
            default:
                return String.Empty;
        }
    }

    /// <summary>
    /// Same rule as getLoginName; the custom password is trimmed here, while TestConnection passes
    /// txtPassword.Text untrimmed.
    /// </summary>
    private string getPassword()
    {
        DBLoginType loginType = getSelectedLoginType();
        switch (loginType)
        {
            case DBLoginType.WindowsAuthentication:
                return String.Empty;
            case DBLoginType.CustomLogin:
                return txtPassword.Text.Trim();
            default:
                return String.Empty;
        }
    }

    //Initializes controls with parameters of the selected database
    private void initControls()
    {
        // Branches on mainView.ActiveViewIndex, so callers must set the view first: the edit
        // branch fills the inputs with the helper's server, database and file storage, and the
        // info branch fills the read-only labels.
        if (mainView.ActiveViewIndex == EditSettingsIndex)
        {
            chkFileStorage.Checked = _appServerHelper.HasFileStorage();
            txtFileStorage.Text = _appServerHelper.FileStorage;
            txtFileStorage.Enabled = chkFileStorage.Checked;

            txtSQLServer.Text = _appServerHelper.SqlServerName;
            txtDBName.Text = _appServerHelper.DatabaseName;
        }
        else if (mainView.ActiveViewIndex == ViewSettingsIndex)
        {
            lblSQLServer.Text = _appServerHelper.SqlServerName;

            string dbVersion = string.Empty;
            // The version text has three cases: -1 gives the unknown message, a version not marked
            // correct is shown beside the target 76, and otherwise only the version is shown; the
            // text is appended to the database name label.
            if (Configuration.DatabaseVersion == -1)
            {
                dbVersion = ResourceHelper.LoadResString("MSG_DATABASE_VERSION_UNKNOWN");
            }
            else if (!Configuration.IsCorrectedDatabaseVersion)
            {
                dbVersion = String.Format(ResourceHelper.LoadResString("MSG_DATABASE_VERSION_CURRENT_AND_REQUIRED"),
                    Configuration.DatabaseVersion, 76);
            }
            else
            {
                dbVersion = String.Format(ResourceHelper.LoadResString("MSG_DATABASE_VERSION"), Configuration.DatabaseVersion);
            }

            // For Oracle the label shows a user header and the helper's user instead of a database
            // name.
            if (_appServerHelper.SQLType == SqlDBManager.SupportedSQLType.Oracle)
            {
                lblDBName.Text = string.Format("{0} - {1}{2}", ResourceHelper.LoadResString("USER_DETAILS_HEADER_USER"),
                                               _appServerHelper.User, dbVersion);
            }
            else
            {
                lblDBName.Text = _appServerHelper.DatabaseName + dbVersion;
            }

            lblFileStorage.Text = _appServerHelper.HasFileStorage() ? _appServerHelper.FileStorage :
                (string)GetLocalResourceObject("FILE_STORAGE_NOT_CONFIGURED");

            showUpgradeButtonIfNeed();

            // The delete button asks for confirmation in the browser and stays disabled until
            // projectsList_SelectedIndexChanged enables it.
            string msgDelete = string.Format("if(!confirm('{0}')) return false;", ResourceHelper.LoadResString("MSG_DELETE_PROJECT_CONFIRM"));
            btnDeleteProject.OnClientClick = msgDelete;
            btnDeleteProject.Enabled = false;
        }
    }

    private void showUpgradeButtonIfNeed()
    {
        // Hidden when the version is unknown or already correct. Above the target 76 the button
        // shows a monitoring message and its client click returns false, so it does not post back.
        // Otherwise it is shown only when hasScriptsForUpgrade finds a script chain up to 76, the
        // same chain UpgradeToRequiredVersion runs.
        if (Configuration.DatabaseVersion == -1 || Configuration.IsCorrectedDatabaseVersion)
        {
            btnUpgradeToRequired.Visible = false;
            return;
        }

        btnUpgradeToRequired.Visible = true;
        if (IsMonitoringUpdateRequired(Configuration.DatabaseVersion, 76))
        {
            btnUpgradeToRequired.Text = string.Format(GetLocalResourceString("UPDATE_MONITORING_TO_REQUIRED.Text"),
                                                      76, Configuration.DatabaseVersion);
            btnUpgradeToRequired.OnClientClick = "return false;";
            return;
        }

        btnUpgradeToRequired.Text = GetLocalResourceString("UPDATE_TO_REQUIRED.Text");
        btnUpgradeToRequired.OnClientClick = "";
        string scriptsFolder = Path.Combine(Path.GetDirectoryName(Server.MapPath(".")), "Server");
        btnUpgradeToRequired.Visible = hasScriptsForUpgrade(Configuration.DatabaseVersion, 76, scriptsFolder);
    }

	/// <summary>
	/// Example: versions 74 and 75 give "Upgrade74to75.sql", or "Upgrade74to75_Oracle.sql" when the
	/// helper's type is Oracle.
	/// </summary>
	private string getStandardUpgradeScriptName(int curVersion, int reqVersion)
	{
		if (_appServerHelper.SQLType == SqlDBManager.SupportedSQLType.Oracle)
		{
			return string.Format("Upgrade{0}to{1}" + "_Oracle.sql", curVersion, reqVersion);
		}
		
		return string.Format("Upgrade{0}to{1}.sql", curVersion, reqVersion);
	}

    /// <summary>
    /// Example: a database at 77 with target 76 gives true; 75 or 76 gives false.
    /// </summary>
    private bool IsMonitoringUpdateRequired(int databaseVersion, int requiredVersion)
    {
        if (databaseVersion > requiredVersion)
            return true;
        return false;
    }

    /// <summary>
    /// Follows the same walk as UpgradeToRequiredVersion without running anything and fails only
    /// when no script leads from the last version reached to requiredVersion. Example: from 74 with
    /// Upgrade74to75 but no Upgrade75to76, the last step finds nothing and false is returned. A
    /// database already at or above requiredVersion skips the loop and gives true.
    /// </summary>
    private bool hasScriptsForUpgrade(int databaseVersion, int requiredVersion, string scriptPath)
    {
        int currentDBVersion = databaseVersion;
        for (int nextVersion = databaseVersion + 1; nextVersion <= requiredVersion; nextVersion++)
        {
        	string scriptName = getStandardUpgradeScriptName(currentDBVersion, nextVersion);
            if (File.Exists(Path.Combine(scriptPath, scriptName)))
            {
                currentDBVersion = nextVersion;
            }
            else if (nextVersion == requiredVersion)
            {
                return false;
            }
        }
        return true;
    }

    //Shows info view with parameters of the selected database
    private void showInfoView()
    {
        // The info view is always selected; its inner view depends on whether the helper finds a
        // configured database, and initControls is skipped when none is found.
        mainView.ActiveViewIndex = ViewSettingsIndex;
        currentView.ActiveViewIndex = !_appServerHelper.HasDatabase() ? EmptySettingsIndex : CurrentSettingsIndex;
        if (_appServerHelper.HasDatabase())
        {
            initControls();
        }
    }

    private void showEditView(bool isNewDatabase)
    {
        // Texts switch between creating and connecting; the test connection button is shown only
        // when creating.
        lblEditSettingsHeader.Text = isNewDatabase ?
            (string)GetLocalResourceObject("CREATION_DATABASE_HEADER") : (string)GetLocalResourceObject("CONNECT_EXISTING_DATABASE_HEADER");

        lblAuthenticationHeader.Text = isNewDatabase ?
            (string)GetLocalResourceObject("SERVER_AUTHENTICATION_HEADER") : (string)GetLocalResourceObject("DATABASE_AUTHENTICATION_HEADER");

        btnTestConnection.Visible = isNewDatabase;

        // The view index is set before initControls, which branches on it, and the login list is
        // refilled before updateControlsState reads its selection; after refilling, the first
        // item, Windows authentication, is the selection, so the name and password boxes start
        // disabled.
        mainView.ActiveViewIndex = EditSettingsIndex;
        fillLoginTypesList(isNewDatabase);
        initControls();
        updateControlsState();
    }

    private void showUpgradeView()
    {
        mainView.ActiveViewIndex = UpgradeSettingsIndex;
    }

    private void updateControlsState()
    {
        // The storage path box follows its check box, and the name and password controls are
        // enabled only for a custom login.
        txtFileStorage.Enabled = chkFileStorage.Checked;
        DBLoginType loginType = getSelectedLoginType();
        updateLoginPasswordControls(loginType == DBLoginType.CustomLogin);
    }

    private void updateLoginPasswordControls(bool isEnable)
    {
        lblUserName.Enabled = isEnable;
        txtUserName.Enabled = isEnable;
        lblPassword.Enabled = isEnable;
        txtPassword.Enabled = isEnable;
    }

    //Fills combobox with login types
    private void fillLoginTypesList(bool isNewDB)
    {
        // Items are cleared first so repeated calls do not add duplicates; each value is the enum
        // number as a string.
        loginTypesList.Items.Clear();
        string itemText = (string)GetLocalResourceObject("WIN_AUTHENTICATED_USER");
        int typeValue = (int)DBLoginType.WindowsAuthentication;
        ListItem item = new ListItem(itemText, typeValue.ToString());
        loginTypesList.Items.Add(item);

        itemText = (string)GetLocalResourceObject("CUSTOM_LOGIN");
        typeValue = (int)DBLoginType.CustomLogin;
        item = new ListItem(itemText, typeValue.ToString());
        loginTypesList.Items.Add(item);
    }

    private void fillProjectsList(string connString)
    {
        projectsList.Items.Clear();
        // Each project becomes an item with Name as text and Id as value, which DeleteProject and
        // projectsList_SelectedIndexChanged parse back with Convert.ToInt32;
        // MarkTestProjectInTable is applied to the table first.
        DataTable table = Utility.MarkTestProjectInTable(SqlDBManager.GetProjects(connString));

        foreach (DataRow row in table.Rows)
        {
            ListItem item = new ListItem(Convert.ToString(row["Name"]), Convert.ToString(SqlDBManager.ColumnToInt(row["Id"])));
            projectsList.Items.Add(item);
        }
        btnDeleteProject.Enabled = false;

        Utility.FillAllItemsToolTips(projectsList);
    }

    #endregion

    protected void RefreshProjects(object sender, EventArgs e)
    {
        // Without a connection string the list is left as it is and only the delete button is
        // disabled.
        if (!string.IsNullOrEmpty(Configuration.CurrentConnectionString))
        {
            fillProjectsList(Configuration.CurrentConnectionString);
        }
        else
        {
            btnDeleteProject.Enabled = false;
        }
    }

    protected void DeleteProject(object sender, EventArgs e)
    {
        int selectedIndex = projectsList.SelectedIndex;
        // Deletion happens only while HasSession reports no session for -1; if the deleted project
        // is the current one, the current project is cleared first. The list is reloaded either
        // way, which also disables the delete button.
        if (selectedIndex != -1)
        {
            int id = Convert.ToInt32(projectsList.Items[selectedIndex].Value);
            string connectionString = Configuration.CurrentConnectionString;

            if (!SqlDBManager.HasSession(connectionString, -1))
            {
                if (id == Configuration.CurrentProjectId)
                {
                    Configuration.CurrentProjectId = -1;
                }

                ApplicationServerHelper helper = new ApplicationServerHelper();
                helper.DeleteProject(id);
            }
            fillProjectsList(Configuration.CurrentConnectionString);
        }
    }

    protected void projectsList_SelectedIndexChanged(object sender, EventArgs e)
    {
        int selectedIndex = projectsList.SelectedIndex;
        // The delete button is enabled only when an item is selected and no session is reported,
        // the same check DeleteProject makes before deleting.
        if (selectedIndex != -1)
        {
            int id = Convert.ToInt32(projectsList.Items[selectedIndex].Value);
            string connectionString = Configuration.CurrentConnectionString;

            if (!SqlDBManager.HasSession(connectionString, -1))
            {
                btnDeleteProject.Enabled = true;
            }
            else
            {
                btnDeleteProject.Enabled = false;
            }
        }
        else
        {
            btnDeleteProject.Enabled = false;
        }
        Utility.FillAllItemsToolTips(projectsList);
    }

    protected void rbtnMSSQL_CheckedChanged(object sender, EventArgs e)
    {
        prepareSQLTypeControls();
    }

    private void prepareSQLTypeControls()
    {
        // The database name field and its required validator are used only for MS SQL; disabling
        // the validator for Oracle keeps the hidden field from failing validation.
        if (rbtnMSSQL.Checked)
        {
            lblDBNamePrompt.Visible = true;
            txtDBName.Visible = true;
            DBNameValidator.Enabled = true;
        }
        else
        {
            lblDBNamePrompt.Visible = false;
            txtDBName.Visible = false;
            DBNameValidator.Enabled = false;
        }
        updateControlsState();
    }

    private void showAdminWarningIfNeed()
    {
        // Starts true so any identity that is not a Windows identity in the built-in
        // Administrators role gets the warning, shown in all three views.
        bool showWarning = true;

        if (HttpContext.Current.User.Identity is WindowsIdentity)
        {
            WindowsPrincipal principal = new WindowsPrincipal((WindowsIdentity)HttpContext.Current.User.Identity);
            if (principal.IsInRole(WindowsBuiltInRole.Administrator))
                showWarning = false;
        }

        lblNoWinAdminInInfoView.Visible = showWarning;
        lblNoWinAdminInEditView.Visible = showWarning;
        lblNoWinAdminInUpgradeView.Visible = showWarning;
    }

    /// <summary>
    /// Kept in session under one key across requests; a missing value reads as an empty string.
    /// </summary>
    private string storedPassword
    {
        get
        {
            if (Session["DBConnectionPagePassword"] == null)
                return "";
            else
            return Session["DBConnectionPagePassword"].ToString();
        }
        set { Session["DBConnectionPagePassword"] = value; }
    }

    /// <summary>
    /// Runs before each render, so the password saved by TestConnection, or the empty value set on
    /// the first request, reaches the box.
    /// </summary>
    protected void txtPassword_PreRender(object sender, EventArgs e)
    {
        // An ASP.NET TextBox control (with TextMode="Password") does not allow you to pre-populate the password
        txtPassword.Text = storedPassword;

        // To fix this we need to do one little extra step - our page method needs to set a "value" attribute 
        // after rendering occurs.
       txtPassword.Attributes.Add("value", storedPassword);
    }
}
