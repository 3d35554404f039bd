/*
 * Reads and writes the priority drop-down's selection, treating the "-1" item as no priority. The
 * control adds no items itself.
 */
using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

public class PrioritySelector : System.Web.UI.UserControl
{
    protected DropDownList priorityList;

    public string Priority 
    {
        get
        {
            if (priorityList.SelectedValue == (-1).ToString())
                return String.Empty;
            else
                return priorityList.SelectedValue;
        }
        set
        {
            // Null or empty selects "-1". Any other value must already be an item in the list.
            priorityList.SelectedValue = (!String.IsNullOrEmpty(value)) ? value : (-1).ToString();
        }
    }

    protected void Page_Load(object sender, EventArgs e)
    {}
}
