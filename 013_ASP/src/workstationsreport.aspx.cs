/*
 * When the page is valid, the report parameters are serialized to XML and stored in session state
 * under "SessionSelectedReportParameters". A startup script then opens ReportShow.Aspx in a new
 * window, with the Workstations report type passed as an integer.
 */
using System.Web;

public partial class WorkstationsReport : NewReport
{
    
    #region EventHandlers
    protected void WorkstationsReportParametersUI_ShowReport(object sender, WorkstationsReportParameters parameters)
    {
        if (IsValid == true)
        {
            string strParams = Utility.ObjectToXmlString<WorkstationsReportParameters>(parameters);
            Configuration.SetSessionValue("SessionSelectedReportParameters", strParams);

            // The report type goes in the query string as its integer value, and the parameters
            // themselves are passed only through session state.
            ClientScript.RegisterStartupScript(this.GetType(), "OpenCRReport", "<script>window.open(\"" + string.Format("ReportShow.Aspx?reportType={0}", (int)ReportManager.ReportType.Workstations) + "\")</script>");
        }
    }
    #endregion

    #region ApplicationSettings auto-generated base class refrences
    protected System.Web.Profile.DefaultProfile Profile
    {
        get
        {
            return ((System.Web.Profile.DefaultProfile)(this.Context.Profile));
        }
    }

    protected ASP.global_asax ApplicationInstance
    {
        get
        {
            return ((ASP.global_asax)(this.Context.ApplicationInstance));
        }
    }
    #endregion

}
