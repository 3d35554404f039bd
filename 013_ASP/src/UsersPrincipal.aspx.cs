/*
 * Shows an administrator-only grid of users, filtered by the name box, and deletes the users whose
 * checkboxes are ticked. Page_Load transfers non-administrators away and points the data source at
 * the current connection. DataSelecting copies the name filter into the query on each bind.
 * RowCreated attaches client-side scripts to the row and header checkboxes and hides the current
 * user's own checkbox. btnDelete_Click acts only when EnableDeleteValidate found no ticked user
 * with an open session, and then reloads the page.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Data.SqlClient;
using System.Web.Services;
using System.Web.UI.HtmlControls;

using System.Resources;
using System.Configuration;

public partial class UsersPrincipal : BasePage, System.Web.SessionState.IRequiresSessionState, IMonitoringPage
{
    private const string DeleteCheckboxId = "chkDelete";
    private const string SelectAllCheckboxId = "chkSelectAll";

    #region [ - - - interface implementation - - - ]
    /// <summary>
    /// Rebinding runs the select query again, so the grid shows the database's current rows.
    /// </summary>
    public void RefreshData()
    {
        usersView.DataBind();
    }

    public FCConstants.PageType PageType
    {
        get { return FCConstants.PageType.UsersPrincipal; }
    }

    public bool IsSortable
    {
        get { return true; }
    }
    
    #endregion [ - - - interface implementation - - - ]

    
    #region [ - - - common methods - - - ]

    protected void DataSelecting(object sender, SqlDataSourceSelectingEventArgs e)
    {
        // This runs before the name parameter is looked up by its provider-specific name, so the
        // parameter collection is prepared before it is indexed.
        SqlDBManager.PrepareOracleParameters(e.Command.Parameters);
        // An empty box sends DBNull rather than an empty string, so the query receives a null
        // name.
        if (string.IsNullOrEmpty(txtName.Text))
        {
            e.Command.Parameters[SqlDBManager.ToOracleParameterNameIfNeed("@name")].Value = DBNull.Value;
        }
        else
        {
            e.Command.Parameters[SqlDBManager.ToOracleParameterNameIfNeed("@name")].Value = txtName.Text;
        }
    }
    #endregion [ - - - common methods - - - ]

    #region [ - - - event handlers - - - ]

    protected void Page_Load(object sender, EventArgs e)
    {
        if (!IsPostBack)
        {
            Configuration.CurrentMenuItem = "PermissionsItem";
        }

        // Server.Transfer ends the current request, so non-administrators never reach the setup
        // below nor, on a postback, a button event.
        if (!SqlDBManager.HasAdminPermission(Configuration.CurrentConnectionString, Configuration.CurrentUserId))
        {
            Server.Transfer("AccessDenied.aspx");
        }

        if (!IsPostBack)
        {
            // The confirmation text comes from resources. Returning false from confirm cancels the
            // postback, so the delete handler never runs.
            btnDelete.Attributes.Add("onclick", 
                string.Format("return confirm('{0}');", ResourceHelper.LoadResString("MSG_DELETE_USERS_CONFIRM")));
        }

        // This is assigned on every request, postbacks included, so the data source has a
        // connection and provider before the grid binds or sorts.
        usersSource.ConnectionString = Configuration.CurrentConnectionString;
        usersSource.ProviderName = SqlDBManager.GetProviderName();
    }

    protected void btnSeek_Click(object sender, EventArgs e)
    {
        usersView.DataBind();
    }

    protected void Import_OnImportOkEvent(object sender)
    {
        usersView.DataBind();
    }

    protected void btnDelete_Click(object sender, EventArgs e)
    {
        // If any ticked user still has an open session, every checkbox is cleared and nothing is
        // deleted. The validator's message then names that user.
        if (!enableDeleteValidator.IsValid)
        {
            foreach (GridViewRow row in usersView.Rows)
            {
                bool isChecked = ((CheckBox)row.FindControl(DeleteCheckboxId)).Checked;
                if (isChecked)
                {
                    ((CheckBox)row.FindControl(DeleteCheckboxId)).Checked = false;
                }
            }
            return;
        }
        foreach (GridViewRow row in usersView.Rows)
        {
            bool isChecked = ((CheckBox)row.FindControl(DeleteCheckboxId)).Checked;
            if (isChecked)
            {
                // The row's key is read from DataKeys by RowIndex, so the grid must keep "Id"
                // among its data keys.
                int userId = SqlDBManager.ColumnToInt(usersView.DataKeys[row.RowIndex].Values["Id"]);
                SqlDBManager.DeleteUser(userId, Configuration.CurrentConnectionString);
            }
        }
        // Redirecting to the same URL reloads the grid from the database. Because a redirect is
        // followed by a GET, refreshing the browser does not resubmit the delete.
        Response.Redirect(Request.Url.ToString());
    }
    protected void RowCreated(object sender, GridViewRowEventArgs e)
    {
        if (e.Row.RowType == DataControlRowType.DataRow)
        {
            CheckBox delCheckBox = e.Row.FindControl(DeleteCheckboxId) as CheckBox;
            if (delCheckBox != null)
            {
                // The current user's own row gets no visible delete checkbox, so an administrator
                // cannot select their own account for deletion.
                // While binding, Mono's GridView adds the row's data key only after RowCreated: the data item has the id.
                int userId = SqlDBManager.ColumnToInt(e.Row.DataItem != null ? DataBinder.Eval(e.Row.DataItem, "Id") : usersView.DataKeys[e.Row.RowIndex].Values["Id"]);
                if (Configuration.CurrentUserId != userId)
                {
                    // The script gets the delete button's client id, which lets client code react
                    // to the box's state.
                    string checkStr = string.Format("checkUser('{0}');", btnDelete.ClientID);
                    delCheckBox.Attributes.Add("onclick", checkStr);
                }
                else
                {
                    delCheckBox.Visible = false;
                }
            }
        }
        else if (e.Row.RowType == DataControlRowType.Header)
        {
            CheckBox selAllCheckBox = e.Row.FindControl(SelectAllCheckboxId) as CheckBox;
            if (selAllCheckBox != null)
            {
                // The header checkbox passes both the button's id and its own, so the script can
                // act on all rows at once.
                string selectAllStr = string.Format("checkAllUser('{0}','{1}');",
                    btnDelete.ClientID, selAllCheckBox.ClientID);
                selAllCheckBox.Attributes.Add("onclick", selectAllStr);
            }
        }
    }

    protected void btnNew_Click(object sender, EventArgs e)
    {
        Response.Redirect("UserPrincipal.aspx");
    }
    #endregion [ - - - event handlers - - - ]

    /// <summary>
    /// Scanning stops at the first ticked user with an open session. For example, if rows 1 and 3
    /// are ticked and only row 3's user has a session, validation fails, the message names row 3's
    /// user, and no row is deleted.
    /// </summary>
    protected void EnableDeleteValidate(object source, ServerValidateEventArgs args)
    {
        foreach (GridViewRow row in usersView.Rows)
        {
            bool isChecked = ((CheckBox)row.FindControl(DeleteCheckboxId)).Checked;
            if (isChecked)
            {
                int userId = SqlDBManager.ColumnToInt(usersView.DataKeys[row.RowIndex].Values["Id"]);
                bool enabled = SqlDBManager.HasSession(Configuration.CurrentConnectionString, userId);
                if (enabled)
                {
                    string user = SqlDBManager.GetUserName(userId, Configuration.CurrentConnectionString);
                    enableDeleteValidator.ErrorMessage =
                        string.Format(ResourceHelper.LoadResString("USER_USER_HAS_OPEN_SESSION"), user);
                    args.IsValid = false;
                    break;
                }
            }
        }
    }
}
