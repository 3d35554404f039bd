/*
 * Shows a grid of scanner activity per user, batch type, batch and page count, backed by a
 * SqlDataSource filtered by the master page's filter. On first load Page_Load applies the current
 * filter, and on every request it sets the connection string and provider. DoApplyFilter maps four
 * filter settings onto select parameters, and DataSelecting adjusts the command before it runs.
 * The overrides give ReportBasePage the report type, grid, header and per-cell text.
 */
using System;
using System.Configuration;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;

public partial class ScannersFullReport : ReportBasePage, IMonitoringPage
{
    /// <summary>
    /// Values match the grid's column positions, so a column index can be cast straight to this
    /// enum.
    /// </summary>
    private enum ScannersViewColumnIndex
    {
        UserName = 0,
        BatchType = 1,
        BatchName = 2,
        PageCount = 3
    }

    public void RefreshData()
    {
        scannersView.DataBind();
    }

    /// <summary>
    /// Hides the base Master with a typed cast; any master page other than FilteredPage throws
    /// InvalidCastException.
    /// </summary>
    public new FilteredPage Master
    {
        get
        {
            return (FilteredPage)base.Master;
        }
    }

    public FCConstants.PageType PageType
    {
        get
        {
            return FCConstants.PageType.ScannersFullReport;
        }
    }

    public bool IsSortable
    {
        get
        {
            return true;
        }
    }

    protected void Page_Load(object sender, EventArgs e)
    {
        if(!IsPostBack)
        {
            // это история
            SqlDBManager.IsFullNamesListInitialized = false;

            Configuration.CurrentMenuItem = "ReportsItem";
            ApplyCurrentFilter();
        }
        // Set on every request, including postbacks, so any binding in that request has a
        // connection.
        scannersSource.ConnectionString = Configuration.CurrentConnectionString;
        scannersSource.ProviderName = SqlDBManager.GetProviderName();
    }

    protected void DataSelecting(object sender, SqlDataSourceSelectingEventArgs e)
    {
        SqlDBManager.PrepareOracleParameters(e.Command.Parameters);
        // 20 minutes gives 1200 seconds.
        e.Command.CommandTimeout = (int)TimeSpan.FromMinutes(20).TotalSeconds; 
    }

    protected override ReportManager.ReportType ReportType
    {
        get
        {
            return ReportManager.ReportType.FullScanners;
        }
    }

    protected override GridView CurrentView
    {
        get
        {
            return scannersView;
        }
    }

    protected override ITableHeader TableHeader
    {
        get
        {
            return tableHeader;
        }
    }

    protected override string GetGridViewCellText(GridViewRow row, int i)
    {
        // Any int casts without error, so indexes outside the enum fall through to default.
        ScannersViewColumnIndex columnIndex = (ScannersViewColumnIndex)i;
        switch (columnIndex)
        {
            case ScannersViewColumnIndex.UserName:
                // UserName is rendered by a Label inside the cell, so the cell's own Text would
                // not hold the name.
                return ((Label)row.FindControl("lblUserName")).Text;

            default:
                return row.Cells[i].Text;
        }
    }

    protected override void DoApplyFilter(FilterHelper filterHelper)
    {
        String dateFrom = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        String dateTo = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);
        String userId = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Operator);
        String batchTypeId = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchType);
        
        // Each TypeCode tells the data source how to convert the filter's string value.
        UpdateSelectParameter(scannersSource, "batchTypeId", batchTypeId, TypeCode.Int32);
        UpdateSelectParameter(scannersSource, "dateFrom", dateFrom, TypeCode.DateTime);
        UpdateSelectParameter(scannersSource, "dateTo", dateTo, TypeCode.DateTime);
        UpdateSelectParameter(scannersSource, "userId", userId, TypeCode.Int32);
    }
}
