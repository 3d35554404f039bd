using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of ProjectSelector from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class ProjectSelector
{
    protected global::System.Web.UI.WebControls.DropDownList projectsList;
}
