/*
 * Serves the admin page that creates or edits one user, covering name, full name, email, group
 * membership, per-role permissions and password reset. Page_Load reads the user id, role type and
 * return-page flag from the query string on every request, sends non-admins away, and fills the
 * form through loadData only on the first load. Save writes the user row, then the group list,
 * then walks the role tree held by the Roles selector and adds or deletes each permission whose
 * checked state differs from the stored one. A new or reset password is random and mailed only
 * when custom authentication is on and an SMTP server setting is stored; otherwise it is the hash
 * of a fixed literal.
 */
using System;
using System.Collections.Generic;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using System.Data;
using System.Text.RegularExpressions;
using System.Web.Security;

public partial class UserPrincipal : BasePage, System.Web.SessionState.IRequiresSessionState, IMonitoringPage
{
    /// <summary>
    /// Zero means a new user, because Page_Load leaves it at 0 when the query string has no Id, and
    /// Save branches on that value.
    /// </summary>
    private int id;
    private int roleType;
    /// <summary>
    /// Only the presence of fromRq matters, not its value, and it picks which list page Save and
    /// Cancel redirect to.
    /// </summary>
    private bool isFromRequestsPage;

    protected new System.Web.Profile.DefaultProfile Profile { get { return (System.Web.Profile.DefaultProfile)this.Context.Profile; } }
    protected ASP.global_asax ApplicationInstance {get {return (ASP.global_asax)Context.ApplicationInstance;}}
	
    public void RefreshData()
    {
    }

    public FCConstants.PageType PageType
    {
        get { return FCConstants.PageType.User; }
    }

    public bool IsSortable
    {
        get { return false; }
    }

    /// <summary>
    /// These fields are not kept in view state, so they are parsed again from the query string on
    /// every request, postbacks included, before any event handler uses them.
    /// </summary>
    protected void Page_Load(object sender, EventArgs e)
	{
		if (Request["Id"] != null)
		{
			// int.Parse throws on a non-numeric Id, so a malformed link fails here and not later.
			id = int.Parse(Request["Id"].ToString());
		}
        if (Request["rt"] != null)
        {
            roleType = int.Parse(Request["rt"].ToString());
        }
        if (Request["fromRq"] != null)
        {
            isFromRequestsPage = true;
        }

		// The admin check runs on every request, postbacks included, so a save cannot run for a
		// user without admin rights.
		if (!SqlDBManager.HasAdminPermission(Configuration.CurrentConnectionString,
            Configuration.CurrentUserId))
		{
			// Server.Transfer ends the current page's execution, so nothing after this runs for a
			// user without admin rights.
			Server.Transfer("AccessDenied.aspx");
		}

		if (!Page.IsPostBack)
		{
			loadData();			
		}
	}

    /// <summary>
    /// Passes the new group ids to the roles selector, which keeps the permissions view in step
    /// with the groups picked in the Groups control.
    /// </summary>
    protected void Groups_GroupsListChange(object sender, int[] newGorupIds)
    {
        //	Update roles list
        Roles.ChangePrincipalGroups(newGorupIds);
    }

    #region Helpers

