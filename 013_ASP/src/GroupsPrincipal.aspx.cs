/*
 * Lets an administrator browse, search, import and delete principal groups. Page_Load sends anyone
 * without admin permission to AccessDenied.aspx and points groupsSource at the current connection.
 * groupsView then pulls rows through groupsSource, and DataSelecting fills the name filter from
 * txtName. RowCreated gives each row checkbox a client script, and btnDelete_Click deletes every
 * checked group by its Id key before reloading the page. Search and a finished import rebind the
 * grid.
 */
using System;
using System.Configuration;
using System.Data;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.Profile;
using System.Web.Configuration;
using System.DirectoryServices;
using System.Data.OracleClient;

public partial class GroupsPrincipal : BasePage, IMonitoringPage, System.Web.SessionState.IRequiresSessionState
{
    /// <summary>
    /// The grid's checkbox templates must use these IDs, because RowCreated and btnDelete_Click
    /// look the checkboxes up by them.
    /// </summary>
    private const string DeleteCheckboxId = "chkDelete";
    private const string SelectAllCheckboxId = "chkSelectAll";

    protected AjaxControlToolkit.ToolkitScriptManager mainScriptManager;
    protected ASP.roundedheader_ascx roundedHeader;
    protected Label Label4;
    protected Panel Panel2;
    protected TextBox txtName;
    protected Button btnSeek;
    protected Button btnNew;
    protected ASP.principalimport_ascx Import;
    protected Button btnDelete;
    protected GridView groupsView;
    protected Panel Panel1;
    protected SqlDataSource groupsSource;

    #region IMonitoringPage Members

    /// <summary>
    /// Rebinding runs the select again, which goes through DataSelecting.
    /// </summary>
    public void RefreshData()
    {
        groupsView.DataBind();
    }

    public FCConstants.PageType PageType
    {
        get
        {
            return FCConstants.PageType.GroupsPrincipal;
        }
    }

    public bool IsSortable
    {
        get { return true; }
    }

    #endregion

    #region Event Handlers

    protected void DataSelecting(object sender, SqlDataSourceSelectingEventArgs e)
    {
        SqlDBManager.PrepareOracleParameters(e.Command.Parameters);

        if (string.IsNullOrEmpty(txtName.Text))
        {
            e.Command.Parameters[SqlDBManager.ToOracleParameterNameIfNeed("@name")].Value = DBNull.Value;
        }
        else
        {
            e.Command.Parameters[SqlDBManager.ToOracleParameterNameIfNeed("@name")].Value = txtName.Text;
        }
    }


    protected void Page_Load(object sender, EventArgs e)
    {
        if (!IsPostBack)
        {
            Configuration.CurrentMenuItem = "PermissionsItem";
        }

        // Checked on every request, postbacks included. Server.Transfer ends this page's
        // processing, so nothing below runs for a denied user.
        if (!SqlDBManager.HasAdminPermission(Configuration.CurrentConnectionString, Configuration.CurrentUserId))
        {
            Server.Transfer("AccessDenied.aspx");
        }

        if (!IsPostBack)
        {
            // Set only on the first load. Cancelling the confirm dialog returns false, which stops
            // the postback.
            btnDelete.Attributes.Add("onclick", string.Format("return confirm('{0}');", ResourceHelper.LoadResString("MSG_DELETE_GROUPS_CONFIRM")));
        }

        // Assigned on each request, before the grid binds, so the data source is ready whenever a
        // select runs.
        groupsSource.ConnectionString = Configuration.CurrentConnectionString;
        groupsSource.ProviderName = SqlDBManager.GetProviderName();
    }


    /// <summary>
    /// Rebinds once the import control reports success, so the list reflects the import.
    /// </summary>
    protected void Import_OnImportOkEvent(object sender)
    {
        groupsView.DataBind();
    }

    #endregion    
    
    /// <summary>
    /// Deletes checked rows one at a time, using the Id from DataKeys at each row's index. The
    /// redirect to the same URL reloads the list, and a browser refresh then repeats a plain GET
    /// instead of the delete.
    /// </summary>
    protected void btnDelete_Click(object sender, EventArgs e)
    {
        foreach (GridViewRow row in groupsView.Rows)
        {
            bool checkedRow = (row.FindControl(DeleteCheckboxId) as CheckBox).Checked;

            if (checkedRow)
            {
                int id = SqlDBManager.ColumnToInt((groupsView.DataKeys[row.RowIndex].Values)["Id"]);

                SqlDBManager.DeleteGroup(id, Configuration.CurrentConnectionString);
            }
        }

        Response.Redirect(Request.Url.ToString());
    }

    /// <summary>
    /// Runs whenever rows are created: on first binding, and again when the grid rebuilds from view
    /// state, so the click scripts are attached every time. Data-row checkboxes call checkGroup
    /// with the delete button's client ID, and the header checkbox calls checkAllGroup with both
    /// IDs. A row without the checkbox is left unchanged.
    /// </summary>
    protected void RowCreated(object sender, GridViewRowEventArgs e)
    {
        if (e.Row.RowType == DataControlRowType.DataRow)
        {
            CheckBox deleteCheckBox = e.Row.FindControl(DeleteCheckboxId) as CheckBox;
            if (deleteCheckBox != null)
            {
                string scriptStr = string.Format("checkGroup('{0}');", btnDelete.ClientID);

                deleteCheckBox.Attributes.Add("onclick", scriptStr);
            }
        }
        else if (e.Row.RowType == DataControlRowType.Header)
        {
            CheckBox selectAllCheckBox = e.Row.FindControl(SelectAllCheckboxId) as CheckBox;
            if (selectAllCheckBox != null)
            {
                string scriptStr = string.Format("checkAllGroup('{0}','{1}');", btnDelete.ClientID, selectAllCheckBox.ClientID);

                selectAllCheckBox.Attributes.Add("onclick", scriptStr);
            }
        }
    }

    protected void btnNew_Click(object sender, EventArgs e)
    {
        Response.Redirect("GroupPrincipal.aspx");
    }


    /// <summary>
    /// Rebinding makes DataSelecting read the current txtName value.
    /// </summary>
    protected void btnSeek_Click(object sender, EventArgs e)
    {
        groupsView.DataBind();
    }

    /// <summary>
    /// Typed access to the request's profile. The cast fails if the profile is of another type.
    /// </summary>
    protected DefaultProfile Profile
    {
        get { return (DefaultProfile)Context.Profile; }
    }

    protected ASP.global_asax ApplicationInstance
    {
        get { return (ASP.global_asax)base.Context.ApplicationInstance; }
    }

}
