/*
 * Code-behind for a not-found page; its load handler does nothing.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;

public partial class PageNotFound : System.Web.UI.Page
{
    protected void Page_Load(object sender, EventArgs e)
    {
    }
}
