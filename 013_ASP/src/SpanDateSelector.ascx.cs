/*
 * A date box with a "..." button that opens a calendar dialog in the browser, plus a validator in
 * the "CorrectFilterData" group. On every load the button's onclick is set to call a shared
 * SelectDate script, which is registered once per page. That script writes the picked date plus
 * DefaultTime into this control's text box. The button then posts back without validation, and
 * btnSelectDate_Click raises DateChanged. CheckDate accepts blank text or a date within 50 years
 * of now.
 */
using System;
using System.Globalization;
using System.Text;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;

public class SpanDateSelector : System.Web.UI.UserControl
{
    #region Delegates

    public delegate void SpanDateSelectorDateChangedEventHandler();
    public event SpanDateSelectorDateChangedEventHandler DateChanged;

    #endregion

    #region Variables

    /// <summary>
    /// Bounds CheckDate's accepted range to fifty years before or after the current moment.
    /// </summary>
    private const int MAX_YEARS = 50;
    private const string SelectDateScriptName = "SelectDateScript";

    protected Label lblDateDescription;
    protected TextBox txtDate;
    protected Button btnSelectDate;
    protected CustomValidator dateValidator;

    #endregion

    #region Properties

    /// <summary>
    /// Kept in ViewState and true by default. It is read only by the Enabled setter, so set it
    /// before Enabled.
    /// </summary>
    public bool IsEnabledHandInput
    {
        get
        {
            if (ViewState["isEnabledHandInput"] != null)
                return (bool)ViewState["isEnabledHandInput"];
            else
                return true;
        }
        set
        {
             ViewState["isEnabledHandInput"] = value;
        }


    }

    #endregion

    #region Events

    protected void Page_Load(object sender, EventArgs e)
    {
        // DefaultTime is baked into the onclick string here. A DefaultTime set after Page_Load
        // therefore takes effect only on the next request.
        registerSelectDateScript();
    }

    #endregion

    #region Public Properties

    public string Date
    {
        get { return txtDate.Text; }
        set { txtDate.Text = value; }
    }

    /// <summary>
    /// Time appended after a space to every date chosen in the calendar. It is "00:00:00" unless
    /// set.
    /// </summary>
    public string DefaultTime
    {
        get 
        {
            object val = ViewState["DefaultTime"];
            if (val == null)
                return "00:00:00";
            else
                return (string)val;
        }
        set { ViewState["DefaultTime"] = value; }
    }

    public string DateDescription
    {
        get { return lblDateDescription.Text; }
        set{lblDateDescription.Text = value;}
    }

    /// <summary>
    /// Both follow Enabled; without hand input the enabled text box is read-only, not disabled, so
    /// a date picked in the calendar is still posted back.
    /// </summary>
    public bool Enabled
    {
        get { return btnSelectDate.Enabled; }
        set
        {
            btnSelectDate.Enabled = value;
            txtDate.Enabled = value;
            if (value && !IsEnabledHandInput)
                txtDate.Attributes["readonly"] = "readonly";
            else
                txtDate.Attributes.Remove("readonly");
        }
    }

    #endregion

    #region Public methods

    protected void CheckDate(object source, ServerValidateEventArgs args)
    {
        // Blank text returns without touching IsValid, so an empty date passes this check.
        string date = args.Value.Trim();
        if (string.IsNullOrEmpty(date)) return;

        try
        {
            // Parsed with the current culture. Text like "date 00:00:00" written by the calendar
            // script parses along with its time.
            DateTime newdt = Convert.ToDateTime(date);
            // For example, a date 51 years ahead or 51 years back fails, while one 49 years ahead
            // passes.
            if(newdt > DateTime.Now.AddYears(MAX_YEARS) || newdt < DateTime.Now.AddYears(-MAX_YEARS))
                args.IsValid = false;
            else
                args.IsValid = true;
        }
        catch
        {
            this.Page.Server.ClearError();
            args.IsValid = false;
        }
    }

    #endregion

    #region Private Methods

    private void registerSelectDateScript()
    {
        // The text box's ClientID is passed in, so each selector on a page fills its own box
        // through the one shared function.
        string onClick = string.Format("SelectDate('{0}','{1}');",txtDate.ClientID,DefaultTime);
        btnSelectDate.Attributes.Add("onclick", onClick);
        ClientScriptManager csm = this.Page.ClientScript;
        // The block is keyed by control type and name, so several selectors on one page register
        // the function once.
        if (!csm.IsClientScriptBlockRegistered(this.GetType(), SelectDateScriptName))
        {
            StringBuilder sb = new StringBuilder();
            sb.AppendLine("<script type=\"text/javascript\" >");
            sb.AppendLine("function SelectDate(clientId, defTime)");
            sb.AppendLine("{");
            sb.AppendLine("var curDate = document.getElementById(clientId).value;"); 
            sb.AppendLine("var newDate = window.showModalDialog(\"Calendar.aspx?curDate=\" + curDate, null, \"dialogWidth:230px;menubar:0;dialogHeight:220px;status:off\");");
            // A closed or cancelled dialog returns null or empty, which leaves the text box
            // unchanged.
            sb.AppendLine("if(newDate != null && newDate != \"\")");
            sb.AppendLine("{");
            sb.AppendLine("document.getElementById(clientId).value = newDate + ' ' + defTime;");
            sb.AppendLine("return true;");
            sb.AppendLine("}");
            sb.AppendLine("return false;");
            sb.AppendLine("}");
            sb.AppendLine("</script>");

            csm.RegisterClientScriptBlock(this.GetType(), SelectDateScriptName, sb.ToString());
        }
    }

    #endregion

    protected void btnSelectDate_Click(object sender, EventArgs e)
    {
        // The null check avoids an exception when no handler is attached.
        if(DateChanged != null)
            DateChanged();
    }
}
