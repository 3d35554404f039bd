/*
 * Serves the downloads page, which offers a scan station installer and culture-specific help
 * pages. It also implements IMonitoringPage, reporting its page type and that it cannot be sorted.
 * On the first request, Page_Load marks the downloads menu item and wires the two help buttons to
 * open pages in a new browser window. The URLs for those pages come from two culture switches. The
 * install button redirects the browser to the installer path.
 */
using System;
using System.Configuration;
using System.Security.Permissions;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;



public partial class Downloads : BasePage, System.Web.SessionState.IRequiresSessionState, IMonitoringPage
{
    #region IMonitoringPage
    public void RefreshData()
    {

    }
    /// <summary>
    /// The page reports itself as the Downloads page type through the monitoring interface, so
    /// shared code can identify it without checking its class.
    /// </summary>
    public FCConstants.PageType PageType
    {
        get
        {
            return FCConstants.PageType.Downloads;
        }
    }

    /// <summary>
    /// Returning false tells callers of the interface that this page has no sortable data.
    /// </summary>
    public bool IsSortable
    {
        get
        {
            return false;
        }
    }

    #endregion
    /// <summary>
    /// The menu item and client scripts are set only when the page is first requested and are not
    /// reassigned on postbacks.
    /// </summary>
    protected void Page_Load(object sender, EventArgs e)
    {
        if (!IsPostBack)
        {
            // menu
            Configuration.CurrentMenuItem = "DownloadsItem";

            // help links
            lbtnShowHelp.OnClientClick = string.Format("window.open('{0}');return false;", getHelpPageUrl());
            // The trailing "return false" cancels the button's own postback, so a click only opens
            // the help page in a new window. The path is relative and is resolved against the
            // current page's URL.
            lbtnShowReq.OnClientClick = string.Format("window.open('{0}');return false;", getRequirementsPageUrl());
        }
    }
    /// <summary>
    /// The path goes up one folder from the current page. Response.Redirect with only a URL also
    /// ends the current response, so no code after this call runs.
    /// </summary>
    protected void btnInstall_Click(object sender, EventArgs e)
    {
        Response.Redirect("../Monitoring/ScanStationInstall/ScanStationFCLauncher.application");
    }

    /// <summary>
    /// Matching is exact and case-sensitive on the culture name. For example, "en-GB" maps to
    /// English and "pt-BR" to Portuguese(Brazilian), but "ru-RU" matches no case and falls to the
    /// English default.
    /// </summary>
    private string getHelpPageUrl()
    {
        switch (Configuration.CurrentCulture)
        {
            case "en-US":
            case "en-GB":
            case "en":
                return "Help/English/webstations/monitoringconsole/scanstationinstall.htm ";
            case "ru":
                return "Help/Russian/webstations/monitoringconsole/scanstationinstall.htm ";
            case "zh-CHS":
            case "zh-Hans":
                return "Help/Chinese/webstations/monitoringconsole/scanstationinstall.htm ";
            case "es":
                return "Help/Spanish/webstations/monitoringconsole/scanstationinstall.htm ";
            case "pl":
                return "Help/Polish/webstations/monitoringconsole/scanstationinstall.htm ";
            case "cs":
                return "Help/Czech/webstations/monitoringconsole/scanstationinstall.htm ";
            case "hu":
                return "Help/Hungarian/webstations/monitoringconsole/scanstationinstall.htm ";
            case "it":
                return "Help/Italian/webstations/monitoringconsole/scanstationinstall.htm ";
            case "pt-BR":
                return "Help/Portuguese(Brazilian)/webstations/monitoringconsole/scanstationinstall.htm ";
            case "sr":
                return "Help/Serbian/webstations/monitoringconsole/scanstationinstall.htm ";
            case "ko":
                return "Help/Korean/webstations/monitoringconsole/scanstationinstall.htm ";
            case "fr":
                return "Help/French/webstations/monitoringconsole/scanstationinstall.htm ";
            case "de":
                return "Help/German/webstations/monitoringconsole/scanstationinstall.htm ";
            // Any culture without its own folder gets the English help page.
            default:
                return "Help/English/webstations/monitoringconsole/scanstationinstall.htm ";
        }
    }

    /// <summary>
    /// Uses the same culture-to-folder mapping and the same English fallback as getHelpPageUrl, but
    /// points to the requirements page.
    /// </summary>
    private string getRequirementsPageUrl()
    {
        switch (Configuration.CurrentCulture)
        {
            case "en-US":
            case "en-GB":
            case "en":
                return "Help/English/webstations/monitoringconsole/scanstationreq.htm";
            case "ru":
                return "Help/Russian/webstations/monitoringconsole/scanstationreq.htm";
            case "zh-CHS":
            case "zh-Hans":
                return "Help/Chinese/webstations/monitoringconsole/scanstationreq.htm";
            case "es":
                return "Help/Spanish/webstations/monitoringconsole/scanstationreq.htm";
            case "pl":
                return "Help/Polish/webstations/monitoringconsole/scanstationreq.htm";
            case "cs":
                return "Help/Czech/webstations/monitoringconsole/scanstationreq.htm";
            case "hu":
                return "Help/Hungarian/webstations/monitoringconsole/scanstationreq.htm";
            case "it":
                return "Help/Italian/webstations/monitoringconsole/scanstationreq.htm";
            case "pt-BR":
                return "Help/Portuguese(Brazilian)/webstations/monitoringconsole/scanstationreq.htm";
            case "sr":
                return "Help/Serbian/webstations/monitoringconsole/scanstationreq.htm";
            case "ko":
                return "Help/Korean/webstations/monitoringconsole/scanstationreq.htm";
            case "fr":
                return "Help/French/webstations/monitoringconsole/scanstationreq.htm";
            case "de":
                return "Help/German/webstations/monitoringconsole/scanstationreq.htm";
            default:
                return "Help/English/webstations/monitoringconsole/scanstationreq.htm";
        }
    }
}
