/*
 * Shows SLA batches for the current project in a grid bound to a SQL data source. On first load
 * the page marks the monitoring menu item, sets the project id and applies the saved filter, which
 * DoApplyFilter turns into stage, batch type and batch name select parameters. Every load then
 * sets the source's connection string and provider. Before each query DataSelecting prepares the
 * parameters for Oracle and raises the timeout, and afterwards the returned row count is written
 * into the table header.
 */
using System;
using System.Configuration;
using System.Web;
using System.Web.Profile;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;

/// <summary>
/// Страница SLA Batch
/// </summary>
public partial class SLABatches : ReportBasePage, IMonitoringPage
{
    /// <summary>
    /// Member positions must match the grid's column order, because GetGridViewCellText casts a
    /// column index straight to this enum.
    /// </summary>
    enum SLABatchsViewColumnIndex
    {
        Id,
        BatchName,
        Priority,
        SLAEndOfProcessing,
        ExpireTime,
        ElapsedEndOfProcessing,
        Stage,
        StageTime
    }

    public void RefreshData()
    {
        // Resets the project id so the rebind uses the current project even if it changed after
        // the first load, then DataBind reruns the query.
        this.slaBatchsSource.SelectParameters["projectId"].DefaultValue = Configuration.CurrentProjectId.ToString();
        slaBatchsView.DataBind();
    }

    public FCConstants.PageType PageType
    {
        get
        {
            return FCConstants.PageType.SLABatchs;
        }
    }

    #region IMonitoringPage Members

    public bool IsSortable
    {
        get { return true; }
    }

    #endregion

    protected void Page_Load(object sender, EventArgs e)
    {
        // Read on every request, postbacks included, and assigned to the source below.
        string connectionString = Configuration.CurrentConnectionString;

        if (!IsPostBack)
        {
            Configuration.CurrentMenuItem = "MonitoringItem";
            this.slaBatchsSource.SelectParameters["projectId"].DefaultValue = Configuration.CurrentProjectId.ToString();
            // Runs only on first load, so filter parameters set here carry into later postbacks
            // only if the source keeps them.
            ApplyCurrentFilter();            
        }
        
        slaBatchsSource.ConnectionString = connectionString;
        slaBatchsSource.ProviderName = SqlDBManager.GetProviderName();
    }

    protected void DataSelecting(object sender, SqlDataSourceSelectingEventArgs e)
    {
        SqlDBManager.PrepareOracleParameters(e.Command.Parameters);
        // The timeout is 1200 seconds, which is 20 minutes, for slow SLA queries.
        e.Command.CommandTimeout = 1200;
    }

    #region Report Base Members

    protected override ReportManager.ReportType ReportType
    {
        get { return ReportManager.ReportType.SLABatchs; }
    }

    protected override GridView CurrentView
    {
        get { return slaBatchsView; }
    }

    protected override ITableHeader TableHeader
    {
        get { return tableHeader; }
    }

    protected override string GetGridViewCellText(GridViewRow row, int i)
    {
        // Example: i = 1 becomes BatchName and reads the lblBatchName label, while an index past 7
        // falls to the default case and returns the raw cell text.
        SLABatchsViewColumnIndex col = (SLABatchsViewColumnIndex)i;
        switch (col)
        {
            case SLABatchsViewColumnIndex.Id:
                return row.Cells[i].Text;
            case SLABatchsViewColumnIndex.BatchName:
                // Each label must exist in the row's template, since a null from FindControl would
                // throw when its Text is read.
                return ((Label)row.FindControl("lblBatchName")).Text;
            case SLABatchsViewColumnIndex.Priority:
                return ((Label)row.FindControl("lblPriority")).Text;
            case SLABatchsViewColumnIndex.SLAEndOfProcessing:
                return ((Label)row.FindControl("lblSLAEndOfProcessing")).Text;
            case SLABatchsViewColumnIndex.ExpireTime:
                return ((Label)row.FindControl("lblExpireTime")).Text;
            case SLABatchsViewColumnIndex.ElapsedEndOfProcessing:
                return ((Label)row.FindControl("lblElapsedEndOfProcessing")).Text;
            case SLABatchsViewColumnIndex.Stage:
                return ((Label)row.FindControl("lblStage")).Text;
            case SLABatchsViewColumnIndex.StageTime:
                return ((Label)row.FindControl("lblStageTime")).Text;
            default:
                return row.Cells[i].Text;
        }
    }

    protected override void DoApplyFilter(FilterHelper filterHelper)
    {
        string stage = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Stage);
        string batchType = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchType);
        string batchName = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchName);

        // Batch type and stage are passed as Int32 values, and batch name as a string.
        UpdateSelectParameter(slaBatchsSource, "batchTypeId", batchType, TypeCode.Int32);
        UpdateSelectParameter(slaBatchsSource, "stageType", stage, TypeCode.Int32);
        UpdateSelectParameter(slaBatchsSource, "batchName", batchName, TypeCode.String);
    }

    #endregion
    
    void updateTableHeaderText(int batchCount)
    {
        // The resource string is used as a format, and the count fills its first placeholder.
        this.tableHeader.Text = string.Format(ResourceHelper.LoadResString("MSG_EXPIRE_BATCHES_TABLE_HEADER"), batchCount);
    }

    protected void slaBatchsSource_Selected(object sender, SqlDataSourceStatusEventArgs e)
    {
        // The row count reported by the select is shown as the batch count.
        updateTableHeaderText(e.AffectedRows);
    }

    protected void DataSelected(object sender, ObjectDataSourceStatusEventArgs e)
    {

    }
}
