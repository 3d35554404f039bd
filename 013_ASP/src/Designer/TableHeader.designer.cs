using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of TableHeader from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class TableHeader
{
    protected global::System.Web.UI.WebControls.Label Label1;
    protected global::System.Web.UI.WebControls.Button btnOk;
    protected global::System.Web.UI.WebControls.Label lblHeader;
    protected global::System.Web.UI.WebControls.RequiredFieldValidator recordCountNonEmptyValidator;
    protected global::System.Web.UI.WebControls.RegularExpressionValidator recordCountValidator;
    protected global::System.Web.UI.WebControls.TextBox txtRecordCount;
}
