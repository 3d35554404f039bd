/*
 * Lets the user pick an archive start date, either a preset period back from now or a date typed
 * into a date box. When a preset is chosen, the date is computed and the box is disabled. Every
 * change raises DateChanged with the parsed date.
 */
using System;
using System.Resources;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;

public partial class ArchiveDateSelector : UserControl
{
	///<summary>Типы дат</summary>
	public enum DateType { OtherDate = 0, TwoWeek, Month, TwoMonth, ThreeMonth}

	///<summary>Делегат для события, происходящего при изменении даты</summary> 
	public delegate void ArchiveDateChangedEventHandler(DateTime? date);

	private ArchiveDateChangedEventHandler _DateChanged;

	protected DropDownList ddlDateType;
	protected ASP.spandateselector_ascx dsDate;

	public event ArchiveDateChangedEventHandler DateChanged
	{
		add { _DateChanged += value; }
		remove { _DateChanged -= value; }
	}

	public bool Enabled
	{
		set
		{
			ddlDateType.Enabled = value;
			dsDate.Enabled = value;
		}

		get { return ddlDateType.Enabled; }
	}

	public DateType SelectedDateType
	{
		set
		{
			// The enum value is used as a list index, so the items must be listed in enum order.
			ddlDateType.SelectedIndex = (int) value;
			setCurrentDateValue();
		}
		get
		{
			return getCurrentDateType();
		}
	}

	public DateTime? Date
	{
		get
		{
			// A box that is empty or cannot be parsed gives null instead of throwing.
			if (string.IsNullOrEmpty(dsDate.Date))
			{
				DateTime? date;
				date = null;
                return date;
			}
			
			DateTime parsed;
			if (DateTime.TryParse(dsDate.Date, out parsed))
				return parsed;
			return null;
		}
	}

	protected void Page_Load(object sender, EventArgs e)
	{
		if (!IsPostBack)
			setCurrentDateValue();
	}

	protected void ddlDateType_SelectedIndexChanged(object sender, EventArgs e)
	{
		setCurrentDateValue();
	}

	private DateType getCurrentDateType()
	{
		// Each list item's Value must be the enum's number.
		return (DateType) int.Parse(ddlDateType.SelectedItem.Value);
	}

	private void setCurrentDateValue()
	{
		DateTime time = DateTime.Now;
		// The box is editable only for OtherDate, which resets it to today's date.
		dsDate.Enabled = false;

		DateType currentDateType = getCurrentDateType();
		switch (currentDateType)
		{
			case DateType.OtherDate:
				dsDate.Enabled = true;
				break;
			case DateType.TwoWeek:
				time = time.AddDays(-14);
				break;
			case DateType.Month:
				// AddMonths clamps to month end: on 31 March, Month gives the last day of
				// February.
				time = time.AddMonths(-1);
				break;
			case DateType.TwoMonth:
				time = time.AddMonths(-2);
				break;
			case DateType.ThreeMonth:
				time = time.AddMonths(-3);
				break;
			default:
				break;
		}
		dsDate.Date = time.ToShortDateString();

		// Also runs on the first load and when the setter is used, so subscribers are notified
		// even without a user action.
		if (_DateChanged != null)
			_DateChanged(Date);
	}

	protected void dsDate_DateChanged()
	{
		if (_DateChanged != null)
			_DateChanged(Date);
	}
}