	/// <summary>
	/// Runs only on the first load, so the control values it sets are carried across postbacks by
	/// the controls themselves.
	/// </summary>
	private void loadData()
	{
        //if true were made Email required
        //if false CustomAuthentication was removed and email must not be required
        //when True was changed to False and it goes to this page, email must be not required 
        bool customAuth = Configuration.IsUseCustomAuthentication();

        if (id != 0)
        {
            DataTable dt = SqlDBManager.GetUsers(Configuration.CurrentConnectionString, id);

            // An Id with no matching user is transferred to the user list, and since the transfer
            // ends the page, Rows[0] below is never read on an empty table.
            if (dt.Rows.Count == 0)
            {
                Server.Transfer("UsersPrincipal.aspx");
            }

            btnResetPassword.Visible = true;
            // The confirm text depends on whether a reset mails a generated password, which
            // happens only with custom authentication and a stored SMTP server, matching
            // btnResetPassword_Click.
            if (!customAuth)
            {
                btnResetPassword.Attributes.Add("onclick",
                    string.Format("return confirm('{0}');", GetLocalResourceString("MSG_RESET_PASSWORD_CONFIRM.Text")));
            }
            else
            {
                //custom authentication. check if smtp server settings are configured..
                //if they are present email should be sent else use the default password text
                if (isSMTPServerConfigured())
                {
                    //configured
                    btnResetPassword.Attributes.Add("onclick",
                        string.Format("return confirm('{0}');", GetLocalResourceString("MSG_RESET_PASSWORD_CONFIRM_AU.Text")));
                    
                }
                else
                {
                    //no smpt - use sample text
                    btnResetPassword.Attributes.Add("onclick",
                                            string.Format("return confirm('{0}');", GetLocalResourceString("MSG_RESET_PASSWORD_CONFIRM.Text")));

                }
                
            }

            txtUserName.Text = dt.Rows[0]["Name"].ToString();
			// The formatted title is HTML-encoded because it contains the stored user name.
			lblTitle.Text = HttpUtility.HtmlEncode(string.Format(ResourceHelper.LoadResString("MSG_USER_LABEL"), txtUserName.Text));
            // An admin editing their own account cannot change their own user name.
            txtUserName.Enabled = !(Configuration.CurrentUserId == id);
			lblTitle.Enabled = !(Configuration.CurrentUserId == id);


			if (dt.Rows[0]["FullName"] != null)
				txtFullName.Text = dt.Rows[0]["FullName"].ToString();

            if (dt.Rows[0]["Email"] != null)
            {
                txtEmail.Text = dt.Rows[0]["Email"].ToString();
            }

			Groups.PrincipalId = id;
            Roles.PrincipalId = id;
            Roles.SelectedRoleType = roleType;
        }


        userNameValidator.ErrorMessage = ResourceHelper.LoadResString("USER_DETAILS_USER_NAME_REQUIRED");
        uniqueNameValidator.ErrorMessage = ResourceHelper.LoadResString("USER_DETAILS_USER_NAME_NOT_UNIQUE");

        emailValidator.ErrorMessage = GetLocalResourceString("USER_DETAILS_USER_EMAIL_REQUIRED");
        correctEmailValidator.ErrorMessage = GetLocalResourceString("USER_DETAILS_USER_EMAIL_IS_BAD");

        // Email is required and format-checked only under custom authentication, where a generated
        // password can be mailed to it.
        emailValidator.Enabled = customAuth;
        correctEmailValidator.Enabled = customAuth;
	}

