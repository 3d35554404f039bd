/*
 * Builds the monitoring summary page out of six user controls covering stages, the error log, SLA,
 * license info, productivity and active stations. RefreshData forwards the refresh to
 * activeStations, stages, productivity, errorLog and licenseInfo, in that order.
 */
using System;
using System.Configuration;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using System.Data.SqlClient;

public partial class Summary : BasePage, IMonitoringPage
{
    /// <summary>
    /// These fields are typed with the classes generated for the .ascx controls, so their
    /// RefreshData methods can be called directly.
    /// </summary>
    protected ASP.stagesbrief_ascx stages;
    protected ASP.errorlog_ascx errorLog;
    protected ASP.sla_ascx sla;
    protected ASP.licenseinfo_ascx licenseInfo;
    protected ASP.productivity_ascx productivity;
    protected ASP.activestations_ascx activeStations;

    public void RefreshData()
    {
        activeStations.RefreshData();
        stages.RefreshData();
        productivity.RefreshData();
        errorLog.RefreshData();
        licenseInfo.RefreshData();
    }

    public FCConstants.PageType PageType
    {
        get
        {
            return FCConstants.PageType.Summary;
        }
    }

    public bool IsSortable
    {
        get
        {
            return false;
        }
    }

    #region Events

    protected void Page_Load(object sender, EventArgs e)
    {
        if (!IsPostBack)
        {
            Configuration.CurrentMenuItem = "MonitoringItem";
        }
    }

    #endregion

}
