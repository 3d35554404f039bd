/*
 * Shows a printable report picked by the IsTemporary and ReportType query values: a ReportManager
 * is built from them and, depending on configuration, either writes a print preview to the
 * response or supplies a viewer control that is added to the form.
 */
using System;
using System.Configuration;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

public partial class PrintVersion : BasePage, System.Web.SessionState.IRequiresSessionState
{

    protected void Page_Load(object sender, EventArgs e)
    {
        string isTemporaryString = Request.QueryString["IsTemporary"];
        string reportTypeString = Request.QueryString["ReportType"];
        if (isTemporaryString == null || String.IsNullOrEmpty(isTemporaryString) ||
            reportTypeString == null || String.IsNullOrEmpty(reportTypeString))
        {
            // The one-argument Redirect ends the request, so the parsing below runs only when both
            // values are present.
            Response.Redirect("Summary.aspx");
        }
        ReportManager.ReportType type = (ReportManager.ReportType)Convert.ToInt32(reportTypeString);
        ReportManager reportManager = new ReportManager(type, Convert.ToBoolean(isTemporaryString), !Configuration.IsUseCRReportSystem());
        
        if (Configuration.IsUseCRReportSystem())
        {
            reportManager.ShowPrintPreview(Response);
        }
        else
        {
            form1.Controls.Add(reportManager.GetMSReportViewer());
        }
    }
}
