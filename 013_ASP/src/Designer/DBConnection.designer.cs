using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of DBConnection from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class DBConnection
{
    protected global::System.Web.UI.WebControls.Content Content1;
}
