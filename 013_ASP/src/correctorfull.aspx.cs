/*
 * Shows the full corrector report in a grid bound to a SQL data source, filtered by date range and
 * operator. On the first request, Page_Load clears the IsFullNamesListInitialized flag, sets the
 * menu item and applies the stored filter. On every request it sets the connection, provider and
 * select command. DoApplyFilter maps the filter settings onto select parameters, and
 * GetGridViewCellText gives the base class each cell's text by column.
 */
using System;
using System.Configuration;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;

public partial class CorrectorFullReport : ReportBasePage, IMonitoringPage
{

    #region constants

    /// <summary>
    /// Each value is a grid column position, with UserName first because this grid has no checkbox
    /// column.
    /// </summary>
    private enum CorrectorViewColumnIndex
    {
        UserName = 0,
        TaskId,
        BatchName,
        Stage,
        TotalTime,
        DocPageCount,
        RuleErrors,
        RuleWarnings,
        AssemblingErrors,
        Speed
    }

    #endregion

    #region Public members

    public void RefreshData()
    {
        correctorsView.DataBind();
    }

    public FCConstants.PageType PageType
    {
        get
        {
            return FCConstants.PageType.CorrectorFullReport;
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
        if (IsPostBack == false)
        {
            // Clearing this SqlDBManager flag is limited to the first request.
            SqlDBManager.IsFullNamesListInitialized = false;
            Configuration.CurrentMenuItem = "ReportsItem";
            ApplyCurrentFilter();
        }

        correctorsSource.ConnectionString = Configuration.CurrentConnectionString;
        correctorsSource.ProviderName = SqlDBManager.GetProviderName();
        // The command name depends on the database type: Oracle uses
        // "ELog_GetCorrectorsFullReport", and any other type uses
        // "EventLog_GetCorrectorsFullReport".
        correctorsSource.SelectCommand = (SqlDBManager.GetCurrentSQLType() != SqlDBManager.SupportedSQLType.Oracle) ? "EventLog_GetCorrectorsFullReport" : "ELog_GetCorrectorsFullReport";
    }

    protected void DataSelecting(object sender, SqlDataSourceSelectingEventArgs e)
    {
        // The command's parameters go through PrepareOracleParameters, and the timeout is raised
        // to 1200 seconds.
        SqlDBManager.PrepareOracleParameters(e.Command.Parameters);
        e.Command.CommandTimeout = 1200;
    }

    #endregion

    #region Protected members

    protected override ReportManager.ReportType ReportType
    {
        get
        {
            return ReportManager.ReportType.FullCorrectors;
        }
    }

    protected override GridView CurrentView
    {
        get
        {
            return this.correctorsView;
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
    /// For example, i = 0 maps to UserName and is read from "lblUserName". i = 2 maps to BatchName
    /// and is read from row.Cells[2].Text.
    /// </summary>
    protected override string GetGridViewCellText(GridViewRow row, int i)
    {
        CorrectorViewColumnIndex columnIndex = (CorrectorViewColumnIndex)i;                 
        switch (columnIndex)
        {
            case CorrectorViewColumnIndex.UserName:
                return ((Label)row.FindControl("lblUserName")).Text;

            case CorrectorViewColumnIndex.TaskId:
            case CorrectorViewColumnIndex.BatchName:
            case CorrectorViewColumnIndex.RuleErrors:
            case CorrectorViewColumnIndex.RuleWarnings:
            case CorrectorViewColumnIndex.AssemblingErrors:
                return row.Cells[i].Text;

            case CorrectorViewColumnIndex.Stage:
                return ((Label)row.FindControl("lblStage")).Text; 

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

    /// <summary>
    /// Applies the specified filter values to the corrector full report page
    /// </summary>
    /// <param name="filterHelper">Parameter with the filter setting current values</param>
    protected override void DoApplyFilter(FilterHelper filterHelper)
    {
        // StartDate maps to dateFrom and FinishDate to dateTo, both as DateTime. Operator maps to
        // userId as Int32.
        string iimeFilterValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        string finishDateFilterValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);
        string operatorFilterValue = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.Operator);

        // Update the page sql cursor select parameters using the filter setting values
        UpdateSelectParameter(correctorsSource, "dateFrom", iimeFilterValue, TypeCode.DateTime);
        UpdateSelectParameter(correctorsSource, "dateTo", finishDateFilterValue, TypeCode.DateTime);
        UpdateSelectParameter(correctorsSource, "userId", operatorFilterValue, TypeCode.Int32);
    }

    #endregion

    #region ApplicationSettings auto-generated base class refrences
    protected System.Web.Profile.DefaultProfile Profile
    {
        get
        {
            return ((System.Web.Profile.DefaultProfile)(this.Context.Profile));
        }
    }

    protected ASP.global_asax ApplicationInstance
    {
        get
        {
            return ((ASP.global_asax)(this.Context.ApplicationInstance));
        }
    }

    public FilteredPage Master
    {
        get
        {
            return ((FilteredPage)(base.Master));
        }
    }
    #endregion
}
