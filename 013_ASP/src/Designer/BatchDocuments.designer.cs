using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of BatchDocuments from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class BatchDocuments
{
    protected global::System.Web.UI.WebControls.Panel Panel1;
    protected global::System.Web.UI.WebControls.Panel Panel2;
    protected global::System.Web.UI.WebControls.LinkButton btnBack;
    protected global::System.Web.UI.WebControls.Button btnPrintVersion;
    protected global::System.Web.UI.WebControls.Button btnSave;
    protected global::System.Web.UI.WebControls.SqlDataSource documentsSource;
    protected global::System.Web.UI.WebControls.GridView documentsView;
    protected global::System.Web.UI.WebControls.Label lblHeader;
    protected global::ASP.roundedheader_ascx roundedHeader;
}