    /// <summary>
    /// Validators report IsValid after page validation, so any failing one stops the save before
    /// anything is written.
    /// </summary>
    protected void Save(object sender, EventArgs e)
    {
        //	Validation
        if (!uniqueNameValidator.IsValid || !userNameValidator.IsValid)
            return;
        if (!emailValidator.IsValid || !correctEmailValidator.IsValid)
            return;

        //	Add\Update user
        int newUserId = 0;
        string pw;
        if (id == 0)
        {
            // The new row's id is kept because the password reset mail, group update and
            // permission sync below all need it.
            newUserId = SqlDBManager.AddUser(
                Configuration.CurrentConnectionString, txtUserName.Text, txtFullName.Text, txtEmail.Text);
            if (Configuration.IsUseCustomAuthentication())
            {
                if (isSMTPServerConfigured())
                {
                    // GeneratePassword(7, 2) yields a 7-character password with at least 2
                    // non-alphanumeric characters; only its hash is stored and the plain text goes
                    // to the mail helper.
                    pw = System.Web.Security.Membership.GeneratePassword(7, 2);
                    //hash generated password
                    SqlDBManager.ResetUserPassword(Configuration.CurrentConnectionString, txtUserName.Text, Utility.GetPasswordHash(pw));
                    //send clear text password back to the user in an email message
                    MailSenderHelper.SendResetPasswordNotification(newUserId, pw);
                }
                else
                {
                    //new reset password
                    SqlDBManager.ResetUserPassword(Configuration.CurrentConnectionString, txtUserName.Text, Utility.GetPasswordHash("password"));
                }
            }
            else
            {
                //new reset password
                SqlDBManager.ResetUserPassword(Configuration.CurrentConnectionString, txtUserName.Text, Utility.GetPasswordHash("password"));
            }
        }
        else
        {
            SqlDBManager.UpdateUser(Configuration.CurrentConnectionString, id, txtUserName.Text, txtFullName.Text,
                                    txtEmail.Text);
            newUserId = id;
        }



        //	Update user-groups assigment
        ListItemCollection items = new ListItemCollection();
        foreach (DataRow dr in Groups.GroupsList.Rows)
        {
            items.Add(new ListItem("", dr["Id"].ToString()));
        }
        // Each group becomes a ListItem whose value is the group Id and whose text is empty, since
        // only the value is passed on.
        SqlDBManager.UpdateGroupsForUser(
            Configuration.CurrentConnectionString, 0, newUserId, items);

        //	Update Assigments
        DataTable treeViewItems = SqlDBManager.GetAllRoles(Configuration.CurrentConnectionString);
        treeViewItems.PrimaryKey = new DataColumn[] { treeViewItems.Columns["Id"] };
        // The role with Id 11 is taken out of the table before the loop, so no permissions are
        // synced for it here.
        treeViewItems.Rows.Remove(treeViewItems.Rows.Find(11));

        // Called before Roles.TabItems is read in the loop below.
        Roles.StoreUIChanges();

        for (int k = 0; k < treeViewItems.Rows.Count; ++k)
        {
            int roleType = System.Convert.ToInt32(treeViewItems.Rows[k]["Type"]);
            int roleId = System.Convert.ToInt32(treeViewItems.Rows[k]["Id"]);

            // Role types with no stored tab items in the selector are skipped entirely.
            if (!Roles.TabItems.ContainsKey(roleId))
                continue;

            TVStoredNode[] currentNodeList = Roles.TabItems[roleId];

            for (int nLst = 0; nLst < currentNodeList.Length; ++nLst)
            {
                TVStoredNode item = currentNodeList[nLst];

                //	Folder
                switch (roleType)
                {
                    case (int)FCConstants.SCRole.Folder:
                    case (int)FCConstants.SCRole.Report:
                    case (int)FCConstants.SCRole.Item:
                        // For these role types the permission is a single one per user and type,
                        // with -1 for both the item and sub-item ids; a write happens only when
                        // the checkbox state differs from the stored permission. With a disabled
                        // checkbox the switch breaks and control goes on to the checks below.
                        if (item.IsCheckBoxEnabled)
                        {
                            if (item.IsChecked == SqlDBManager.HasPrincipalOwnPermission(
                                Configuration.CurrentConnectionString,
                                -1, newUserId, roleType, -1))
                            {
                                continue;
                            }

                            if (item.IsChecked)
                            {
                                SqlDBManager.AddUserPermission(
                                    Configuration.CurrentConnectionString, -1, newUserId, roleType, -1);
                            }
                            else
                            {
                                SqlDBManager.DeleteUserPermission(
                                    Configuration.CurrentConnectionString, -1, newUserId, roleType, -1);
                            }
                            continue;
                        }
                        break;
                }

                //	DataSource
                if (roleType == (int)FCConstants.SCRole.DataSource && item.IsCheckBoxEnabled)
                {
                    if (item.IsChecked != SqlDBManager.HasPrincipalOwnPermission(
                        Configuration.CurrentConnectionString,
                        item.Id, newUserId, roleType, -1))
                    {
                        if (item.IsChecked)
                        {
                            SqlDBManager.AddUserPermission(Configuration.CurrentConnectionString, item.Id,
                                newUserId, roleType, -1);
                        }
                        else
                        {
                            SqlDBManager.DeleteUserPermission(Configuration.CurrentConnectionString, item.Id,
                                newUserId, roleType, -1);
                        }
                    }
                    continue;
                }
                //	DataItem
                TVStoredNode[] currentSubCategoryList = item.BatchTypes;
                for (int subLst = 0; subLst < currentSubCategoryList.Length; ++subLst)
                {
                    TVStoredNode subItem = currentSubCategoryList[subLst];
                    int itemId = item.Id;
                    if (subItem.IsCheckBoxEnabled &&
                        subItem.IsChecked != SqlDBManager.HasPrincipalOwnPermission(
                        Configuration.CurrentConnectionString,
                        itemId, newUserId, roleType, subItem.Id))
                    {
                        if (subItem.IsChecked)
                        {
                            SqlDBManager.AddUserPermission(Configuration.CurrentConnectionString, itemId,
                                newUserId, roleType, subItem.Id);
                        }
                        else
                        {
                            SqlDBManager.DeleteUserPermission(Configuration.CurrentConnectionString, itemId,
                                newUserId, roleType, subItem.Id);
                        }
                    }
                }
            }
        }

        if (isFromRequestsPage)
        {
            // Response.Redirect ends the response, so the second redirect runs only when the page
            // was not opened from the requests page.
            Response.Redirect("PermissionsRequests.aspx");
        }
        Response.Redirect("UsersPrincipal.aspx");
    }

