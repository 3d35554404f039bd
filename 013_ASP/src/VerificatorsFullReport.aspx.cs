/*
 * Shows a full per-verificator report in a grid fed by a SqlDataSource and filtered by date range
 * and operator. The first load resets the full-names flag, selects the reports menu item and
 * applies the current filter. Every load then sets the connection, provider and stored procedure.
 * The procedure name depends on the database type. Before each query, parameters are adapted for
 * Oracle and the timeout is raised. The base page uses CurrentView, TableHeader and
 * GetGridViewCellText.
 */
using System;
using System.Web.UI;
using System.Web.UI.WebControls;
using Microsoft.Reporting.WebForms;
using System.Web;

public partial class VerificatorsFullReport : ReportBasePage, IMonitoringPage, System.Web.SessionState.IRequiresSessionState
{
    /// <summary>
    /// Member order must match the grid's column order, because GetGridViewCellText casts the
    /// column index straight to this enum; for example, index 3 is TotalTime.
    /// </summary>
    private enum VerificatorViewColumnIndex
    {
        UserName,
        TaskId,
        BatchName,
        TotalTime,
        DocPageCount,
        UncertainSymbols,
        Speed
    }

    public void RefreshData()
    {
        verificatorsView.DataBind();
    }

    public FCConstants.PageType PageType
    {
        get { return FCConstants.PageType.VerificatorFullReport; }
    }

    public bool IsSortable
    {
        get { return true; }
    }

    protected void Page_Load(object sender, EventArgs e)
    {
        if (!IsPostBack)
        {
            SqlDBManager.IsFullNamesListInitialized = false;

            Configuration.CurrentMenuItem = "ReportsItem";
            ApplyCurrentFilter();
        }

        // Runs on postbacks too, so the data source is configured on every request before any
        // bind.
        verificatorsSource.ConnectionString = Configuration.CurrentConnectionString;
        verificatorsSource.ProviderName = SqlDBManager.GetProviderName();
        // Oracle gets the ELog_ procedure; every other supported type gets EventLog_.
        verificatorsSource.SelectCommand = (SqlDBManager.GetCurrentSQLType() != SqlDBManager.SupportedSQLType.Oracle) ? "EventLog_GetVerificatorsFullReport" : "ELog_GetVerificatorsFullReport";
    }

    protected void DataSelecting(object sender, SqlDataSourceSelectingEventArgs e)
    {
        SqlDBManager.PrepareOracleParameters(e.Command.Parameters);
        // 1200 seconds is 20 minutes for the report query.
        e.Command.CommandTimeout = 1200;
    }

    protected override ReportManager.ReportType ReportType
    {
        get
        {
            return ReportManager.ReportType.FullVerificators;
        }
    }

    protected override GridView CurrentView
    {
        get { return verificatorsView; }
    }

    protected override ITableHeader TableHeader
    {
        get { return tableHeader; }
    }

    protected override string GetGridViewCellText(GridViewRow row, int i)
    {
        // An index above 6 matches no named member and reaches the default branch.
        VerificatorViewColumnIndex headerIndex = (VerificatorViewColumnIndex)i;

        switch (headerIndex)
        {
            case VerificatorViewColumnIndex.UserName:
                // These four columns read text from the named Label in the row, while the rest
                // read the cell's own Text.
                return ((Label)row.FindControl("lblUserName")).Text;
            case VerificatorViewColumnIndex.TotalTime:
                return ((Label)row.FindControl("lblTotalTime")).Text;
            case VerificatorViewColumnIndex.DocPageCount:
                return ((Label)row.FindControl("lblDocCount")).Text;
            case VerificatorViewColumnIndex.Speed:
                return ((Label)row.FindControl("lblSpeed")).Text;
            default:
                return row.Cells[i].Text;
        }
    }

    protected override void DoApplyFilter(FilterHelper filterHelper)
    {
        string startDate = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        string finishDate = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);
        string op = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Operator);

        UpdateSelectParameter(verificatorsSource, "dateFrom", startDate, TypeCode.DateTime);
        UpdateSelectParameter(verificatorsSource, "dateTo", finishDate, TypeCode.DateTime);
        // The operator filter value is sent as an Int32 user id.
        UpdateSelectParameter(verificatorsSource, "userId", op, TypeCode.Int32);
    }
}
