/*
 * When validation passes, the report parameters are serialized to XML and stored in session. A
 * startup script then opens ReportShow.Aspx in a new window for the Exceptions report type.
 */
using System;
using System.Web.UI;
using System.Web.UI.WebControls;

public partial class ExceptionsReport : NewReport
{
    protected void ExceptionsReportParametersUI_ShowReport(object sender, ExceptionsReportParameters parameters)
    {
        if (IsValid)
        {
            String parametersString = Utility.ObjectToXmlString(parameters);
            Configuration.SetSessionValue("SessionSelectedReportParameters", parametersString);
            ClientScript.RegisterStartupScript(GetType(), "OpenCRReport", "<script>window.open(\"" + String.Format("ReportShow.Aspx?reportType={0}", (int)ReportManager.ReportType.Exceptions) + "\")</script>");
        }
    }
}
