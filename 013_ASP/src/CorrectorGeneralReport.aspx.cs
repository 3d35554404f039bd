/*
 * Shows a per-corrector summary report in a grid whose data source runs a database-specific report
 * query over a date range. Page_Load sets up the data source's connection, provider and command on
 * every request. On the first request only, it also resets the full-names flag, selects the
 * reports menu item and applies the current filter. DoApplyFilter maps the filter's start and
 * finish dates onto the dateFrom and dateTo select parameters. The overrides supply the grid,
 * header and report kind to ReportBasePage, and GetGridViewCellText reads a cell's display text by
 * column position.
 */
using System;
using System.Web.UI;
using System.Web.UI.WebControls;

public partial class CorrectorGeneralReport : ReportBasePage, IMonitoringPage
{
    #region View's columns index enumeration

    /// <summary>
    /// Positions of the grid's columns, cast from the column index in GetGridViewCellText, so the
    /// values must follow the order in which the grid's columns appear.
    /// </summary>
    private enum CorrectorViewColumnIndex
    {
        UserName = 0,
        TaskId = 1,
        TotalTime = 2,
        DocPageCount = 3,
        RuleErrors = 4,
        RuleWarnings = 5,
        AssemblingErrors = 6,
        Speed = 7
    }
    #endregion View's columns index enumeration

    public void RefreshData()
    {
        // Rebinding makes the data source run its select again with whatever parameters are
        // currently set.
        correctorsView.DataBind();
    }

    public FCConstants.PageType PageType
    {
        get { return FCConstants.PageType.CorrectorGeneralReport; }
    }

    public bool IsSortable { get { return true; } }

    protected void Page_Load(object sender, EventArgs e)
    {
        // First load only: postbacks keep the menu, name-list and filter state already set.
        if (!IsPostBack)
        {
            SqlDBManager.IsFullNamesListInitialized = false;
            Configuration.CurrentMenuItem = "ReportsItem";
            ApplyCurrentFilter();
        }

        correctorsSource.ConnectionString = Configuration.CurrentConnectionString;
        correctorsSource.ProviderName = SqlDBManager.GetProviderName();
        // Oracle and the other supported database use different procedure names for the same
        // report, so the name is picked from the current SQL type on every request.
        correctorsSource.SelectCommand =
            SqlDBManager.GetCurrentSQLType() == SqlDBManager.SupportedSQLType.Oracle
            ? "EL_GetCorrectorsGeneralReport"
            : "EventLog_GetCorrectorsGeneralReport";
    }

    protected void DataSelecting(object sender, SqlDataSourceSelectingEventArgs e)
    {
        SqlDBManager.PrepareOracleParameters(e.Command.Parameters);

        // CommandTimeout is in seconds, so the report query may run for up to 1200 s (20 minutes).
        e.Command.CommandTimeout = 1200;
    }

    protected override ReportManager.ReportType ReportType
    {
        get { return ReportManager.ReportType.GeneralCorrectors; }
    }

    protected override GridView CurrentView
    {
        get { return correctorsView; }
    }

    protected override ITableHeader TableHeader
    {
        get { return tableHeader; }
    }

    protected override string GetGridViewCellText(GridViewRow row, int i)
    {
        // Template columns keep their value in a named Label reached through FindControl, while
        // TaskId and the error counts are read from the cell's Text. An index outside the enum,
        // such as 8, falls to the default and reads the cell directly.
        CorrectorViewColumnIndex columnIndex = (CorrectorViewColumnIndex)i;
        switch (columnIndex)
        {
            case CorrectorViewColumnIndex.UserName:
                return ((Label)row.FindControl("lblUserName")).Text;
            case CorrectorViewColumnIndex.TaskId:
            case CorrectorViewColumnIndex.RuleErrors:
            case CorrectorViewColumnIndex.RuleWarnings:
            case CorrectorViewColumnIndex.AssemblingErrors:
                return row.Cells[i].Text;
            case CorrectorViewColumnIndex.TotalTime:
                return ((Label)row.FindControl("lblTotalTime")).Text;
            case CorrectorViewColumnIndex.DocPageCount:
                return ((Label)row.FindControl("lblDocCount")).Text;
            case CorrectorViewColumnIndex.Speed:
                return ((Label)row.FindControl("lblSpeed")).Text;
            default:
                return row.Cells[i].Text;
        }
    }

    protected override void DoApplyFilter(FilterHelper filterHelper)
    {
        string dateFromValue =
            filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        string dateToValue =
            filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);

        // Both dates are sent as DateTime-typed parameters.
        UpdateSelectParameter(correctorsSource, "dateFrom", dateFromValue, TypeCode.DateTime);
        UpdateSelectParameter(correctorsSource, "dateTo", dateToValue, TypeCode.DateTime);
    }
}
