using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of ErrorsFilter from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class ErrorsFilter
{
    protected global::System.Web.UI.WebControls.Label Label1;
    protected global::System.Web.UI.WebControls.Label Label2;
    protected global::System.Web.UI.WebControls.Label Label3;
    protected global::ASP.dateselector_ascx dateFrom;
    protected global::ASP.dateselector_ascx dateTo;
    protected global::System.Web.UI.WebControls.Label lblMaskDescription;
    protected ProjectAssociateSelector projectAssociateSelector;
    protected global::ASP.roleselector_ascx roleSelector;
    protected global::System.Web.UI.WebControls.TextBox txtErrorDescription;
}
