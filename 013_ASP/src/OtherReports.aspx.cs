/*
 * Shows a list of links to report pages, but only to users with monitoring permission. On the
 * first request, Page_Load checks that permission, marks the reports menu item as current and
 * binds seven menu items to reportsList. RefreshData does nothing here, and IsSortable always
 * returns false.
 */
using System;
using System.Collections.Generic;
using System.Web.UI.WebControls;

public partial class OtherReports : BasePage, System.Web.SessionState.IRequiresSessionState, IMonitoringPage
{
    public void RefreshData()
    {
    }

    /// <summary>
    /// Get the page type.
    /// </summary>
    public FCConstants.PageType PageType
    {
        get { return FCConstants.PageType.OtherReports; }
    }

    public bool IsSortable
    {
        get { return false; }
    }

    protected void Page_Load(object sender, EventArgs e)
    {      
        // The permission check and the list binding run only on the first request, not on
        // postbacks.
        if (!IsPostBack)
        {
            int userID = Configuration.CurrentUserId;
            string connString = Configuration.CurrentConnectionString;
            if (!SqlDBManager.HasMonitoringPermission(connString, userID))
            {
                // Server.Transfer ends processing of this page, so users without permission never
                // reach the menu or list setup; false drops the query string and form values.
                Server.Transfer("AccessDenied.aspx", false);
            }
            Configuration.CurrentMenuItem = "ReportsItem";
            
            loadData();
        }
    }

    private void loadData()
    {
        List<MenuItem> items = new List<MenuItem>();
        // The arguments are text, value, image URL (left empty) and target page, and the order of
        // the adds sets the order of the links.
        MenuItem mi = new MenuItem(ResourceHelper.LoadResString("MENU_ITEM_REPORTS_BATCHES"), "BatchReportItem", "", "BatchesReport.aspx");
        items.Add(mi);

        mi = new MenuItem(ResourceHelper.LoadResString("MENU_ITEM_REPORTS_VERIFICATOR_FULL"), "FullVerificatorItem", "", "VerificatorsFullReport.aspx");
        items.Add(mi);

        mi = new MenuItem(ResourceHelper.LoadResString("MENU_ITEM_REPORTS_VERIFICATOR_GENERAL"), "GeneralVerificatorItem", "", "VerificatorsGeneralReport.aspx");
        items.Add(mi);

        mi = new MenuItem(ResourceHelper.LoadResString("MENU_ITEM_REPORTS_CORRECTOR_FULL"), "FullCorrectorItem", "", "CorrectorFullReport.aspx");
        items.Add(mi);

        mi = new MenuItem(ResourceHelper.LoadResString("MENU_ITEM_REPORTS_CORRECTOR_GENERAL"), "GeneralCorrectorItem", "", "CorrectorGeneralReport.aspx");
        items.Add(mi);

        mi = new MenuItem(ResourceHelper.LoadResString("MENU_ITEM_REPORTS_CORRECTOR_PER_BATCH"), "CorrectorPerBatchItem", "", "CorrectorPerBatchReport.aspx");
        items.Add(mi);

        mi = new MenuItem(ResourceHelper.LoadResString("MENU_ITEM_REPORTS_SCANNERS_FULL"), "FullScannersItem", "", "ScannersFullReport.aspx");
        items.Add(mi);

        this.reportsList.DataSource = items;
        this.reportsList.DataBind();
    }
}
