/*
 * Shows the access-denied page: on load it passes the current identity name to
 * SqlDBManager.EnsureUserExists, then replaces the label text with an operator-permission message
 * when the requested URL ends in CustomReport.aspx.
 */
using System;
using System.Configuration;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.SessionState;

public partial class AccessDenied : BasePage, IRequiresSessionState
{
    protected void Page_Load(object sender, EventArgs e)
    {
        //creating user if it does not exist
        SqlDBManager.EnsureUserExists(User.Identity.Name, Configuration.CurrentConnectionString);

        if(Request.Url.Segments.Length > 0)
        {
            string filename = Request.Url.Segments[Request.Url.Segments.Length - 1];
            // Only the last URL segment is compared, ignoring case, so "customreport.aspx" also
            // matches.
            if(filename.Equals("CustomReport.aspx", StringComparison.InvariantCultureIgnoreCase))
            {
                lblText.Text = ResourceHelper.LoadResString("MSG_USER_DOESNT_HAVE_OPERATOR_PERMISSION");
            }
        }
    }
}
