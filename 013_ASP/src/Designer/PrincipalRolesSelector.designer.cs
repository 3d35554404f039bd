using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of PrincipalRolesSelector from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class PrincipalRolesSelector
{
    protected Label Label4;
    protected Panel Panel1;
    protected Panel Panel2;
    protected global::ASP.simpleprojectselector_ascx ProjectSelector;
    protected UpdatePanel UP;
    protected Repeater roleList;
    protected global::ASP.roundedheader_ascx roundedHeader;
    protected TreeView tvProjects;
}
