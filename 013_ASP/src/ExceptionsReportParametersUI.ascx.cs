/*
 * Collects report options from child selector controls and, when the report button is clicked and
 * page validation passes, packs them into an ExceptionsReportParameters object and raises
 * ShowReport for the hosting page. Nothing is raised when no handler is attached.
 */
using System;

public partial class ExceptionsReportParametersUI : System.Web.UI.UserControl
{
    public delegate void ShowExceptionReportEventHandler(object sender, ExceptionsReportParameters newVal);
    public event ShowExceptionReportEventHandler ShowReport;

    protected void Page_Load(object sender, EventArgs e)
    {
        if (!IsPostBack)
        {
            loadData();
        }
    }

    protected void btnShowReport_Click(object sender, EventArgs e)
    {
        // Validate must run before IsValid is read, since ASP.NET throws when IsValid is checked
        // without validation.
        this.Page.Validate();
        if (Page.IsValid)
        {
            if (ShowReport != null)
            {
                ExceptionsReportParameters parameters = new ExceptionsReportParameters(DateIntervalSelector.DateFrom,
                 DateIntervalSelector.DateTo, chkDetails.Checked, SeniorVerificatorSelector.SeniorVerificatorId, SeniorVerificatorSelector.SelectedOperatorName,
                 projectSelector.ProjectId, projectSelector.ProjectName);
                ShowReport(this, parameters);
            }
        }
    }

    private void loadData()
    {


    }

    protected System.Web.Profile.DefaultProfile Profile
    {
        get { return (System.Web.Profile.DefaultProfile)Context.Profile; }
    }

    protected ASP.global_asax ApplicationInstance
    {
        get { return (ASP.global_asax)Context.ApplicationInstance; }
    }

}
