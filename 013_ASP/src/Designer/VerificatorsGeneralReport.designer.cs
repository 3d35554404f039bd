using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of VerificatorsGeneralReport from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class VerificatorsGeneralReport
{
    protected Panel Panel1;
    protected Panel Panel2;
    protected Button btnPrintVersion;
    protected Button btnSave;
    protected global::ASP.roundedheader_ascx roundedHeader;
    protected global::ASP.tableheader_ascx tableHeader;
    protected SqlDataSource verificatorsSource;
    protected GridView verificatorsView;
}
