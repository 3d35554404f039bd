using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.HtmlControls;

// Control fields of ExceptionsReport from its view (markup or compiled class); written by tools/gen_designers.py.

public partial class ExceptionsReport
{
    protected global::ASP.exceptionsreportparametersui_ascx ExceptionsReportParametersUI;
    protected global::System.Web.UI.WebControls.Content dataContent;
    protected global::System.Web.UI.WebControls.Literal litExceptionsReport;
    protected global::AjaxControlToolkit.ToolkitScriptManager mainScriptManager;
}
