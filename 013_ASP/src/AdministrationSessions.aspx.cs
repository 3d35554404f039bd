/*
 * Lists sessions from a SQL data source in a grid, lets users with admin permission tick rows and
 * close those sessions, and gives the ReportBasePage base class each cell's text and this page's
 * filter mapping. Page_Load points the data source at the current connection and provider on every
 * request. On the first request only, it sets the menu item and applies the stored filter. It then
 * sets up the delete button. RowCreated adds client click scripts to the row and header checkboxes
 * and hides them from non-admins. Delete checks the permission again, closes each ticked session
 * by its "Id" data key, and redirects to reload the grid.
 */
using System;
using System.Data;
using System.Configuration;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;

public partial class AdministrationSessions : ReportBasePage, IMonitoringPage
{
    #region controls' names

    /// <summary>
    /// RowCreated, Delete and isSessionChecked all look up the row checkbox by this ID, so it must
    /// match the ID used in the grid markup.
    /// </summary>
    private const string DeleteCheckboxId = "chkDelete";
    private const string SelectAllCheckboxId = "chkSelectAll";

    #endregion

    #region constants

    /// <summary>
    /// Each value is a grid column position, and GetGridViewCellText casts a column index to this
    /// enum. The member order must follow the grid's column order, so adding or moving a column in
    /// the markup means shifting these members too.
    /// </summary>
    private enum SessionViewColumnIndex
    {
        DeleteCheckBox = 0,
        Id,
        CreationDate,
        LastAccessDate,
        UserName,
        Workstation,
        StationType,
        Role,
        Stage,
        TaskId,
        BatchName,
        BatchType,
        DocPageCount
    }

    #endregion

    #region Public methods and properties
    /// <summary>
    /// Rebinding runs the data source select again with whatever parameter values DoApplyFilter
    /// last set.
    /// </summary>
    public void RefreshData()
    {
        sessionsView.DataBind();
    }

    public FCConstants.PageType PageType
    {
        get
        {
            return FCConstants.PageType.Sessions;
        }
    }
    public bool IsSortable
    {
        get
        {
            return true;
        }
    }

    #endregion

    #region Event handlers

    /// <summary>
    /// The "Page_Load" event implementation
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    protected void Page_Load(object sender, EventArgs e)
    {
        // Connection and provider are set before the postback check, so the data source has them
        // on every request and not only on the first one.
        sessionsSource.ConnectionString = Configuration.CurrentConnectionString;
        sessionsSource.ProviderName = SqlDBManager.GetProviderName();

        // The menu item and the stored filter are applied only on the first request and not on
        // postbacks.
        if (IsPostBack == false)
        {
            Configuration.CurrentMenuItem = "MonitoringItem";
            ApplyCurrentFilter();
        }
        // This runs on every request, so the delete button's visibility and disabled state are
        // worked out again from the current checkbox states after each postback.
        initDeleteButton();
    }

    protected void DataSelecting(object sender, SqlDataSourceSelectingEventArgs e)
    {
        // Runs just before the select command executes. The command's parameters go through
        // PrepareOracleParameters, and the ADO.NET timeout, which is in seconds, is raised to
        // 1200, that is 20 minutes.
        SqlDBManager.PrepareOracleParameters(e.Command.Parameters);
        e.Command.CommandTimeout = 1200;
    }

    /// <summary>
    /// The "Delete" button event handler
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="e"></param>
    protected void Delete(object sender, EventArgs e)
    {
        //Check user permission to close sessions
        if (SqlDBManager.HasAdminPermission(Configuration.CurrentConnectionString, Configuration.CurrentUserId) == false)
        {
            // The checkboxes and button are only hidden on the client, so the permission is
            // checked again here. Without it, nothing is closed and no redirect happens.
            return;
        }

        ApplicationServerHelper applicationServer = new ApplicationServerHelper();

        foreach (GridViewRow row in sessionsView.Rows)
        {
            // The direct cast and the .Checked access assume that every data row holds the delete
            // checkbox.
            bool isChecked = ((CheckBox)row.FindControl(DeleteCheckboxId)).Checked;
            if (isChecked)
            {
                // The session ID comes from the grid's DataKeys at this row's index, so "Id" must
                // be one of the grid's data key names.
                int id = SqlDBManager.ColumnToInt(sessionsView.DataKeys[row.RowIndex].Values["Id"]);
                // Sessions are closed one at a time, with no exception handling, so a failure
                // stops the loop and later ticked rows stay open. After the loop, the redirect
                // issues a fresh GET, so the grid reloads and a browser refresh does not post the
                // delete again.
                applicationServer.CloseSession(id);
            }
        }

        //Refresh the view
        Response.Redirect(Request.Url.ToString());
    }

