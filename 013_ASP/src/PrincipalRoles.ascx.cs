/*
 * Shows a repeater of every role held by one principal. Setting PrincipalId stores the id and at
 * once queries and binds the roles, so the list matches the last id assigned. MakeDetailsRef
 * builds detail links for that same stored id.
 */
using System;
using System.Configuration;
using System.Web;
using System.Web.Profile;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;
using ASP;

public partial class PrincipalRoles : System.Web.UI.UserControl
{
    private int principalId;
    public int PrincipalId
    { 
        get { return principalId; }
        set 
        {
            principalId = value;
            // Binding happens here, not in Page_Load, so the roles are loaded only when the host
            // sets this property, and each assignment runs the query again.
            loadDate();
        } 
    }


    /// <summary>
    /// Any nonzero principalType picks the group page: with id 7, roleType 3 and type 2 it gives
    /// "GroupPrincipal.aspx?id=7&amp;rt=3", while type 0 gives "UserPrincipal.aspx?id=7&amp;rt=3".
    /// </summary>
    public String MakeDetailsRef(int roleType, int principalType)
    {
        if (principalType != 0)
        {
            return (string.Format("{0}?id={1}&rt={2}", "GroupPrincipal.aspx", principalId, roleType));
        }
        else
        {
            return (string.Format("{0}?id={1}&rt={2}", "UserPrincipal.aspx", principalId, roleType));
        }
    }
    protected void Page_Load(object sender, EventArgs e)
    { }

    private void loadDate()
    {
        rolesList.DataSource = SqlDBManager.GetPrincipalAllRoles(Configuration.CurrentConnectionString, PrincipalId);
        rolesList.DataBind();
    }

    protected DefaultProfile Profile
    {
        get { return (DefaultProfile)Context.Profile; }
    }
    protected global_asax ApplicationInstance
    {
        get { return (global_asax)Context.ApplicationInstance; }
    }
}
