using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of CustomReports from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class CustomReports
{
    protected global::System.Web.UI.WebControls.Content dataContent;
    protected global::System.Web.UI.WebControls.Label lblDescription;
    protected global::System.Web.UI.WebControls.Label lblNameValue;
    protected global::System.Web.UI.WebControls.Repeater reportsList;
}
