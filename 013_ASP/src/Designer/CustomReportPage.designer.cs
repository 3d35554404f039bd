using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of CustomReportPage from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class CustomReportPage
{
    protected global::ASP.customparameters_ascx CustomParameters;
    protected HiddenField MonitoringOperator;
    protected Button btnRunReport;
    protected Panel pnlErrors;
    protected HtmlGenericControl spnNoError;
}
