/*
 * Runs the directory import dialog inside a modal popup. Handlers re-show the popup after each
 * postback they handle, and they share the search flag kept in ViewState. The import path is
 * btnSearch_Click, then usersSource_Selecting, then the grid. Next comes btnImport_Click, which
 * reads the checked rows and fetches each object again through findObject. It then calls
 * importUser or importGroup.
 */
using System;
using System.Data;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;

/// <summary>
/// Import of users and groups from the directory (ADHelper over LDAP) into the console's
/// database: a search by name mask, a grid of the found objects and the import of the checked
/// ones (a group with its users and, if asked, its subgroups). Raises ImportOkEvent after an
/// import so that the page refreshes its list.
/// </summary>
public class PrincipalImport : UserControl
{
    public delegate void ImportOkEventHandler(object sender);

    public event ImportOkEventHandler ImportOkEvent;

    protected Button hiddenTargetControlForModalPopup;
    protected Button lbtnSelect;
    protected UpdatePanel DialogBoxUpdatePanel;
    protected Label lblPopUpTitle;
    protected LinkButton lbtnClose;
    protected Label lblDomenSettings;
    protected Label lblDomen;
    protected TextBox txtDomen;
    protected Label lblLogin;
    protected TextBox txtLogin;
    protected Label lblPasswor;
    protected TextBox txtPassword;
    protected CheckBox chkIsCurrent;
    protected Label lblImportSetting;
    protected CheckBox chkIsGroupSearch;
    protected CheckBox chkIsUserImport;
    protected CheckBox chkIsSubGroupImport;
    protected Label lblName;
    protected TextBox txtName;
    protected Button btnSearch;
    protected HtmlImage imgIndicator;
    protected Label lblError;
    protected Label lblSacsess;
    protected GridView usersView;
    protected Button btnImport;
    protected Button btnPanelClose;
    protected UpdatePanel UP;
    protected Panel pnlGroupsList;
    protected AjaxControlToolkit.ModalPopupExtender ModalPopupExtender;
    protected ObjectDataSource usersSource;

    private const string SearchDoneKey = "PrincipalImportSearchDone";

    /// <summary>
    /// Kept in ViewState so it survives postbacks. A missing key reads as false.
    /// </summary>
    private bool isSearchDone
    {
        get { return ViewState[SearchDoneKey] != null && (bool)ViewState[SearchDoneKey]; }
        set { ViewState[SearchDoneKey] = value; }
    }

    protected void Page_Load(object sender, EventArgs e)
    {
        // Mono keys the data source's cache by the select parameters as declared, not by the values
        // usersSource_Selecting gives them, so the first (empty) result would answer every search.
        usersSource.EnableCaching = false;
        // On the first load, restores the path, login and Windows-auth flag that btnSearch_Click
        // saved. The password is never stored.
        if (!IsPostBack)
        {
            string connString = Configuration.CurrentConnectionString;
            txtDomen.Text = SqlDBManager.GetUserSetting(connString, Configuration.CurrentUserId, Configuration.GetSettingName(FCConstants.SettingType.ADImportPatch));
            txtLogin.Text = SqlDBManager.GetUserSetting(connString, Configuration.CurrentUserId, Configuration.GetSettingName(FCConstants.SettingType.ADImportLogin));
            // bool.TrueString is what Checked.ToString() writes in btnSearch_Click. Any other
            // stored value leaves the box unchecked.
            chkIsCurrent.Checked = SqlDBManager.GetUserSetting(connString, Configuration.CurrentUserId, Configuration.GetSettingName(FCConstants.SettingType.ADImportIsWindowsAuthentication)) == bool.TrueString;
            updateCredentialControls();
            updateImportOptions();
        }
        // Writing the text into the value attribute renders the entered password back into the
        // box, so later postbacks such as an import still send it.
        if (!string.IsNullOrEmpty(txtPassword.Text))
            txtPassword.Attributes["value"] = txtPassword.Text;
    }

    /// <summary>
    /// Clears the messages from an earlier use before opening the popup.
    /// </summary>
    protected void lbtnSelect_Click(object sender, EventArgs e)
    {
        lblError.Text = string.Empty;
        lblSacsess.Text = string.Empty;
        ModalPopupExtender.Show();
    }

    protected void lbtnClose_Click(object sender, EventArgs e)
    {
        ModalPopupExtender.Hide();
    }

    protected void btnPanelClose_Click(object sender, EventArgs e)
    {
        ModalPopupExtender.Hide();
    }

