/*
 * A user control for entering a date: it has a text box, a button that opens a calendar dialog in
 * the browser, and a server-side check that the text parses as a date. Two settings are kept in
 * ViewState so they survive postbacks: whether typing by hand is allowed, and the time to attach
 * to a picked date. On each load, Page_Load makes the box read-only or editable and wires the
 * button to a shared client function. That function is emitted only once per page, so each
 * instance passes its own box id and default time as arguments.
 */
using System;
using System.Web;
using System.Web.Profile;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using System.Text;

public partial class DateSelector : System.Web.UI.UserControl
{
    #region Константы
    /// <summary>
    /// Key for the client script block; every instance on a page registers under this key, so they
    /// share one function.
    /// </summary>
    const string SELECT_DATE_SCRIPT_NAME = "SelectDateScript";
    #endregion

    #region Приватные свойства

    /// <summary>
    /// Свойства профиля, привязанного к текущей учетной записи, под которой идёт работа с приложением
    /// </summary>
    protected DefaultProfile Profile {
        get { return (DefaultProfile)Context.Profile; }
    }

    /// <summary>
    /// Свойства объекта глобальных настроек нашего приложения
    /// </summary>
    protected ASP.global_asax ApplicationInstance {
        get { return (ASP.global_asax)Context.ApplicationInstance; }
    }
    #endregion

    #region Свойства
    /// <summary>
    /// Разрешен ли ввод даты вручную
    /// </summary>
    public bool IsEnabledHandInput {
        get {
            // An unset value means hand input is allowed.
            if(ViewState["isEnabledHandInput"] != null)
                return (bool)ViewState["isEnabledHandInput"];
            else
                return true;
        }
        set { ViewState["isEnabledHandInput"] = value; }
    }
    #endregion

    #region Обработчики событий
    protected void Page_Load(object sender, EventArgs e) {
        //Даем возможность или нет ручного ввода
        if(IsEnabledHandInput)
            txtDate.Attributes.Remove("readonly");
        else
            txtDate.Attributes["readonly"] = "readonly";
        // This runs on every load, so the button's onclick always carries the DefaultTime of the
        // current request.
        registerSelectDateScript();
    }

    #endregion

    #region Публичные свойства
    /// <summary>
    /// Значение даты
    /// </summary>
    public string Date {
        get { return txtDate.Text; }
        set { txtDate.Text = value; }
    }
    /// <summary>
    /// Время по умолчанию, используемое при выборе даты в календаре
    /// </summary>
    public string DefaultTime {
        get {
            object defaultTime = ViewState["DefaultTime"];
            // Unset means midnight; a date picked in the calendar then becomes "<date> 00:00:00".
            if(defaultTime == null)
                return "00:00:00";
            return (string)defaultTime;
        }
        
        set { ViewState["DefaultTime"] = value; }
    }
    /// <summary>
    /// Описание даты, выводится слева от её значения
    /// </summary>
    public string DateDescription {
        get { return lblDateDescription.Text; }
        set { lblDateDescription.Text = value; }
    }
    #endregion

    #region Публичные методы
    /// <summary>
    /// Проверка даты
    /// </summary>
    protected void CheckDate(object source, ServerValidateEventArgs args) {
        string dateValue = args.Value.Trim();
        // Blank input returns without touching IsValid, which stays true, so an empty date passes
        // this check.
        if(string.IsNullOrEmpty(dateValue))
            return;
        try {
            // Convert.ToDateTime parses with the current culture, so which formats are accepted
            // depends on the request's locale.
            Convert.ToDateTime(dateValue);
            args.IsValid = true;
        } catch {
            Page.Server.ClearError();
            args.IsValid = false;
        }
    }
    #endregion

    #region Приватные методы
    private void registerSelectDateScript() {
        // The box's ClientID and DefaultTime are placed inside single quotes as the two string
        // arguments of SelectDate.
        string onClientClickSctipt = string.Format("SelectDate('{0}','{1}');", txtDate.ClientID, DefaultTime);
        btnSelectDate.Attributes.Add("onclick", onClientClickSctipt);
        // Проверяем не зарегистрирован ли скрипт с таким именем
        if(this.Page.ClientScript.IsClientScriptBlockRegistered(this.GetType(), SELECT_DATE_SCRIPT_NAME))
            return;
        StringBuilder selectDateScript = new StringBuilder();
        selectDateScript.AppendLine("<script type=\"text/javascript\" >");
        selectDateScript.AppendLine("function SelectDate(clientId, defTime)");
        selectDateScript.AppendLine("{");
        selectDateScript.AppendLine("var curDate = document.getElementById(clientId).value;");
        // The modal dialog gets the box's current text in the query string, and its return value
        // is the chosen date.
        selectDateScript.AppendLine("var newDate = window.showModalDialog(\"Calendar.aspx?curDate=\" + curDate, null, \"dialogWidth:230px;menubar:0;dialogHeight:220px;status:off\");");
        selectDateScript.AppendLine("if(newDate != null && newDate != \"\")");
        selectDateScript.AppendLine("{");
        // The text box is changed only when the dialog returns a non-empty value; a closed or
        // cancelled dialog leaves it as it was.
        selectDateScript.AppendLine("document.getElementById(clientId).value = newDate + ' ' + defTime;");
        selectDateScript.AppendLine("}");
        selectDateScript.AppendLine("return false;");
        selectDateScript.AppendLine("}");
        selectDateScript.AppendLine("</script>");
        this.Page.ClientScript.RegisterClientScriptBlock(GetType(), SELECT_DATE_SCRIPT_NAME, selectDateScript.ToString());
    }
    #endregion
}
