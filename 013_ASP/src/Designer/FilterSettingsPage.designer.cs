using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of FilterSettingsPage from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class FilterSettingsPage
{
    protected global::System.Web.UI.WebControls.Content Content1;
}
