/*
 * Describes a date/time format and turns it into a format string. The constructor requires a date
 * part, a time part or both. CreateFormatString chooses a date pattern by component order and
 * fills in the date delimiter. When both parts are present, it appends a space and then the time
 * pattern with the time delimiter.
 */
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class DateTimeFormat
	{
		public bool HasDatePart
		{
			get
			{
				return _hasDatePart;
			}
		}

		public DateComponentOrder DateOrder
		{
			get
			{
				return _dateOrder;
			}
		}

		public string DateDelimiter
		{
			get
			{
				return _dateDelimiter;
			}
		}

		public bool HasTimePart
		{
			get {
				return _hasTimePart;
			}
		}

		public string TimeDelimiter
		{
			get {
				return _timeDelimiter;
			}
		}

		public DateTimeFormat(bool hasDatePart, DateComponentOrder dateOrder, string dateDelimiter, bool hasTimePart, string timeDelimiter)
		{
			_hasDatePart = hasDatePart;
			_dateOrder = dateOrder;
			_dateDelimiter = dateDelimiter;
			_hasTimePart = hasTimePart;
			_timeDelimiter = timeDelimiter;

			// Checked after assignment: a format with neither part would produce an empty string.
			Assertions.ArgumentValid(_hasDatePart || _hasTimePart);
		}

		public string CreateFormatString()
		{
			string result = string.Empty;
			if (_hasDatePart)
			{
				string dateFormat;
				switch (_dateOrder)
				{
					case DateComponentOrder.DayMonthYear:
						dateFormat = NonLocalizedStrings.DayMonthYearFormat;
						break;
					case DateComponentOrder.MonthDayYear:
						dateFormat = NonLocalizedStrings.MonthDayYearFormat;
						break;
					case DateComponentOrder.YearDayMonth:
						dateFormat = NonLocalizedStrings.YearDayMonthFormat;
						break;
					case DateComponentOrder.YearMonthDay:
						dateFormat = NonLocalizedStrings.YearMonthDayFormat;
						break;
					default:
						// An unknown order fails the assertion and, if execution continues,
						// returns an empty string even when a time part exists.
						Assertions.ArgumentValid(false);
						return string.Empty;
				}
				// The same delimiter fills both placeholders, so all date components use one
				// separator.
				result = string.Format(dateFormat, _dateDelimiter, _dateDelimiter);
				if (_hasTimePart)
				{
					// The space appears only between the two parts; a time-only format has no
					// leading space.
					result += " ";
				}
			}

			if (_hasTimePart)
			{
				result += string.Format(NonLocalizedStrings.TimeFormat, _timeDelimiter, _timeDelimiter);
			}
			return result;
		}

		private bool _hasDatePart;
		private DateComponentOrder _dateOrder;
		private string _dateDelimiter;
		private bool _hasTimePart;
		private string _timeDelimiter;
	}		
}
