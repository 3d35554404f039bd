using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of GroupsPrincipal from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class GroupsPrincipal
{
    protected global::System.Web.UI.WebControls.Content dataContent;
}
