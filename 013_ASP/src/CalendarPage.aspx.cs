/*
 * Calendar popup page that preselects and shows a date passed as curDate in the query string;
 * picking a day emits a startup script handing the date to the client function SaveAndClose.
 */
using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;


public class CalendarPage : BasePage
{
    protected Calendar calendar;
    protected HtmlForm form1;

    #region Event Handlers

    protected void Page_Load(object sender, EventArgs e)
    {
        string curDate = Request.QueryString["curDate"];
        if(curDate != null && !string.IsNullOrEmpty(curDate))
        {
            setDateTime(curDate);
        }
    }
 
    protected void SelectionChanged(object sender, EventArgs e)
    {
        // ToShortDateString formats by the server's current culture.
        ClientScript.RegisterStartupScript(GetType(), "CloseScript", "<script>SaveAndClose(\"" + 
            calendar.SelectedDate.ToShortDateString() + "\")</script>");
    }
    #endregion 

    #region Helpers
    private void setDateTime(string curDate)
    {
        try
        {
            // Parsed by the current culture; a bad value throws and is caught below, leaving no
            // date selected.
            DateTime date = Convert.ToDateTime(curDate);

            calendar.SelectedDate = date;
            calendar.VisibleDate = calendar.SelectedDate;
        }
        catch
        {
            Server.ClearError();
        }
    }
    #endregion 
}
