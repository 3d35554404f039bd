/*
 * Validates a currency field's text and sets or clears its error. A check first applies the
 * template's text conversions, then tests emptiness. Next it skips work when the text has not
 * changed since the last check. Otherwise it parses the text with the configured currency formats
 * and finally compares the value with the template's inclusive min and max.
 */
using System;
using System.Linq;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class CurrencyFormatRule : ClientFormatRule
    {
        private DocumentCurrencyField _currencyField;
        /// <summary>
        /// Text of the last check that got past the emptiness test; reset to null when that test
        /// fails, so the next non-empty text is always checked again.
        /// </summary>
        private string _lastFieldText = null;

        public CurrencyFormatRule(DocumentCurrencyField currencyField, RuleErrorCriticality errorCriticality)
            : base(currencyField, errorCriticality)
        {
            _currencyField = currencyField;
        }

        protected override void DoCheck()
        {
            TemplateCurrencyField templateField = (TemplateCurrencyField)_currencyField.TemplateField;

            if(templateField.RuleSettings.HasTextConversions)
			{
				// Set whenever conversions are configured, even when they leave the text
				// unchanged.
				FieldValueHasChanges = true;
				string converted = ConvertText(_currencyField.Text, templateField.RuleSettings.TextConversions);
				if(converted != _currencyField.Text)
				{
					// Passes one false flag for each character of the converted text.
					_currencyField.SetTextNoUndo(converted, Enumerable.Repeat(false, converted.Length).ToArray());
				}
			}

            if (!CheckFieldEmptyness(_currencyField.Text, templateField.RuleSettings.CanBeEmpty))
            {
                _lastFieldText = null;
                return;
            }

            // Same text as the previous check: the error state from that check is left in place.
            if (_currencyField.Text.Equals(_lastFieldText))
                return;

            _lastFieldText = _currencyField.Text;

            double value;
            if (!tryConvertFieldTextToCurrency(out value))
            {
                SetError(RuleErrorStrings.InvalidCurrency);
                return;
            }

            testMinMaxValues(value, templateField);
        }

        /// <summary>
        /// Formats are tried in list order and the first successful parse wins; value is 0.0 when
        /// none of them matches.
        /// </summary>
        private bool tryConvertFieldTextToCurrency(out double value)
        {
            foreach (CustomNumberFormat format in App.CustomFormats.CurrencyFormats)
            {
                if (double.TryParse(_currencyField.Text, format.Styles, format.Format, out value))
                    return true;
            }
            value = 0.0;
            return false;
        }

        /// <summary>
        /// Both bounds are inclusive, so a value equal to MinValue or MaxValue clears the error.
        /// </summary>
        private void testMinMaxValues(double value, TemplateCurrencyField templateField)
        {
            if (value < templateField.MinValue)
            {
                SetError(String.Format(RuleErrorStrings.LessThanMinValue, templateField.MinValue));
            }
            else if (value > templateField.MaxValue)
            {
                SetError(String.Format(RuleErrorStrings.GreaterThanMaxValue, templateField.MaxValue));
            }
            else
            {
                ClearError();
            }
        }
    }
}
