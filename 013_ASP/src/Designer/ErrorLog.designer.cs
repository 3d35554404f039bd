using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of ErrorLog from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class ErrorLog
{
    protected global::System.Web.UI.WebControls.Panel Panel1;
    protected global::System.Web.UI.WebControls.Panel Panel2;
    protected global::System.Web.UI.WebControls.LinkButton btnMore;
    protected global::System.Web.UI.WebControls.SqlDataSource errorsSource;
    protected global::System.Web.UI.WebControls.GridView errorsView;
    protected global::System.Web.UI.WebControls.Label lblErrorsCount;
    protected global::System.Web.UI.WebControls.Label lblErrorsHeader;
    protected global::ASP.roundedheader_ascx roundedHeader;
}