    /// <summary>
    /// Each handler re-shows the popup, because a postback would otherwise close it.
    /// </summary>
    protected void chkIsCurrent_CheckedChanged(object sender, EventArgs e)
    {
        updateCredentialControls();
        ModalPopupExtender.Show();
    }

    /// <summary>
    /// Resets the flag before rebinding, so the grid is bound with a null path instead of rerunning
    /// the old search for the other kind of object.
    /// </summary>
    protected void chkIsGroupSearch_CheckedChanged(object sender, EventArgs e)
    {
        updateImportOptions();
        isSearchDone = false;
        usersView.DataBind();
        ModalPopupExtender.Show();
    }

    protected void btnSearch_Click(object sender, EventArgs e)
    {
        lblError.Text = string.Empty;
        lblSacsess.Text = string.Empty;
        string connString = Configuration.CurrentConnectionString;
        // The settings are saved before the search runs, so they are kept even when the search
        // fails.
        SqlDBManager.SaveUserSetting(connString, Configuration.CurrentUserId, Configuration.GetSettingName(FCConstants.SettingType.ADImportPatch), txtDomen.Text.Trim());
        SqlDBManager.SaveUserSetting(connString, Configuration.CurrentUserId, Configuration.GetSettingName(FCConstants.SettingType.ADImportLogin), txtLogin.Text.Trim());
        SqlDBManager.SaveUserSetting(connString, Configuration.CurrentUserId, Configuration.GetSettingName(FCConstants.SettingType.ADImportIsWindowsAuthentication), chkIsCurrent.Checked.ToString());
        isSearchDone = true;
        // A new search starts on the first page.
        usersView.PageIndex = 0;
        try
        {
            usersView.DataBind();
        }
        catch (Exception err)
        {
            // After a failure the flag is reset, so later rebinds from sorting or paging pass a
            // null path instead of the failing one.
            isSearchDone = false;
            lblError.Text = System.Web.HttpUtility.HtmlEncode(err.Message);
        }
        btnImport.Enabled = usersView.Rows.Count > 0;
        ModalPopupExtender.Show();
    }

    /// <summary>
    /// Only the rows of the grid's current page are read. If an exception occurs, the loop stops,
    /// but the count so far is still shown and ImportOkEvent still fires when it is above zero.
    /// </summary>
    protected void btnImport_Click(object sender, EventArgs e)
    {
        lblError.Text = string.Empty;
        string connString = Configuration.CurrentConnectionString;
        int count = 0;
        try
        {
            using (ADHelper helper = new ADHelper())
            {
                foreach (GridViewRow row in usersView.Rows)
                {
                    CheckBox chk = (CheckBox)row.FindControl("chkImport");
                    if (chk == null || !chk.Checked)
                        continue;
                    // The data key is the identifier that findObject looks up in the directory
                    // result.
                    string sid = Convert.ToString(usersView.DataKeys[row.RowIndex].Value);
                    // The directory is queried again for each checked row. A row that is no longer
                    // found is skipped and not counted.
                    DataRow item = findObject(helper, sid);
                    if (item == null)
                        continue;
                    if (chkIsGroupSearch.Checked)
                        importGroup(helper, connString, item, chkIsSubGroupImport.Checked);
                    else
                        importUser(connString, item);
                    count++;
                }
            }
        }
        catch (Exception err)
        {
            lblError.Text = System.Web.HttpUtility.HtmlEncode(err.Message);
        }
        // The message is shown even after an error and reports how many objects were imported
        // before it.
        lblSacsess.Text = string.Format("{0}: {1}", GetLocalResourceObject("IMPORT_RUN_BTN.Text"), count);
        usersView.DataBind();
        ModalPopupExtender.Show();
        if (count > 0 && ImportOkEvent != null)
            ImportOkEvent(this);
    }

    protected void usersSource_Selecting(object sender, ObjectDataSourceSelectingEventArgs e)
    {
        // Until a search has been done, the path passed to the select method is null. With Windows
        // authentication checked, the login and password are null and IsImpersonation is true.
        e.InputParameters["LDAPPath"] = isSearchDone ? txtDomen.Text.Trim() : null;
        e.InputParameters["LoginToAD"] = chkIsCurrent.Checked ? null : txtLogin.Text.Trim();
        e.InputParameters["PasswordToAD"] = chkIsCurrent.Checked ? null : txtPassword.Text;
        e.InputParameters["IsImpersonation"] = chkIsCurrent.Checked;
        e.InputParameters["NameMask"] = txtName.Text.Trim();
        e.InputParameters["IsGroup"] = chkIsGroupSearch.Checked;
    }

