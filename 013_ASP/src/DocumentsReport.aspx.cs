/*
 * Page that hosts the documents report parameter control and reacts to its ShowReport event. When
 * the page is valid, the parameters are serialized to XML and kept in session, and a startup
 * script opens ReportShow.aspx in a new browser window. The URL carries only the numeric report
 * type, so the session value is the only way the chosen parameters travel to that page.
 */
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Data.SqlClient;

public partial class DocumentsReport : NewReport
{
    #region HTML-controls

    // ReSharper disable InconsistentNaming
    protected AjaxControlToolkit.ToolkitScriptManager mainScriptManager;
    protected System.Web.UI.WebControls.Literal litDocumentsReport;
    protected ASP.documentsreportsparametersui_ascx DocumentsReportsParametersUI;
    // ReSharper restore InconsistentNaming
    //HTML-CONTROL END

    #endregion

    new protected System.Web.Profile.DefaultProfile Profile
    {
        get { return (System.Web.Profile.DefaultProfile)this.Context.Profile; }
    }

    new protected ASP.global_asax ApplicationInstance
    {
        get { return (ASP.global_asax)this.Context.ApplicationInstance; }
    }

    /// <summary>
    /// Open new window with documents report
    /// </summary>
    /// <param name="sender"></param>
    /// <param name="parameters"></param>
    protected void DocumentsReportsParametersUI_ShowReport(object sender, DocumentsReportParameters parameters)
    {
        // IsValid reflects the page's validators, so no window opens if any of them fail.
        if (IsValid)
        {
            // The parameters are stored as an XML string rather than as the object, under a fixed
            // session key.
            string serializedParametersString = Utility.ObjectToXmlString(parameters);

            Configuration.SetSessionValue("SessionSelectedReportParameters", serializedParametersString);

            // The enum is cast to int, so the query string holds the number of
            // ReportType.Documents rather than its name.
            string reportUrlString = string.Format("ReportShow.Aspx?reportType={0}", (int) ReportManager.ReportType.Documents);

            // The script is registered under the key "OpenCRReport", so within one response it is
            // added only once.
            ClientScript.RegisterStartupScript(this.GetType(), "OpenCRReport", "<script>window.open(\""
                                                                               + reportUrlString + "\")</script>");
        }
    }
}
