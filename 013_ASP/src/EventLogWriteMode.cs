/*
 * Code-behind for the event-log write-mode page. It reports its page type and declines sorting. On
 * every load it sends users without admin permission to AccessDenied.aspx.
 */
using System;
using System.Web;

public class EventLogWriteMode : BasePage, IMonitoringPage, System.Web.SessionState.IRequiresSessionState
{
    protected AjaxControlToolkit.ToolkitScriptManager mainScriptManager;
    protected ASP.eventlogwriteeventmodeselector_ascx WriteEventModeSelector;

    public void RefreshData()
    {
    }

    public FCConstants.PageType PageType
    {
        get
        {
            return FCConstants.PageType.EventLogWriteMode;
        }
    }

    public bool IsSortable
    {
        get { return false; }
    }

    protected void Page_Load(object sender, EventArgs e)
    {

        int currentUserId = Configuration.CurrentUserId;
        

        string connString = Configuration.CurrentConnectionString;

        bool hasPermissions = SqlDBManager.HasAdminPermission(connString, currentUserId);
        // Checked on postbacks too. Server.Transfer ends this page's processing, so the menu item
        // below is set only for users with admin permission.
        if (!hasPermissions)
            Server.Transfer("AccessDenied.aspx", false);


        if (!IsPostBack)
        {
            Configuration.CurrentMenuItem = "SettingsItem";
        }
    }
}
