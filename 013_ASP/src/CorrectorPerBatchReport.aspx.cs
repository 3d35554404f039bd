/*
 * Builds a report of batches per verifying user from a stored procedure that runs through the
 * SqlDataSource verificatorsSource and is shown in the verificatorsView grid. Page_Load points the
 * data source at the current connection and picks the procedure name by database type. On the
 * first request it also applies the current filter, and DoApplyFilter turns those filter settings
 * into typed select parameters. Each select passes through DataSelecting before it runs, and the
 * base page reads grid cells back through GetGridViewCellText.
 */
using System;
using System.Configuration;
using System.Web;
using System.Web.Profile;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using Microsoft.Reporting.WebForms;
using System.Configuration.Provider;

public partial class CorrectorPerBatchReport : ReportBasePage, IMonitoringPage
{
    /// <summary>
    /// Positions of the grid's columns, in order, used to decide which cells are read from labels
    /// rather than from plain cell text.
    /// </summary>
    private enum VerificatorViewColumnIndex
    {
        UserName = 0,
        BatchType,
        BatchName,
        DocCount,
        PageCount,
        TotalTime
    }

    /// <summary>
    /// Обновление отображаемых данных
    /// </summary>
    public void RefreshData()
    {
        // Rebinding makes the data source select again, so the current parameters and
        // DataSelecting apply to the refreshed rows.
        this.verificatorsView.DataBind();
    }

    public FCConstants.PageType PageType
    {
        get
        {
            return FCConstants.PageType.VerificatorBatchReport;
        }
    }

    public bool IsSortable
    {
        get
        {
            return true;
        }
    }

    protected ASP.global_asax ApplicationInstance
    {
        get
        {
            return (ASP.global_asax)this.Context.ApplicationInstance;
        }
    }

    protected DefaultProfile Profile
    {
        get
        {
            return (DefaultProfile)this.Context.Profile;
        }
    }

    public FilteredPage Master
    {
        get
        {
            return (FilteredPage)base.Master;
        }
    }

    protected void Page_Load(object sender, EventArgs e)
    {
        // The menu selection and the filter are set only on the first request; postbacks keep the
        // state built then.
        if (!this.IsPostBack)
        {
            SqlDBManager.IsFullNamesListInitialized = false;

            // задаем выделение элемента меню
            Configuration.CurrentMenuItem = "ReportsItem";
            
            this.ApplyCurrentFilter();
        }

        // Runs on every request, postbacks included, so the data source is configured before any
        // binding in this request.
        verificatorsSource.ConnectionString = Configuration.CurrentConnectionString;
        verificatorsSource.ProviderName = SqlDBManager.GetProviderName();

        // Oracle gets "EL_GetCorrectorsBatchReport"; every other supported type gets
        // "EventLog_GetCorrectorsBatchReport".
        verificatorsSource.SelectCommand =
            SqlDBManager.GetCurrentSQLType() != SqlDBManager.SupportedSQLType.Oracle
                ? "EventLog_GetCorrectorsBatchReport"
                : "EL_GetCorrectorsBatchReport";
    }

    protected void DataSelecting(object sender, SqlDataSourceSelectingEventArgs e)
    {
        // Parameters are prepared before the command runs; the timeout is in seconds, so 1200
        // allows twenty minutes for a long report query.
        SqlDBManager.PrepareOracleParameters(e.Command.Parameters);
        e.Command.CommandTimeout = 1200;
    }

    #region Implementation of ReportBasePage's abstract members

    protected override ReportManager.ReportType ReportType
    {
        get { return ReportManager.ReportType.BatchVerificators; }
    }

    protected override GridView CurrentView
    {
        get { return this.verificatorsView; }
    }

    protected override void DoApplyFilter(FilterHelper filterHelper)
    {
        string startDate = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        string finishDate = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);
        string operatorId = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Operator);

        string batchTypeId = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.BatchType);

        // Parameter names must match those the stored procedure expects; the batch type and user
        // ids are sent as Int32 and the two dates as DateTime.
        this.UpdateSelectParameter(this.verificatorsSource, "batchTypeId", batchTypeId, System.TypeCode.Int32);
        this.UpdateSelectParameter(this.verificatorsSource, "dateFrom", startDate, System.TypeCode.DateTime);
        this.UpdateSelectParameter(this.verificatorsSource, "dateTo", finishDate, System.TypeCode.DateTime);
        this.UpdateSelectParameter(this.verificatorsSource, "userId", operatorId,
                                   System.TypeCode.Int32);
    }

    protected override ITableHeader TableHeader
    {
        get { return this.tableHeader; }
    }

    protected override string GetGridViewCellText(GridViewRow row, int i)
    {
        // The UserName and TotalTime columns hold their text in a Label, so it is found by control
        // ID. For example, i = 0 reads lblUserName, i = 5 reads lblTotalTime, and i = 2 falls to
        // the default and reads row.Cells[2].Text.
        VerificatorViewColumnIndex columnIndex = (VerificatorViewColumnIndex) i;

        switch (columnIndex)
        {
            case VerificatorViewColumnIndex.UserName:
                return ((Label)row.FindControl("lblUserName")).Text;

            case VerificatorViewColumnIndex.TotalTime:
                return ((Label)row.FindControl("lblTotalTime")).Text;

            default:
                return row.Cells[i].Text;
        }

    }

    #endregion
}