    protected void RowCreated(object sender, GridViewRowEventArgs e)
    {
        // The base handler runs first. After it, the admin permission is looked up again for each
        // row that is created.
        base.RowCreated(sender, e);

        //Check user permission to close sessions
        bool deleteButtonVisible = SqlDBManager.HasAdminPermission(Configuration.CurrentConnectionString, Configuration.CurrentUserId);

        if (e.Row.RowType == DataControlRowType.DataRow)
        {
            CheckBox cbDelete = e.Row.FindControl(DeleteCheckboxId) as CheckBox;
            if (null != cbDelete)
            {
                // The data row script is given the delete button's client ID, so the client side
                // can reach that button when a box is clicked.
                string onClickScript = string.Format("checkSession('{0}');", btnDelete.ClientID);
                cbDelete.Attributes.Add("onclick", onClickScript);

                cbDelete.Visible = deleteButtonVisible;
            }
        }
        else if (e.Row.RowType == DataControlRowType.Header)
        {
            // The header row has a select-all checkbox instead of a delete box. It gets the same
            // visibility rule as the row boxes.
            CheckBox cbSelectAll = e.Row.FindControl(SelectAllCheckboxId) as CheckBox;
            if (cbSelectAll != null)
            {
                cbSelectAll.Visible = deleteButtonVisible;
                
                // The header script gets both the button's client ID and this checkbox's own
                // client ID.
                string onClickScript = string.Format("checkAllSession('{0}','{1}');", btnDelete.ClientID, cbSelectAll.ClientID);
                cbSelectAll.Attributes.Add("onclick", onClickScript);
            }
        }
    }

    #endregion

    #region Protected members

    protected override ReportManager.ReportType ReportType
    {
        get
        {
            return ReportManager.ReportType.Sessions;
        }
    }

    protected override GridView CurrentView
    {
        get
        {
            return this.sessionsView;
        }
    }

    protected override ITableHeader TableHeader
    {
        get
        {
            return this.tableHeader;
        }
    }

    /// <summary>
    /// Columns whose value sits in a Label are read through FindControl by label ID, and the others
    /// are read from the cell's Text. For example, i = 2 maps to CreationDate and returns
    /// row.Cells[2].Text. i = 1 maps to Id and returns the text of "lblId". Index 0, the checkbox
    /// column, falls through to the default branch.
    /// </summary>
    protected override string GetGridViewCellText(GridViewRow row, int i)
    {
        SessionViewColumnIndex columnIndex = (SessionViewColumnIndex)i;                 
        switch (columnIndex)
        {
            case SessionViewColumnIndex.Id:
                return ((Label)row.FindControl("lblId")).Text;

            case SessionViewColumnIndex.CreationDate:
            case SessionViewColumnIndex.LastAccessDate:
            case SessionViewColumnIndex.UserName:
            case SessionViewColumnIndex.Workstation:
            case SessionViewColumnIndex.TaskId:
            case SessionViewColumnIndex.BatchName:
                return row.Cells[i].Text;

            case SessionViewColumnIndex.StationType:
                return ((Label)row.FindControl("lblStationType")).Text;

            case SessionViewColumnIndex.Role:
                return ((Label)row.FindControl("lblRole")).Text;

            case SessionViewColumnIndex.Stage:
                return ((Label)row.FindControl("lblStage")).Text;

            case SessionViewColumnIndex.BatchType:
                // Only the batch type text is passed through RestoreSpecialSymbols before it is
                // returned.
                return Utility.RestoreSpecialSymbols(((Label)row.FindControl("lblBatchType")).Text);

            case SessionViewColumnIndex.DocPageCount:
                return ((Label)row.FindControl("lblDocCount")).Text;

            default:
                return row.Cells[i].Text;
        }         
    }

