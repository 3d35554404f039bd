using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of DocumentsReport from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class DocumentsReport
{
    protected global::System.Web.UI.WebControls.Content dataContent;
}
