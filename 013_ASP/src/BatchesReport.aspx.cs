/*
 * Shows a grid of batch statistics (stage, document count, page count) for the current project,
 * filled by the SQL data source batchesSource and limited to a date range. Every request points
 * that source at the current connection string and provider. On first load the page sets the menu
 * item and project id and applies the current filter. DoApplyFilter copies the start and finish
 * dates into the source's date parameters, and RefreshData re-reads the project id before
 * rebinding.
 */
using System;
using System.Configuration;
using System.Web;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;

public partial class BatchesReport : ReportBasePage, IMonitoringPage
{
    /// <summary>
    /// Positions of batchesView's columns: GetGridViewCellText casts a column index to this enum,
    /// so the values must follow the grid's column order.
    /// </summary>
    private enum BatchViewColumnIndex
    {
        Stage = 0,
        DocCount = 1,
        PageCount = 2
    }

    #region IMonitoringPage Members

    public void RefreshData()
    {
        // The project id is re-read before binding, so a project changed since the first load
        // takes effect on refresh.
        batchesSource.SelectParameters["projectId"].DefaultValue = Configuration.CurrentProjectId.ToString();

        batchesView.DataBind();
    }

    public FCConstants.PageType PageType
    {
        get { return FCConstants.PageType.BatchReport; }
    }

    public bool IsSortable
    {
        get { return false; }
    }

    #endregion IMonitoringPage Members

    protected void Page_Load(object sender, EventArgs e)
    {
        // Set before the IsPostBack check, so every request, postbacks included, binds with the
        // current connection and provider.
        this.batchesSource.ConnectionString = Configuration.CurrentConnectionString;
        this.batchesSource.ProviderName = SqlDBManager.GetProviderName();

        if (!IsPostBack)
        {
            Configuration.CurrentMenuItem = "ReportsItem";
            this.batchesSource.SelectParameters["projectId"].DefaultValue = Configuration.CurrentProjectId.ToString();
            this.ApplyCurrentFilter();
        }
    }

    protected void DataSelecting(object sender, SqlDataSourceSelectingEventArgs e)
    {
        SqlDBManager.PrepareOracleParameters(e.Command.Parameters);
        // CommandTimeout is in seconds: 1200 allows a report query 20 minutes.
        e.Command.CommandTimeout = 1200;
    }

    protected override ReportManager.ReportType ReportType
    {
        get { return ReportManager.ReportType.BatchGeneral; }
    }

    protected override GridView CurrentView
    {
        get { return this.batchesView; }
    }

    protected override string GetGridViewCellText(GridViewRow row, int i)
    {
        // Stage is read from its lblStage label. Count columns and any index outside the enum use
        // the cell's own text, so i = 2 returns Cells[2].Text.
        BatchViewColumnIndex columnIndex = (BatchViewColumnIndex)i;
        switch (columnIndex)
        {
            case BatchViewColumnIndex.Stage:
            {
                return ((Label)row.FindControl("lblStage")).Text;
            }
            case BatchViewColumnIndex.DocCount:
            case BatchViewColumnIndex.PageCount:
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

        // The date settings arrive as strings and go to the dateFrom and dateTo select parameters
        // typed as DateTime.
        UpdateSelectParameter(this.batchesSource, "dateFrom", dateFrom, TypeCode.DateTime);
        UpdateSelectParameter(this.batchesSource, "dateTo", dateTo, TypeCode.DateTime);
    }
}
