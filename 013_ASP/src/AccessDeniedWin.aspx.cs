/*
 * Each time the page loads, including postbacks, it makes sure the signed-in user has a database
 * record.
 */
using System;
using System.Configuration;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;

public partial class AccessDeniedWin : BasePage, System.Web.SessionState.IRequiresSessionState
{
    protected void Page_Load(object sender, EventArgs e)
    {
        // An empty name means the request has no signed-in identity, so nothing is written and no
        // blank user is created.
        if (!string.IsNullOrEmpty(User.Identity.Name))
        {
            // Этот пользователь в любом случае должен быть записан в БД
            SqlDBManager.EnsureUserExists(User.Identity.Name, Configuration.CurrentConnectionString);
        }
    }
}
