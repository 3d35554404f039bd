using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of PrincipalGroups from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class PrincipalGroups
{
    protected global::System.Web.UI.WebControls.Repeater groupsList;
}