    /// <summary>
    /// Applies the specified filter values to "Monitoring-Sessions" page
    /// </summary>
    /// <param name="filterHelper">Parameter with the filter setting current values</param>
    protected override void DoApplyFilter(FilterHelper filterHelper)
    {
        // Five filter settings map onto select parameters, each typed as Int32: BatchType to
        // batchTypeId, Workstation to stationType, Role to roleType, Operator to userId and Stage
        // to stageType. These parameter names must match the ones the data source's select command
        // declares.
        string batchTypeFilterValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchType);
        string stationTypeFilterValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Workstation);
        string roleFilterValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Role);
        string operatorFilterValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Operator);
        string stageFilterValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Stage);    

        //Update the page sql cursor select parameters using the filter setting values
        UpdateSelectParameter(sessionsSource, "batchTypeId", batchTypeFilterValue, TypeCode.Int32);
        UpdateSelectParameter(sessionsSource, "stationType", stationTypeFilterValue, TypeCode.Int32);
        UpdateSelectParameter(sessionsSource, "roleType", roleFilterValue, TypeCode.Int32);
        UpdateSelectParameter(sessionsSource, "userId", operatorFilterValue, TypeCode.Int32);
        UpdateSelectParameter(sessionsSource, "stageType", stageFilterValue, TypeCode.Int32);
    }

    #endregion

    #region Properties

    /// <summary>
    /// Returns the name from LoadBatchTypeName only when the batch name is non-empty. When
    /// batchName is null or "", batchTypeName is returned unchanged.
    /// </summary>
    protected string GetBatchTypeName(string batchName, string batchTypeName)
    {
        if (string.IsNullOrEmpty(batchName) == false)
        {
            return ResourceHelper.LoadBatchTypeName(batchTypeName, false);
        }
        else
        {
            return batchTypeName;
        }
    }

    /// <summary>
    /// initialze Delete button visible state and attributes
    /// </summary>
    private void initDeleteButton()
    {
        //Check user permission to delete sessions
        btnDelete.Visible = SqlDBManager.HasAdminPermission(Configuration.CurrentConnectionString, Configuration.CurrentUserId);

        // If the user cancels the confirm dialog, the script returns false and the click does not
        // go through.
        string onClickScript = string.Format("if(!confirm('{0}')) return false;", ResourceHelper.LoadResString("MSG_DELETE_SELECTED_SESSIONS_CONFIRM"));
        btnDelete.Attributes.Add("OnClick", onClickScript);

        // By Page_Load the posted checkbox values are loaded, so the button is rendered disabled
        // unless at least one row is still ticked.
        if (isSessionChecked() == false)
        {
            btnDelete.Attributes.Add("disabled", "true");
        }
    }

    /// <summary>
    /// return true if at least one session is checked 
    /// </summary>
    /// <returns></returns>
    private bool isSessionChecked()
    {
        // Returns true at the first ticked row. An empty grid gives false, which leaves the delete
        // button disabled.
        foreach (GridViewRow row in sessionsView.Rows)
        {
            CheckBox chkSession = row.FindControl(DeleteCheckboxId) as CheckBox;
            Utility.Assert(chkSession != null, "MSG_NO_CHECKBOX_IN_SESSION_TABLE");
            if (chkSession.Checked)
                return true;
        }
        return false;
    }

    #endregion
    #region ApplicationSettings auto-generated base class refrences
    /// <summary>
    /// Typed access to the request's profile, cast to DefaultProfile.
    /// </summary>
    protected System.Web.Profile.DefaultProfile Profile
    {
        get
        {
            return ((System.Web.Profile.DefaultProfile)(this.Context.Profile));
        }
    }

    /// <summary>
    /// Typed access to the application instance, cast to the global_asax type.
    /// </summary>
    protected ASP.global_asax ApplicationInstance
    {
        get
        {
            return ((ASP.global_asax)(this.Context.ApplicationInstance));
        }
    }

    /// <summary>
    /// Hides the base Master property with a version cast to FilteredPage, so this page needs a
    /// master page of that type.
    /// </summary>
    public FilteredPage Master
    {
        get
        {
            return ((FilteredPage)(base.Master));
        }
    }
    #endregion

}
