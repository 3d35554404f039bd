using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of CorrectorGeneralReport from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class CorrectorGeneralReport
{
    protected global::System.Web.UI.WebControls.Panel Panel1;
    protected global::System.Web.UI.WebControls.Panel Panel2;
    protected global::System.Web.UI.WebControls.Button btnPrintVersion;
    protected global::System.Web.UI.WebControls.Button btnSave;
    protected global::System.Web.UI.WebControls.Content dataContent;
    protected global::ASP.roundedheader_ascx roundedHeader;
}
