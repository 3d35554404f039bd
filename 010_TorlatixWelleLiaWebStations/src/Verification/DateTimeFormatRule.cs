/*
 * Validates a date/time field on the client. It applies the template's text conversions if there
 * are any, checks whether the field is empty, and parses the text against each custom date/time
 * format in turn. It then compares the parsed value against the template's minimum and maximum.
 * _lastFieldText caches the last text that was parsed, so repeated checks of unchanged text skip
 * the parse and leave the current error state as it is.
 */
using System;
using System.Text;
using System.Linq;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class DateTimeFormatRule : ClientFormatRule
	{
		DocumentDateTimeField _dateTimeField;
		string _lastFieldText = null;

		public DateTimeFormatRule(DocumentDateTimeField dateTimeField, RuleErrorCriticality errorCriticality)
			: base(dateTimeField, errorCriticality)
		{
			_dateTimeField = dateTimeField;
		}

		/// <summary>
		/// Pads each lone digit with a leading zero and keeps the rest of the text as it is. The
		/// loop appends each character one step late so it can look back two characters. For
		/// example, "1.2.2020" becomes "01.02.2020", and "5" becomes "05".
		/// </summary>
		public static string AddLeadingZeroesInDateTime(string dateTimeString)
		{
			if (string.IsNullOrEmpty(dateTimeString))
				return string.Empty;

			var result = new StringBuilder(dateTimeString.Length);
			char last = '\0', previous = '\0';
			foreach (char c in dateTimeString)
			{
				if (!char.IsDigit(c) && char.IsDigit(last) && !char.IsDigit(previous))
					result.Append('0');

				if (last != 0)
					result.Append(last);

				previous = last;
				last = c;
			}
			if (char.IsDigit(last) && !char.IsDigit(previous))
				result.Append('0');
			result.Append(last);

			return result.ToString();
		}

		protected override void DoCheck()
		{
			TemplateDateTimeField templateDateTimeField = (TemplateDateTimeField)_dateTimeField.TemplateField;

			if (templateDateTimeField.RuleSettings.HasTextConversions)
			{
				FieldValueHasChanges = true;
				var convertedText = ConvertText(_dateTimeField.Text, templateDateTimeField.RuleSettings.TextConversions);

				if (convertedText != _dateTimeField.Text)
				{
					// Passes one false flag per character of the converted text.
					_dateTimeField.SetTextNoUndo(convertedText, Enumerable.Repeat(false, convertedText.Length).ToArray());
				}
			}

			// When the emptiness check fails, the check stops here and the cache is cleared, so
			// the next text is parsed even if it equals the previous one.
			if (!CheckFieldEmptyness(_dateTimeField.Text, templateDateTimeField.RuleSettings.CanBeEmpty))
			{
				_lastFieldText = null;
				return;
			}

			if (_dateTimeField.Text.Equals(_lastFieldText, StringComparison.Ordinal))
				return;

			_lastFieldText = _dateTimeField.Text;
			DateTime value;
			if (!tryConvertFieldTextToDateTime(out value))
			{
				SetError(RuleErrorStrings.InvalidDateTime);
				return;
			}

			testMinMaxValues(value, templateDateTimeField);

		}

		/// <summary>
		/// Tries the formats in their configured order, and the first exact match wins. On failure
		/// the value is DateTime.MinValue.
		/// </summary>
		private bool tryConvertFieldTextToDateTime(out DateTime value)
		{
			string dateString = AddLeadingZeroesInDateTime(_dateTimeField.Text);
			foreach (var customDateFormat in App.CustomFormats.DateTimeFormats)
			{
				if (DateTime.TryParseExact(dateString, customDateFormat.FormatString, customDateFormat.Format,
						customDateFormat.Styles, out value))
					return true;
			}

			value = DateTime.MinValue;
			return false;
		}

		private void testMinMaxValues(DateTime value, TemplateDateTimeField templateField)
		{
			// Both bounds are inclusive, and the minimum is tested first.
			if (value < templateField.MinValue)
				SetError(string.Format(RuleErrorStrings.EarlierThanMinValue, templateField.MinValue));
			else if (value > templateField.MaxValue)
				SetError(string.Format(RuleErrorStrings.LaterThanMaxValue, templateField.MaxValue));
			else
				ClearError();
		}
	}
}
