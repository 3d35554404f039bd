/*
 * Builds the fallback parse settings that value checks can try after a field's own format. Each
 * number list holds two entries in a fixed order: the current culture first, then the invariant
 * culture. The date/time list holds only exact patterns parsed with invariant culture data. Each
 * date pattern appears three times: alone, with hours and minutes, and with seconds as well. The
 * lists are filled once in the constructor and are exposed as IEnumerable.
 */
using System.Collections.Generic;
using System.Globalization;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// The value formats the client format rules accept besides a field's own format, tried in order: the
	/// operator's culture first, then the invariant culture.
	/// </summary>
	public class PredefinedFormats
	{
		private readonly List<CustomNumberFormat> _integerFormats = new List<CustomNumberFormat>();
		private readonly List<CustomNumberFormat> _doubleFormats = new List<CustomNumberFormat>();
		private readonly List<CustomNumberFormat> _currencyFormats = new List<CustomNumberFormat>();
		private readonly List<CustomDateTimeFormat> _dateTimeFormats = new List<CustomDateTimeFormat>();

		public PredefinedFormats()
		{
			// The array order sets the list order. When the current culture is the invariant
			// culture, each number list holds two equivalent entries.
			foreach (CultureInfo culture in new[] { CultureInfo.CurrentCulture, CultureInfo.InvariantCulture })
			{
				NumberFormatInfo numberFormat = culture.NumberFormat;
				// AllowThousands lets a grouped value such as "1,234" pass with invariant data.
				_integerFormats.Add(new CustomNumberFormat(numberFormat, NumberStyles.Integer | NumberStyles.AllowThousands));
				_doubleFormats.Add(new CustomNumberFormat(numberFormat, NumberStyles.Float | NumberStyles.AllowThousands));
				_currencyFormats.Add(new CustomNumberFormat(numberFormat, NumberStyles.Currency));
			}

			// With invariant data, the "/" in "dd/MM/yyyy" is a date-separator placeholder that
			// resolves to a literal slash.
			DateTimeFormatInfo invariantDates = CultureInfo.InvariantCulture.DateTimeFormat;
			foreach (string dateFormat in new[] { "dd.MM.yyyy", "dd/MM/yyyy", "dd-MM-yyyy", "yyyy-MM-dd", "MM/dd/yyyy" })
			{
				// Five patterns times three variants gives 15 entries, with shorter forms tried
				// first.
				_dateTimeFormats.Add(new CustomDateTimeFormat(dateFormat, invariantDates, DateTimeStyles.AllowWhiteSpaces));
				_dateTimeFormats.Add(new CustomDateTimeFormat(dateFormat + " HH:mm", invariantDates, DateTimeStyles.AllowWhiteSpaces));
				_dateTimeFormats.Add(new CustomDateTimeFormat(dateFormat + " HH:mm:ss", invariantDates, DateTimeStyles.AllowWhiteSpaces));
			}
		}

		public IEnumerable<CustomNumberFormat> IntegerFormats
		{
			get { return _integerFormats; }
		}

		public IEnumerable<CustomNumberFormat> DoubleFormats
		{
			get { return _doubleFormats; }
		}

		public IEnumerable<CustomNumberFormat> CurrencyFormats
		{
			get { return _currencyFormats; }
		}

		public IEnumerable<CustomDateTimeFormat> DateTimeFormats
		{
			get { return _dateTimeFormats; }
		}
	}

	/// <summary>
	/// An exact date/time format string with the culture data and styles to parse it with.
	/// </summary>
	public class CustomDateTimeFormat
	{
		public CustomDateTimeFormat(string formatString, DateTimeFormatInfo format, DateTimeStyles styles)
		{
			FormatString = formatString;
			Format = format;
			Styles = styles;
		}

		public string FormatString { get; private set; }

		public DateTimeFormatInfo Format { get; private set; }

		public DateTimeStyles Styles { get; private set; }
	}
}
