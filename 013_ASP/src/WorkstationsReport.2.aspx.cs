/*
 * Shows a workstations report whose data comes through the WorkstationsReportParametersUI control
 * rather than through a grid on this page. On the first request Page_Load sets the menu item and
 * applies the current filter. DoApplyFilter copies the start date, the finish date and the
 * workstation types into select parameters of that control's WorkstationsSource. RefreshData hands
 * refreshing to the same control, and the base-page members that expect a grid and a table header
 * receive null here.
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
using AjaxControls;
using Microsoft.Reporting.WebForms;
using System.Configuration.Provider;

public partial class WorkstationsReport : ReportBasePage, IMonitoringPage
{
    /// <summary>
    /// Column positions that GetGridViewCellText casts to; no position has its own branch there.
    /// </summary>
    private enum ArchiveTaskColumnIndex
    {
        BatchID = 0,
        BatchName,
        BatchTypeName,
        PostingDate,
        DeletingDate,
        ExportDate,
        FilmingDate,
        ReloadingDate,
        DeliveryDate
    }

    /// <summary>
    /// Обновление отображаемых данных
    /// </summary>
    public void RefreshData()
    {
        this.WorkstationsReportParametersUI.RefreshData();
    }

    public FCConstants.PageType PageType
    {
        get
        {
            return FCConstants.PageType.WorkstationsReport;
        }
    }

    public bool IsSortable
    {
        get
        {
            // The page offers no sorting.
            return false;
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
        if (!this.IsPostBack)
        {
            SqlDBManager.IsFullNamesListInitialized = false;

            // задаем выделение элемента меню
            Configuration.CurrentMenuItem = "ReportsItem";
            
            this.ApplyCurrentFilter();
        }
    }
    
    /// <summary>
    /// Raised by the parameters control when a report is requested; it routes into
    /// UpdateFilterFromReportMonitoringParameters.
    /// </summary>
    protected void WorkstationsReportParametersUI_ShowReport(object sender, WorkstationsReportParametersUI.ShowDocumentsReportEventArgs e)
    {
        UpdateFilterFromReportMonitoringParameters();
    }

    private void UpdateFilterFromReportMonitoringParameters()
    {
    }

    #region Implementation of ReportBasePage's abstract members

    protected override ReportManager.ReportType ReportType
    {
        get { return ReportManager.ReportType.Documents; }
    }

    protected override GridView CurrentView
    {
        get
        {
            return null;
        }
    }

    protected override void DoApplyFilter(FilterHelper filterHelper)
    {
        string startDate = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.StartDate);
        string finishDate = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.FinishDate);

        string workstationType = filterHelper.GetFilterSettingValue(SqlDBManager.FilterSettingType.WorkstationType);

        // The parameters go to the control's data source, not to one owned by this page, so the
        // control's own binding uses them.
        this.UpdateSelectParameter(this.WorkstationsReportParametersUI.WorkstationsSource, "dateFrom", startDate, System.TypeCode.DateTime);
        this.UpdateSelectParameter(this.WorkstationsReportParametersUI.WorkstationsSource, "dateTo", finishDate, System.TypeCode.DateTime);
        // Workstation types are sent as a String, while both dates are typed as DateTime.
        this.UpdateSelectParameter(this.WorkstationsReportParametersUI.WorkstationsSource, "workstationTypeIDs", workstationType, System.TypeCode.String);
    }

    protected override ITableHeader TableHeader
    {
        get { return null; }
    }

    protected override string GetGridViewCellText(GridViewRow row, int i)
    {
        // With only the default branch, every index returns the plain cell text; for example, i =
        // 3 (PostingDate) returns row.Cells[3].Text.
        ArchiveTaskColumnIndex columnIndex = (ArchiveTaskColumnIndex) i;

        switch (columnIndex)
        {
            default:
                return row.Cells[i].Text;
        }

    }
    #endregion
}
