using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of PrintVersion from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class PrintVersion
{
    protected global::System.Web.UI.HtmlControls.HtmlForm form1;
    protected global::System.Web.UI.ScriptManager scriptManager;
}
