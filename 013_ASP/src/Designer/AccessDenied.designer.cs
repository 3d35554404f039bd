using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of AccessDenied from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class AccessDenied
{
    protected global::System.Web.UI.WebControls.Content Content1;
}
