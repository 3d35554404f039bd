using System;

/// <summary>
/// Base of the report-parameter pages: they belong to the Reports menu and open the report in
/// ReportShow.aspx.
/// </summary>
public class NewReport : BasePage
{
    protected override void OnLoad(EventArgs e)
    {
        if (!IsPostBack)
            Configuration.CurrentMenuItem = "ReportsItem";
        base.OnLoad(e);
    }
}
