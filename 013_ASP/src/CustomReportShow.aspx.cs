/*
 * Builds a report viewer into the page's form on every request and sets the page title from the
 * custom report held in session. Page_Load passes whether this is the first request, so only the
 * initial load refreshes a Crystal viewer; the Microsoft viewer branch adds the control without
 * refreshing it. The title comes from the session's XML text deserialized into a CustomReport.
 */
using System;
using System.Configuration;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using Microsoft.Reporting.WebForms;


public class CustomReportShow : BasePage, System.Web.SessionState.IRequiresSessionState
{
    protected HtmlHead Head2;
    protected ScriptManager scriptManager;
    protected HtmlForm mainForm;

    /// <summary>
    /// The viewer is also rebuilt on postbacks because dynamically added controls must be re-added
    /// on each request to exist again.
    /// </summary>
    protected void Page_Load(object sender, EventArgs e)
    {
        if (!IsPostBack)
        {
            createReportViewer(true);
        }
        else
        {
            createReportViewer(false);
        }

        loadTitleAndAttributes();
    }


    /// <summary>
    /// isRefreshReport only affects the Crystal branch.
    /// </summary>
    private void createReportViewer(bool isRefreshReport)
    {
        ReportManager reportManager = new ReportManager(ReportManager.ReportType.CustomReport, false, false);
        if (reportManager.IsMSReportViewer)
        {
            ReportViewer reportViewer = reportManager.GetMSReportViewer();
            mainForm.Controls.Add(reportViewer);
        }
        else
        {
            Control crystalReportViewer = (Control)reportManager.GetCrystalReportViewer();
            mainForm.Controls.Add(crystalReportViewer);
            if (isRefreshReport)
            {
                reportManager.RefreshReportViewer();
            }
        }
    }


    private void loadTitleAndAttributes()
    {
        String customReport = Configuration.GetSessionValue("SelectedCustomReport");
        // Guards the deserialization below against a missing session entry, using the resource key
        // for an expired session.
        Utility.Assert(!string.IsNullOrEmpty(customReport), "MSG_ERR_SESSION_TIME_EXPIRE");
        CustomReport report = Utility.XmlStringToObject<CustomReport>(customReport);

        this.Title = report.Name;
    }
}
