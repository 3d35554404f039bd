/*
 * Validates currency fields. It can first rewrite the field text with the template's text
 * conversions, then checks emptiness, parses the text with the configured currency formats, and
 * compares the value with the template's minimum and maximum. The last checked text is cached, so
 * checking unchanged text again keeps the previous result without reparsing.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
	using System;
	using System.Linq;

	public class CurrencyFormatRule : ClientFormatRule {
		private DocumentCurrencyField _currencyField;
		private string _lastFieldText;

		public CurrencyFormatRule(DocumentCurrencyField currencyField, RuleErrorCriticality errorCriticality)
			: base(currencyField, errorCriticality) {
			_currencyField = currencyField;
		}


		protected override void DoCheck() {
			var templateField = (TemplateCurrencyField) _currencyField.TemplateField;

			if (templateField.RuleSettings.HasTextConversions) {
				// Set whenever conversions are configured, even if the text comes out unchanged,
				// so Check raises FieldValueChanged on every run.
				this.FieldValueHasChanges = true;

				var converted = 
					ClientFormatRule.ConvertText(_currencyField.Text, templateField.RuleSettings.TextConversions);
				if (converted != _currencyField.Text) {
					_currencyField.SetTextNoUndo(converted
						, Enumerable.Repeat(false, converted.Length).ToArray());
				}
			}

			if (!CheckFieldEmptyness(_currencyField.Text, templateField.RuleSettings.CanBeEmpty)) {
				// Resetting the cache makes the next non-empty text get a full check, even if it
				// equals the text seen before the field was emptied.
				_lastFieldText = null;
				return;
			}

			if (_currencyField.Text.Equals(_lastFieldText, StringComparison.CurrentCulture))
				return;
			// The text is cached before parsing, so text that fails to parse keeps its
			// InvalidCurrency error on later checks without another attempt.
			_lastFieldText = _currencyField.Text;

			double value;
			if (!tryConvertFieldTextToCurrency(out value)) {
				this.SetError(RuleErrorStrings.InvalidCurrency);
				return;
			}

			testMinMaxValues(value, templateField);
		}


		private bool tryConvertFieldTextToCurrency(out double value) {
			// Each custom currency format is tried in order, and the first one that parses wins.
			foreach (var customFormat in App.CustomFormats.CurrencyFormats) {
				if (Double.TryParse(_currencyField.Text, customFormat.Styles
					, customFormat.Format, out value))
					return true;
			}

			value = 0.0;
			return false;
		}

		private void testMinMaxValues(double value, TemplateCurrencyField templateField) {
			// Both bounds are inclusive: with MinValue 10, a value of 10 passes and 9.5 sets the
			// less-than-minimum error formatted with 10.
			if (value < templateField.MinValue) {
				this.SetError(string.Format(RuleErrorStrings.LessThanMinValue, templateField.MinValue));
				return;
			}
			if (value > templateField.MaxValue) {
				this.SetError(string.Format(RuleErrorStrings.GreaterThanMaxValue, templateField.MaxValue));
				return;
			}

			this.ClearError();
		}
	}
}
