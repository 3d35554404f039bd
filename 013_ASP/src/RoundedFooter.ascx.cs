/*
 * Has no behaviour of its own: Page_Load is empty, and the two properties only cast the request's
 * profile and application objects to the site's typed classes.
 */
using System;
using System.Web;
using System.Web.Profile;
using System.Web.UI;
using System.Web.UI.WebControls;
using ASP;

/// <summary>
/// Footer with rounded corners
/// </summary>
public partial class RoundedFooter : System.Web.UI.UserControl
{

    protected void Page_Load(object sender, EventArgs e)
    {

    }

    #region Properties

    protected DefaultProfile Profile
    {
        get { return (DefaultProfile)Context.Profile; }
    }
    protected global_asax ApplicationInstance
    {
        get { return (global_asax)Context.ApplicationInstance; }
    }

    #endregion
}
