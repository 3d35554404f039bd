/*
 * Handles the report parameter control's ShowReport event. When page validation passes, it
 * serializes the parameters to XML, stores them in session, and registers a startup script that
 * opens ReportShow.Aspx in a new window.
 */
using System.Configuration;
using System.Web;
using System.Web.Profile;
using System.Web.Security;
using System.Web.SessionState;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;

public partial class OperatorsReport : NewReport , IRequiresSessionState
{
    protected System.Web.UI.WebControls.Literal litOperatorsReport;
    protected ASP.opersatorsreportparametersui_ascx OpersatorsReportParametersUI;

    protected DefaultProfile Profile
    {
        get { return (DefaultProfile)this.Context.Profile; }
    }

    protected ASP.global_asax ApplicationInstance
    {
        get { return (ASP.global_asax)this.Context.ApplicationInstance; }
    }

	protected void OpersatorsReportParametersUI_ShowReport(object sender, OperatorsReportParameters parameters)
	{
		if (IsValid)
		{
            string paramStr = Utility.ObjectToXmlString<OperatorsReportParameters>(parameters);
            ReportManager.ReportType reportType = ReportManager.ReportType.Operator;
            // A UserId of "-1" switches to the Operators report type; any other value keeps the
            // single Operator type.
            if (parameters.UserId == "-1") reportType = ReportManager.ReportType.Operators;

			// The opened URL carries only the numeric report type, so the serialized parameters
			// are kept under this session key instead.
			Configuration.SetSessionValue("SessionSelectedReportParameters", paramStr);
            ClientScript.RegisterStartupScript(this.GetType(), "OpenCRReport", "<script>window.open(\"" + string.Format("ReportShow.Aspx?reportType={0}", (int)reportType) + "\")</script>");
		}
	}
}
