/*
 * Gives the access-denied page the monitoring-page contract: refreshing does nothing, it reports
 * no page type and is never sortable.
 */
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

public partial class AccessDenied : BasePage, IMonitoringPage
{
    public void RefreshData()
    {
    }

    public FCConstants.PageType PageType
    {
        get { return FCConstants.PageType.None; }
    }

    public bool IsSortable
    {
        get { return false; }
    }  
}
