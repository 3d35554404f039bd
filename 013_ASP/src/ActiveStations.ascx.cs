/*
 * Shows the stations view only when data binding produced at least one row.
 */
using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using System.Data.SqlClient;

public partial class ActiveStations : BaseUserControl
{
    protected void DataBound(object sender, EventArgs e)
    {
        // The check runs on every bind, so a later bind with rows shows the view again.
        if (stationsView.Rows.Count == 0)
            stationsView.Visible = false;
        else
            stationsView.Visible = true;
    }
}