    protected void usersView_Sorting(object sender, GridViewSortEventArgs e)
    {
        ModalPopupExtender.Show();
    }

    protected void usersView_Sorted(object sender, EventArgs e)
    {
        ModalPopupExtender.Show();
    }

    protected void usersView_PageIndexChanging(object sender, GridViewPageEventArgs e)
    {
        ModalPopupExtender.Show();
    }

    /// <summary>
    /// DataItem is only set while the grid is being bound, not when rows are rebuilt from view
    /// state, so the disable check runs only during a bind.
    /// </summary>
    protected void RowCreated(object sender, GridViewRowEventArgs e)
    {
        if (e.Row.RowType == DataControlRowType.Header)
        {
            CheckBox all = (CheckBox)e.Row.FindControl("chkImportSelectAll");
            if (all != null)
                all.Attributes["onclick"] = "checkImportAll(this);";
        }
        else if (e.Row.RowType == DataControlRowType.DataRow)
        {
            DataRowView data = e.Row.DataItem as DataRowView;
            CheckBox chk = (CheckBox)e.Row.FindControl("chkImport");
            // In user mode, a row whose IsExists is true cannot be checked. Group rows stay
            // checkable.
            if (data != null && chk != null && !chkIsGroupSearch.Checked && data["IsExists"] is bool && (bool)data["IsExists"])
                chk.Enabled = false;
        }
    }

    private DataRow findObject(ADHelper helper, string sid)
    {
        DataTable found = getObjects(helper, txtName.Text.Trim(), chkIsGroupSearch.Checked, null);
        // Rows.Find searches by the table's primary key, so this works only if the returned table
        // is keyed by the same value the grid uses as its data key.
        return found.Rows.Find(sid);
    }

    /// <summary>
    /// A non-null inGroupSid asks for the members of that group. The last argument follows from it.
    /// </summary>
    private DataTable getObjects(ADHelper helper, string mask, bool isGroup, string inGroupSid)
    {
        return helper.GetObjects(txtDomen.Text.Trim(),
            chkIsCurrent.Checked ? null : txtLogin.Text.Trim(),
            chkIsCurrent.Checked ? null : txtPassword.Text,
            chkIsCurrent.Checked, mask, isGroup, inGroupSid, inGroupSid != null);
    }

    /// <summary>
    /// Get-or-add: -1 from GetUser means the user is absent. Either the existing id or the new id
    /// is returned, so a user already present is not added twice.
    /// </summary>
    private int importUser(string connString, DataRow item)
    {
        string name = Convert.ToString(item["Name"]);
        int id = SqlDBManager.GetUser(name, connString);
        if (id == -1)
            id = SqlDBManager.AddUser(connString, name, Convert.ToString(item["FullName"]), Convert.ToString(item["Email"]));
        return id;
    }

    /// <summary>
    /// Get-or-add as in importUser, then member import. Example: a group A holding subgroup B,
    /// which holds user u, with both boxes checked. A is found or added, and A's users are added to
    /// A. B is then imported the same way, so u joins B. Last, B is added to A.
    /// </summary>
    private int importGroup(ADHelper helper, string connString, DataRow item, bool withSubGroups)
    {
        string name = Convert.ToString(item["Name"]);
        int groupId = SqlDBManager.GetGroup(connString, name, -1);
        if (groupId == -1)
            groupId = SqlDBManager.AddGroup(connString, name, Convert.ToString(item["FullName"]));

        string sid = Convert.ToString(item["Sid"]);
        if (chkIsUserImport.Checked)
        {
            foreach (DataRow user in getObjects(helper, string.Empty, false, sid).Rows)
                SqlDBManager.AddPrincipalToGroup(connString, groupId, importUser(connString, user));
        }
        if (withSubGroups)
        {
            // The recursion always passes true, so once asked, subgroups are followed at every
            // depth.
            foreach (DataRow subGroup in getObjects(helper, string.Empty, true, sid).Rows)
                SqlDBManager.AddPrincipalToGroup(connString, groupId, importGroup(helper, connString, subGroup, true));
        }
        return groupId;
    }

    private void updateCredentialControls()
    {
        txtLogin.Enabled = !chkIsCurrent.Checked;
        txtPassword.Enabled = !chkIsCurrent.Checked;
    }

    /// <summary>
    /// The user and subgroup options only apply to group imports.
    /// </summary>
    private void updateImportOptions()
    {
        chkIsUserImport.Enabled = chkIsGroupSearch.Checked;
        chkIsSubGroupImport.Enabled = chkIsGroupSearch.Checked;
    }
}
