using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of WorkstationsReportParametersUI from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class WorkstationsReportParametersUI
{
    protected global::ASP.dateintervalselector_ascx DateIntervalSelector;
    protected global::System.Web.UI.WebControls.Button btnShowReport;
    protected global::System.Web.UI.WebControls.Label lblProject;
    protected global::ASP.projectselector_ascx projectSelector;
}
