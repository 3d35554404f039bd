/*
 * Shows the groups of one principal in a list: assigning PrincipalId stores the ID and at once
 * queries and binds, so the list is filled only when the property is set.
 */
using System;
using System.Data;
using System.Configuration;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

public partial class PrincipalGroups : System.Web.UI.UserControl
{
    private int principalId;

    public int PrincipalId
    {
        get { return principalId; }
        set
        {
            principalId = value;
            // This runs on every set, even when the ID is unchanged.
            this.loadDate();
        }
    }

    protected void Page_Load(object sender, EventArgs e)
    {
    }

    private void loadDate()
    {
        DataTable resultTable = SqlDBManager.GetPrincipalGroups(Configuration.CurrentConnectionString, PrincipalId);
        groupsList.DataSource = resultTable;
        groupsList.DataBind();
    }
}
