using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of OperatorsReport from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class OperatorsReport
{
    protected global::System.Web.UI.WebControls.Content dataContent;
    protected global::AjaxControlToolkit.ToolkitScriptManager mainScriptManager;
}