    protected void Cancel(object sender, EventArgs e)
    {
        if (isFromRequestsPage)
        {
            Response.Redirect("PermissionsRequests.aspx");
        }
        Response.Redirect("UsersPrincipal.aspx");
    }


    protected void UniqueNameValidate(object source, ServerValidateEventArgs args)
    {
        string userName = args.Value.Trim();

        int userId = SqlDBManager.GetUser(userName, Configuration.CurrentConnectionString);
        // A name is valid when no user has it (GetUser returns -1) or when it belongs to the user
        // being edited. Editing id 5, a name owned by 5 passes and one owned by 8 fails; a new
        // user (id 0) passes only with an unused name.
        args.IsValid = (userId != -1) ? id == userId : true;
    }

    protected void СorrectEmailValidate(object source, ServerValidateEventArgs args)
    {
        string email = args.Value.Trim();

        args.IsValid = Regex.IsMatch(email,
            @"^[a-zA-Z0-9]([a-zA-Z0-9_\.\-]*[a-zA-Z0-9])?@[a-zA-Z0-9][a-zA-Z0-9_\.\-]*[a-zA-Z]$");

    }
    #endregion

    protected void btnResetPassword_Click(object sender, EventArgs e)
    {
        // The user is found again by the name in the text box, and nothing is reset unless a
        // positive id comes back.
        int newId = SqlDBManager.GetUser(txtUserName.Text, Configuration.CurrentConnectionString);
        if (newId > 0)
        {
            if (Configuration.IsUseCustomAuthentication())
            {
                if (isSMTPServerConfigured())
                {
                    string pw = Membership.GeneratePassword(7, 2); ;
                    //hash generated password
                    SqlDBManager.ResetUserPassword(Configuration.CurrentConnectionString, txtUserName.Text, Utility.GetPasswordHash(pw));
                    //send clear text password back to the user in an email message
                    MailSenderHelper.SendResetPasswordNotification(newId, pw);
                }
                else
                {
                    SqlDBManager.ResetUserPassword(Configuration.CurrentConnectionString, txtUserName.Text, Utility.GetPasswordHash("password"));
                }
            }
            else
            {
                SqlDBManager.ResetUserPassword(Configuration.CurrentConnectionString, txtUserName.Text, Utility.GetPasswordHash("password"));
            }
        }
    }


    /// <summary>
    /// The SMTP server counts as configured only when the SMTPServer setting stored for principal
    /// -1 is neither null nor empty.
    /// </summary>
    private bool isSMTPServerConfigured()
    {
        string serverName = getMaillingSettingOrDefault("SMTPServer", "");

        return !String.IsNullOrEmpty(serverName);
    }

    private string getMaillingSettingOrDefault(string settingMame, string defaultValue)
    {
        string result = defaultValue;

        string tmpValue = SqlDBManager.GetUserSetting(Configuration.CurrentConnectionString, -1, settingMame);

        // A stored empty string counts as missing, so the caller's default is returned for both
        // null and "".
        if (String.IsNullOrEmpty(tmpValue))
        {
            return defaultValue;
        }

        result = tmpValue;

        return result;
    }
}
