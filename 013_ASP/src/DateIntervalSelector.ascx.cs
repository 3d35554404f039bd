/*
 * A user control that lets the user pick a date range, either as a preset (current or previous
 * week or month) or as two dates typed by hand. The selected dropdown item's value is parsed into
 * DateIntervalType, and setCurrentIntervalValue turns it into start and end dates. These are
 * written as short date strings into dsDateFrom and dsDateTo, which are enabled only for
 * OtherInterval. The dates are recalculated on the first load, on each dropdown change and when
 * SelectedIntervalType is set. DateFrom and DateTo parse the selector text back, and
 * CheckDateInterval rejects ranges whose start falls after their end.
 */
using System;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;


public partial class DateIntervalSelector : System.Web.UI.UserControl {
    
    protected global::System.Web.UI.WebControls.Label lblIntervalPrompt;
    
    protected global::System.Web.UI.WebControls.DropDownList ddlIntervalType;
    
    protected global::ASP.spandateselector_ascx dsDateFrom;
    
    protected global::System.Web.UI.WebControls.Label lblToPrompt;
    
    protected global::ASP.spandateselector_ascx dsDateTo;
    
    protected global::System.Web.UI.WebControls.CustomValidator dateValidator;
    
    protected global::System.Web.UI.HtmlControls.HtmlTable tblPlace;
    
    protected new global::System.Web.Profile.DefaultProfile Profile {
        get {
            return ((global::System.Web.Profile.DefaultProfile)(this.Context.Profile));
        }
    }
    
    protected new global::ASP.global_asax ApplicationInstance {
        get {
            return ((global::ASP.global_asax)(this.Context.ApplicationInstance));
        }
    }
    
    /// <summary>
    /// Тип интервала
    /// </summary>
    public DateIntervalType SelectedIntervalType {
        get {
            return this.getCurrentIntervalType();
        }
        set {
            // This relies on the dropdown items being in enum order, with values "0" to "4" at
            // indexes 0 to 4, so the index equals the enum value.
            this.ddlIntervalType.SelectedIndex = ((int)(value));
            this.setCurrentIntervalValue();
        }
    }
    
    /// <summary>
    /// Дата с
    /// </summary>
    public System.Nullable<System.DateTime> DateFrom {
        get {
            if (string.IsNullOrEmpty(this.dsDateFrom.Date)) {
                return null;
            }
            // DateTime.Parse uses the current culture, matching the ToShortDateString format that
            // setCurrentIntervalValue writes.
            return System.DateTime.Parse(this.dsDateFrom.Date);
        }
    }
    
    /// <summary>
    /// Дата по
    /// </summary>
    public System.Nullable<System.DateTime> DateTo {
        get {
            if (string.IsNullOrEmpty(this.dsDateTo.Date)) {
                return null;
            }
            return System.DateTime.Parse(this.dsDateTo.Date);
        }
    }
    
    /// <summary>
    /// Ширина элемента в пикселах
    /// </summary>
    public string Width {
        get {
            return this.tblPlace.Width;
        }
        set {
            this.tblPlace.Width = value;
        }
    }
    
    protected void Page_Load(object sender, EventArgs e) {
        // On postbacks the selectors keep their posted text, so preset dates are only recomputed
        // here on the first request or when the dropdown changes.
        if ((!this.IsPostBack)) {
            this.setCurrentIntervalValue();
        }
    }
    
    protected void ddlIntervalType_SelectedIndexChanged(object sender, EventArgs e) {
        this.setCurrentIntervalValue();
    }
    
    private DateIntervalType getCurrentIntervalType() {
        // For example, an item value of "2" gives PreviousWeek.
        return ((DateIntervalSelector.DateIntervalType)(int.Parse(this.ddlIntervalType.SelectedItem.Value)));
    }
    
