/*
 * Entry page that on its first request sends the user to DBConnection.aspx when no connection
 * string is configured. Otherwise it checks the database connection and makes sure the current
 * user exists before redirecting to Summary.aspx.
 */
using System;

public partial class _DefaultPage : BasePage
{
    protected System.Web.UI.HtmlControls.HtmlForm form1;

    protected void Page_Load(object sender, EventArgs e)
    {
        if (!IsPostBack)
        {
            string connectionString = Configuration.CurrentConnectionString;

            if (string.IsNullOrEmpty(connectionString))
            {
                Response.Redirect("DBConnection.aspx");
                // The return stops the method so the Summary redirect below is not also attempted.
                return;
            }
            else
            {
                // The connection is checked before the user record is ensured, since both calls
                // use the same connection string.
                SqlDBManager.CheckDBConnection(connectionString);
                SqlDBManager.EnsureUserExists(User.Identity.Name, connectionString);
            }

            Response.Redirect("Summary.aspx");
        }
    }
}
