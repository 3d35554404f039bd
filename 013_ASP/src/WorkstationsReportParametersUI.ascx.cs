/*
 * Gathers a date interval and project from child selectors and, on a valid button click, raises
 * ShowReport with a WorkstationsReportParameters object for the hosting page; no event fires
 * without a subscriber.
 */
using System;

public partial class WorkstationsReportParametersUI : System.Web.UI.UserControl
{
    public delegate void ShowDocumentsReportEventHandler(object sender, WorkstationsReportParameters newVal);
    public event ShowDocumentsReportEventHandler ShowReport;

    protected void Page_Load(object sender, EventArgs e)
    {
        if (!IsPostBack)
        {
            loadData();
        }
    }

    protected void btnShowReport_Click(object sender, EventArgs e)
    {
        this.Page.Validate();
        if (Page.IsValid)
        {
            if (ShowReport != null)
            {
                // The third constructor argument is always true here, whereas the exceptions form
                // passes its checkbox state.
                WorkstationsReportParameters parameters = new WorkstationsReportParameters(DateIntervalSelector.DateFrom,
                 DateIntervalSelector.DateTo, true, projectSelector.ProjectId, projectSelector.ProjectName);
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
