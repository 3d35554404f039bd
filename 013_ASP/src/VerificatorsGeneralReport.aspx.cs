/*
 * Shows per-user verification figures (tasks, total time, pages, uncertain symbols, speed) in the
 * sortable grid verificatorsView, filled by verificatorsSource. On first load the page clears
 * SqlDBManager's full-names flag, sets the menu item and applies the current filter. On every
 * request it then sets the connection, the provider and a stored-procedure name that depends on
 * the database type. DataSelecting adjusts the command just before it runs. GetGridViewCellText
 * reads most columns from template labels.
 */
using System;
using System.Configuration;
using System.Web;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;

public partial class VerificatorsGeneralReport : ReportBasePage, IMonitoringPage
{
    /// <summary>
    /// Values must follow verificatorsView's column order, because GetGridViewCellText casts a raw
    /// column index to this enum.
    /// </summary>
    private enum VerificatorViewColumnIndex
    {
        UserName = 0,
        TaskCount = 1,
        TotalTime = 2,
        DocPageCount = 3,
        UncertainSymbols = 4,
        Speed = 5
    }

    #region IMonitoringPage Members

    public void RefreshData()
    {
        verificatorsView.DataBind();
    }

    public FCConstants.PageType PageType
    {
        get { return FCConstants.PageType.VerificatorGeneralReport; }
    }

    public bool IsSortable
    {
        get { return true; }
    }

    #endregion IMonitoringPage Members

    protected void Page_Load(object sender, EventArgs e)
    {
        if (!IsPostBack)
        {
            // Cleared only on the first request; postbacks leave SqlDBManager's flag as it is.
            SqlDBManager.IsFullNamesListInitialized = false;
            Configuration.CurrentMenuItem = "ReportsItem";
            ApplyCurrentFilter();
        }
        // These run after the first-load block and on every postback too, so each bind uses the
        // current database settings.
        verificatorsSource.ConnectionString = Configuration.CurrentConnectionString;
        verificatorsSource.ProviderName = SqlDBManager.GetProviderName();
        // Oracle uses the shorter procedure name ELog_GetVerificatorsGenReport; every other
        // supported type uses EventLog_GetVerificatorsGeneralReport.
        verificatorsSource.SelectCommand = SqlDBManager.GetCurrentSQLType() != SqlDBManager.SupportedSQLType.Oracle
                                        ? "EventLog_GetVerificatorsGeneralReport"
                                        : "ELog_GetVerificatorsGenReport";
    }

    protected void DataSelecting(object sender, SqlDataSourceSelectingEventArgs e)
    {
        // The command's parameters pass through SqlDBManager before execution, and the timeout of
        // 1200 seconds gives the query 20 minutes.
        SqlDBManager.PrepareOracleParameters(e.Command.Parameters);
        e.Command.CommandTimeout = 1200;
    }

    protected override ReportManager.ReportType ReportType
    {
        get { return ReportManager.ReportType.GeneralVerificators; }
    }

    protected override GridView CurrentView
    {
        get { return this.verificatorsView; }
    }

    protected override ITableHeader TableHeader
    {
        get { return this.tableHeader; }
    }

    protected override string GetGridViewCellText(GridViewRow row, int i)
    {
        // Only TaskCount, UncertainSymbols and unknown indexes use the cell text. The other
        // columns read their labels, and DocPageCount reads lblDocCount, so i = 3 returns that
        // label's text.
        VerificatorViewColumnIndex columnIndex = (VerificatorViewColumnIndex)i;
        switch (columnIndex)
        {
            case VerificatorViewColumnIndex.UserName:
            {
                return ((Label)row.FindControl("lblUserName")).Text;
            }
            case VerificatorViewColumnIndex.TaskCount:
            case VerificatorViewColumnIndex.UncertainSymbols:
            {
                return row.Cells[i].Text;
            }
            case VerificatorViewColumnIndex.TotalTime:
            {
                return ((Label)row.FindControl("lblTotalTime")).Text;
            }
            case VerificatorViewColumnIndex.DocPageCount:
            {
                return ((Label)row.FindControl("lblDocCount")).Text;
            }
            case VerificatorViewColumnIndex.Speed:
            {
                return ((Label)row.FindControl("lblSpeed")).Text;
            }
            default:
            {
                return row.Cells[i].Text;
            }
        }
    }

    protected override void DoApplyFilter(FilterHelper filterHelper)
    {
        string dateFrom = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        string dateTo = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);

        // Both dates are handed over as strings and typed as DateTime for the select parameters.
        UpdateSelectParameter(this.verificatorsSource, "dateFrom", dateFrom, TypeCode.DateTime);
        UpdateSelectParameter(this.verificatorsSource, "dateTo", dateTo, TypeCode.DateTime);
    }
}
