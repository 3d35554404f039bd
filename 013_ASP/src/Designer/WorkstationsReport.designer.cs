using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of WorkstationsReport from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class WorkstationsReport
{
    protected global::System.Web.UI.WebControls.Content MonitoringContent;
    protected WorkstationsReportParametersUI WorkstationsReportParametersUI;
    protected global::System.Web.UI.WebControls.Literal litWorkstationsReport;
}
