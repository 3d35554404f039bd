// Stand-in for the AJAX Control Toolkit (not served by a package registry): the script manager
// that toolkit pages place first in their form. It is the framework's ScriptManager as it is.
namespace AjaxControlToolkit
{
    public class ToolkitScriptManager : System.Web.UI.ScriptManager
    {
    }
}
