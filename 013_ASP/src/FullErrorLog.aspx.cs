/*
 * Shows the error log for the current project in a grid filtered by date range, role, project
 * association and error description. The data source's connection and provider are set on every
 * request. The first request also selects the monitoring menu item, sets the projectId parameter
 * from the current project and applies the current filter. DoApplyFilter turns five filter
 * settings into typed select parameters, RefreshData rebinds after refreshing the project, and
 * GetGridViewCellText, overriding ReportBasePage, reads each column's display text by position.
 */
using System;
using System.Web.UI;
using System.Web.UI.WebControls;

public partial class FullErrorLog : ReportBasePage, IMonitoringPage
{
    public void RefreshData()
    {
        // projectId is reset before each rebind, so a project chosen since the page first loaded
        // is the one queried rather than the value set at first load.
        errorsSource.SelectParameters["projectId"].DefaultValue = Configuration.CurrentProjectId.ToString();
        errorsView.DataBind();
    }

    public FCConstants.PageType PageType
    {
        get { return FCConstants.PageType.Errors; }
    }

    public bool IsSortable { get { return true; } }

    protected void Page_Load(object sender, EventArgs e)
    {
        // Set on every request, postbacks included; only the menu, projectId and filter setup is
        // limited to the first request.
        errorsSource.ConnectionString = Configuration.CurrentConnectionString;
        errorsSource.ProviderName = SqlDBManager.GetProviderName();

        if (!IsPostBack)
        {
            Configuration.CurrentMenuItem = "MonitoringItem";
            // projectId is not part of the filter and DoApplyFilter never sets it, so it is
            // written here directly.
            errorsSource.SelectParameters["projectId"].DefaultValue = Configuration.CurrentProjectId.ToString();

            ApplyCurrentFilter();

        }
    }


    #region View's columns index enumeration

    /// <summary>
    /// Positions of the grid's columns, cast from the index in GetGridViewCellText; the values must
    /// follow the grid's column order.
    /// </summary>
    private enum ErrorsViewColumnIndex
    {
        Date = 0,
        EventType = 1,
        Details = 2,
        BatchName = 3,
        Workstation = 4,
        Role = 5
    }
    #endregion View's columns index enumeration

    protected void DataSelecting(object sender, SqlDataSourceSelectingEventArgs e)
    {
        SqlDBManager.PrepareOracleParameters(e.Command.Parameters);
        // CommandTimeout is in seconds, giving the query up to 1200 s (20 minutes).
        e.Command.CommandTimeout = 1200;
    } 

    protected override ReportManager.ReportType ReportType
    {
        get { return ReportManager.ReportType.ErrorLog; }
    }

    protected override GridView CurrentView
    {
        get { return errorsView; }
    }

    protected override ITableHeader TableHeader
    {
        get { return tableHeader; }
    }

    protected override void DoApplyFilter(FilterHelper filterHelper)
    {
        string dateFromValue =
            filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        string dateToValue =
            filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);

        string roleTypeValue =
            filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Role);

        string projectAssociateValue =
            filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.ProjectAssociate);
       
        string errorDescriptionValue =
            filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.ErrorDescription);

        // The dates go as DateTime, role and project association as Int32, and the description as
        // String, each converted by the type code given.
        UpdateSelectParameter(errorsSource, "dateFrom", dateFromValue, TypeCode.DateTime);
        UpdateSelectParameter(errorsSource, "dateTo", dateToValue, TypeCode.DateTime);
        UpdateSelectParameter(errorsSource, "roleType", roleTypeValue, TypeCode.Int32);
        UpdateSelectParameter(errorsSource, "projectAssociate", projectAssociateValue, TypeCode.Int32);
        UpdateSelectParameter(errorsSource, "errorDescription", errorDescriptionValue, TypeCode.String);
    }

   

    protected override string GetGridViewCellText(GridViewRow row, int i)
    {
        // Date, EventType and Role are read from their Labels via FindControl, while Details,
        // BatchName and Workstation are read from the cell's Text. An index past Role, such as 6,
        // falls to the default and reads the cell directly.
        ErrorsViewColumnIndex columnIndex = (ErrorsViewColumnIndex)i;
        switch (columnIndex)
        {
            case ErrorsViewColumnIndex.Date:
                return ((Label)row.FindControl("lblDate")).Text;
            case ErrorsViewColumnIndex.EventType:
                return ((Label)row.FindControl("lblType")).Text;
            case ErrorsViewColumnIndex.Details:
            case ErrorsViewColumnIndex.BatchName:
            case ErrorsViewColumnIndex.Workstation:
                return row.Cells[i].Text;
            case ErrorsViewColumnIndex.Role:
                return ((Label)row.FindControl("lblRole")).Text;
            default:
                return row.Cells[i].Text;
        }
    }
}
