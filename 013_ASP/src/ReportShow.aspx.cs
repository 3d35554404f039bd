/*
 * Renders a report whose type comes from the request's reportType value and whose parameters come
 * from session. On the first request the parameters are copied into view state, so later postbacks
 * read them from there; they are checked with Utility.Assert before any viewer is built. On every
 * request the viewer is built and added to the form. The configuration picks the Microsoft viewer
 * or the Crystal one.
 */
using System;
using System.Web;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Configuration;
using System.Web.Security;
using System.Web.UI.HtmlControls;
using Microsoft.Reporting.WebForms;

public partial class ReportShow : BasePage
{
    protected ScriptManager scriptManager;
    protected HtmlForm mainForm;

    // The report type
    int reportType;

    /// <summary>
    /// Gets or sets the report parameters.
    /// </summary>
    /// <value>The report parameters.</value>
    private string reportParameters
    {
        get
        {
            string res = "";

            if (ViewState["params"] != null)
            {
                string tmp = ViewState["params"].ToString();
                res = tmp;
            }

            return res;
        }
        set { ViewState["params"] = value; }
    }

    #region Event Handler
    protected void Page_Load(object sender, EventArgs e)
    {
        // Parsed on every request; a missing or non-numeric value throws.
        reportType = int.Parse(Request["reportType"]);

        if (!IsPostBack)
        {
            reportParameters = Configuration.GetSessionValue("SessionSelectedReportParameters");

            // Make sure that reportParameters is not empty
            // before calling createReportViewer
            Utility.Assert(!string.IsNullOrEmpty(reportParameters), "MSG_ERR_SESSION_TIME_EXPIRE");

            createReportViewer(true);
        }
        else
        {
            // Dynamically added controls are not kept across postbacks, so the viewer is rebuilt
            // here too.
            createReportViewer(false);
        }
    }
    #endregion

    private void createReportViewer(bool isRefreshReport)
    {
        ReportManager reportManager = new ReportManager((ReportManager.ReportType)reportType, reportParameters, !Configuration.IsUseCRReportSystem());

        if (!Configuration.IsUseCRReportSystem())
        {
            ReportViewer viewer = reportManager.GetMSReportViewer();
            mainForm.Controls.Add(viewer);
        }
        else
        {
            Control viewer = (Control)reportManager.GetCrystalReportViewer();
            mainForm.Controls.Add(viewer);

            if (isRefreshReport)
            {
                // Only the Crystal viewer is refreshed, and only on the first load.
                reportManager.RefreshReportViewer();
            }
        }
    }
}
