using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of ExceptionsReportParametersUI from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class ExceptionsReportParametersUI
{
    protected global::ASP.dateintervalselector_ascx DateIntervalSelector;
    protected global::ASP.seniorverificatorselector_ascx SeniorVerificatorSelector;
    protected global::System.Web.UI.WebControls.Button btnShowReport;
    protected global::System.Web.UI.WebControls.CheckBox chkDetails;
    protected global::System.Web.UI.WebControls.Label lblProject;
    protected global::System.Web.UI.WebControls.Label litVerificatorPrompt;
    protected global::ASP.projectselector_ascx projectSelector;
}
