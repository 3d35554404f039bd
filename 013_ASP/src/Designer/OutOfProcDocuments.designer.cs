using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of OutOfProcDocuments from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class OutOfProcDocuments
{
    protected global::System.Web.UI.WebControls.Label Label4;
}
