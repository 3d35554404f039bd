/*
 * A monitoring page whose RefreshData tells its active-stations, stages, productivity and
 * error-log controls to refresh, in that order. It reports itself as the Home page type and as not
 * sortable. On the first, non-postback load it marks "HomeItem" as the current menu item.
 */
using System;
using System.Web;
using System.Web.Profile;
using System.Web.SessionState;

public class Home : BasePage, IMonitoringPage,IRequiresSessionState
{
    protected ASP.stagesbrief_ascx stages;
    protected ASP.errorlog_ascx errorLog;
    protected ASP.productivity_ascx productivity;
    protected ASP.activestations_ascx activeStations;

    public void RefreshData()
    {
        activeStations.RefreshData();
        stages.RefreshData();
        productivity.RefreshData();
        errorLog.RefreshData();
    }

    #region IMonitoringPage Members

    public FCConstants.PageType PageType
    {
        get
        {
            return FCConstants.PageType.Home;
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
         Configuration.CurrentMenuItem = "HomeItem";
      }
    }

    /// <summary>
    /// Casts the request's profile to DefaultProfile; a profile of any other type makes the cast
    /// throw.
    /// </summary>
    protected DefaultProfile Profile
    {
        get
        {
            return (DefaultProfile)this.Context.Profile;
        }
    }

    protected ASP.global_asax ApplicationInstance
    {
        get
        {
            return (ASP.global_asax)this.Context.ApplicationInstance;
        }
    }
}