    private void setCurrentIntervalValue() {
        // OtherInterval leaves both dates as now, so switching to it fills both enabled selectors
        // with today's date.
        DateTime dateFrom = DateTime.Now;
        DateTime dateTo = DateTime.Now;
        // Both selectors start disabled so that only the OtherInterval case re-enables them for
        // manual entry.
        this.dsDateFrom.Enabled = false;
        this.dsDateTo.Enabled = false;
        DateIntervalType selectedIntervalType = this.getCurrentIntervalType();
        switch (selectedIntervalType) {
            case DateIntervalType.OtherInterval:
                this.dsDateFrom.Enabled = true;
                this.dsDateTo.Enabled = true;
                break;
            case DateIntervalType.CurrentWeek:
                dateFrom = this.firstDayOfCurrentWeek();
                // A week starting on a Monday ends on the Sunday six days later.
                dateTo = dateFrom.AddDays(6);
                break;
            case DateIntervalType.PreviousWeek:
                dateFrom = this.firstDayOfCurrentWeek();
                dateFrom = dateFrom.AddDays(-7);
                dateTo = dateFrom.AddDays(6);
                break;
            case DateIntervalType.CurrentMonth:
                // Going back Day - 1 days lands on the first of the month; on the 15th that is 14
                // days. Starting from day 1, AddMonths(1).AddDays(-1) always reaches the month's
                // last day, for example the 31st.
                dateFrom = DateTime.Now.AddDays(-(DateTime.Now.Day - 1));
                dateTo = dateFrom.AddMonths(1).AddDays(-1);
                break;
            case DateIntervalType.PreviousMonth:
                dateFrom = DateTime.Now.AddDays(-(DateTime.Now.Day - 1));
                // Stepping back one month from the first of this month gives the first of the
                // previous month. Its end is then the day before this month's first, for example
                // the 28th or 29th in February.
                dateFrom = dateFrom.AddMonths(-1);
                dateTo = dateFrom.AddMonths(1).AddDays(-1);
                break;
        }
        // ToShortDateString drops the time of day that the month cases keep from DateTime.Now.
        this.dsDateFrom.Date = dateFrom.ToShortDateString();
        this.dsDateTo.Date = dateTo.ToShortDateString();
    }
    
    private DateTime firstDayOfCurrentWeek() {
        DateTime today = DateTime.Now;
        // This counts the days since the culture's week start. On a Sunday (0) with a Monday start
        // (1) it gives -1, which becomes 6.
        int daysIndex = (((int)(today.DayOfWeek)) 
                    - ((int)(System.Globalization.DateTimeFormatInfo.CurrentInfo.FirstDayOfWeek)));
        if ((daysIndex < 0)) {
            daysIndex = (daysIndex + 7);
        }
        // The Date property cuts off the time, so the start is midnight.
        return DateTime.Now.AddDays((-1 
                        * daysIndex)).Date;
    }
    
    /// <summary>
    /// Проверка интервала дат
    /// </summary>
    protected void CheckDateInterval(object source, ServerValidateEventArgs args) {
        // If either end is empty, args.IsValid stays at its default of true.
        if ((string.IsNullOrEmpty(this.dsDateFrom.Date) 
                    || string.IsNullOrEmpty(this.dsDateTo.Date))) {
            return;
        }
        // Text that cannot be converted throws, and the empty catch leaves the range valid.
        try {
            DateTime dateFrom = Convert.ToDateTime(this.dsDateFrom.Date);
            DateTime dateTo = Convert.ToDateTime(this.dsDateTo.Date);
            // Equal start and end dates pass.
            if ((dateFrom > dateTo)) {
                args.IsValid = false;
            }
        }
        catch {
        }
    }
    
    /// <summary>
    /// описывает тип интервала
    /// </summary>
    public enum DateIntervalType {
        
        /// <summary>
        /// Другое
        /// </summary>
        OtherInterval = 0,
        
        /// <summary>
        /// Текущая неделя
        /// </summary>
        CurrentWeek = 1,
        
        /// <summary>
        /// Предыдущая неделя
        /// </summary>
        PreviousWeek = 2,
        
        /// <summary>
        /// Текущий месяц
        /// </summary>
        CurrentMonth = 3,
        
        /// <summary>
        /// Предыдущий месяц
        /// </summary>
        PreviousMonth = 4,
    }
}
