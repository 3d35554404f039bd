/*
 * Shows the current project's tasks in the tasksView grid, fed by tasksSource, and fits into both
 * ReportBasePage and the monitoring pages. Page_Load sets the project, menu item and filter on the
 * first request, and the connection and provider on every request. DoApplyFilter copies the filter
 * settings into select parameters, and DataSelecting adjusts the command just before the query
 * runs. GetGridViewCellText reads each cell's display text for the base page.
 */
using System;
using System.Web.UI.WebControls;

public partial class MonitoringTasks : ReportBasePage, IMonitoringPage
{
    /// <summary>
    /// Индексы колонок таблицы заданий
    /// </summary>
    private enum TasksViewColumnIndex
    {
        Id = 0,
        Priority = 1,
        UserName = 2,
        BatchName = 3,
        DocPageCount = 4,
        Stage = 5,
        State = 6
    }

    /// <summary>
    /// Hides the base Master with a typed version; the cast throws if the page uses a master page
    /// of another type.
    /// </summary>
    public new FilteredPage Master { get { return (FilteredPage)base.Master; } }

    #region IMonitoringPage Members

    /// <summary>
    /// Обновить данные страницы
    /// </summary>
    public void RefreshData()
    {
        // Reloads the project id before binding, so a refresh follows a project change made since
        // the page was first loaded.
        tasksSource.SelectParameters["projectId"].DefaultValue = Configuration.CurrentProjectId.ToString();
        tasksView.DataBind();
    }

    /// <summary>
    /// Тип страницы (заданий)
    /// </summary>
    public FCConstants.PageType PageType
    {
        get { return FCConstants.PageType.Tasks; }
    }

    public bool IsSortable
    {
        get { return true; }
    }

    #endregion

    protected override ReportManager.ReportType ReportType
    {
        get { return ReportManager.ReportType.Tasks; }
    }

    protected override GridView CurrentView
    {
        get { return tasksView; }
    }

    protected override ITableHeader TableHeader
    {
        get { return tableHeader; }
    }

    protected void Page_Load(Object sender, EventArgs e)
    {
        string connectionString = Configuration.CurrentConnectionString;
        // The menu item, project parameter and filter are set only on the first request; a
        // postback keeps the earlier values.
        if (!IsPostBack)
        {
            Configuration.CurrentMenuItem = "MonitoringItem";
            tasksSource.SelectParameters["projectId"].DefaultValue = Configuration.CurrentProjectId.ToString();
            ApplyCurrentFilter();
        }
        // Runs on postbacks too, so the data source has its connection and provider before any
        // later binding.
        tasksSource.ConnectionString = connectionString;
        tasksSource.ProviderName = SqlDBManager.GetProviderName();
    }

    protected void DataSelecting(Object sender, SqlDataSourceSelectingEventArgs e)
    {
        SqlDBManager.PrepareOracleParameters(e.Command.Parameters);
        // CommandTimeout is in seconds, so the query may run up to 20 minutes.
        e.Command.CommandTimeout = 1200;
    }

    protected override string GetGridViewCellText(GridViewRow row, int i)
    {
        // The cast maps the column position to the enum, e.g. i = 3 gives BatchName and the text
        // of lblBatchName; an index above 6 falls to default and reads the plain cell text.
        var columnIndex = (TasksViewColumnIndex)i;
        switch (columnIndex)
        {
            case TasksViewColumnIndex.Id:
                return row.Cells[i].Text;
            case TasksViewColumnIndex.Priority:
                return ((Label) row.FindControl("lblPriority")).Text;
            case TasksViewColumnIndex.UserName:
                return ((Label) row.FindControl("lblUserName")).Text;
            case TasksViewColumnIndex.BatchName:
                return ((Label) row.FindControl("lblBatchName")).Text;
            case TasksViewColumnIndex.DocPageCount:
                return ((Label) row.FindControl("lblDocCount")).Text;
            case TasksViewColumnIndex.Stage:
                return ((Label) row.FindControl("lblStage")).Text;
            case TasksViewColumnIndex.State:
                return ((Label) row.FindControl("lblState")).Text;
            default:
                return row.Cells[i].Text;
        }
    }

    /// <summary>
    /// Reads five filter settings and writes each into its select parameter with the given type;
    /// stageIds stays a string while the others are typed as Int32.
    /// </summary>
    protected override void DoApplyFilter(FilterHelper filterHelper)
    {
        string operatorFilterValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Operator);
        string stageFilterValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Stage);
        string priorityFilterValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Priority);
        string stateFilterValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.TaskState);
        string batchFilterValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchId);

        UpdateSelectParameter(tasksSource, "userId", operatorFilterValue, TypeCode.Int32);
        UpdateSelectParameter(tasksSource, "stageIds", stageFilterValue, TypeCode.String);
        UpdateSelectParameter(tasksSource, "priority", priorityFilterValue, TypeCode.Int32);
        UpdateSelectParameter(tasksSource, "state", stateFilterValue, TypeCode.Int32);
        UpdateSelectParameter(tasksSource, "batchId", batchFilterValue, TypeCode.Int32);
    }

    /// <summary>
    /// Falls back to the session user when userName is null or empty, e.g. "" returns
    /// sessionUserName.
    /// </summary>
    protected string GetUserName(string userName, string sessionUserName)
    {
        if (!string.IsNullOrEmpty(userName))
        {
            return userName;
        }
        return sessionUserName;
    }
}
