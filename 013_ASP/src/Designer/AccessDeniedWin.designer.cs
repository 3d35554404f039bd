using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of AccessDeniedWin from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class AccessDeniedWin
{
    protected global::System.Web.UI.WebControls.Content Content1;
    protected global::System.Web.UI.WebControls.Label lblText;
}
