/*
 * Lists the custom reports as links for users with monitoring permission. On the first request it
 * checks that permission, marks the reports menu item as current and builds one MenuItem per entry
 * from CustomReportHelper. It then binds them to a repeater; postbacks rebuild nothing.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Collections.Generic;
using System.Web.UI.WebControls;

public partial class CustomReports : BasePage,
                                 IMonitoringPage
{
    public void RefreshData()
    {
    }

    #region Properties

    public FCConstants.PageType PageType
    {
        get
        {
            return FCConstants.PageType.CustomReports;
        }
    }

    public bool IsSortable
    {
        get
        {
            return false;
        }
    }

    #endregion

    protected void Page_Load(object sender, EventArgs e)
    {
        if (!IsPostBack)
        {
            int userId = Configuration.CurrentUserId;
            string connStr = Configuration.CurrentConnectionString;

            bool hasPermission = SqlDBManager.HasMonitoringPermission(connStr, userId);

            // Server.Transfer ends the current response, so a user without permission never
            // reaches the list below; false discards the query string and form data.
            if (!hasPermission)
            {
                // User doesn't have permissions to see this page
                Server.Transfer("AccessDenied.aspx", false);
            }

            Configuration.CurrentMenuItem = "ReportsItem";
            loadData();
        }
    }


    #region Private methods

    private void loadData()
    {
        var reportMenuItemList = new List<MenuItem>();
        Dictionary<string, string> customReportFiles = CustomReportHelper.GetCustomReportNameList(this.Server);

        // Each key serves as both the item's value and its file parameter, and the dictionary
        // value is the shown text; a key sales gives CustomReport.aspx?file=sales.
        foreach (string fileName in customReportFiles.Keys)
        {
            MenuItem newItem = new MenuItem(customReportFiles[fileName], fileName);
            
            // Constructing the URL
            newItem.NavigateUrl = string.Format("{0}?file={1}", "CustomReport.aspx", fileName);

            reportMenuItemList.Add(newItem);
        }

        // Bind the repeater to the new list
        reportsList.DataSource = reportMenuItemList;
        reportsList.DataBind();
    }
    #endregion
}
