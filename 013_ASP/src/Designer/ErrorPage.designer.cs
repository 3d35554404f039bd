using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of ErrorPage from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class ErrorPage
{
    protected global::System.Web.UI.HtmlControls.HtmlForm form1;
}
