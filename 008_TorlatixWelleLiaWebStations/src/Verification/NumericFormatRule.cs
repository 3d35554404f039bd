/*
 * Validates a numeric document field on the client and records the outcome through SetError or
 * ClearError. DoCheck first applies any configured text conversions, then checks emptiness, then
 * skips the work if the text is the same as at the last completed parse. Otherwise it parses the
 * text as an int or a double and compares the number with the template's range. _lastFieldText
 * holds that last parsed text between calls.
 */
using System.Linq;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification {
    public class NumericFormatRule : ClientFormatRule {
        private DocumentNumericField _numericField;
        /// <summary>
        /// Holds the text from the last check that reached parsing; null forces the next check to
        /// parse again.
        /// </summary>
        private string _lastFieldText;

        public NumericFormatRule(DocumentNumericField numericField, RuleErrorCriticality errorCriticality)
            : base(numericField, errorCriticality) {
            _numericField = numericField;
        }

        protected override void DoCheck() {
            var templateField = (TemplateNumericField)_numericField.TemplateField;

            if (templateField.RuleSettings.HasTextConversions) {
                // This is set whenever conversions are configured, even if they leave the text
                // unchanged.
                FieldValueHasChanges = true;
                string convertedValue = ConvertText(_numericField.Text, templateField.RuleSettings.TextConversions);
                if (convertedValue != _numericField.Text)
                    _numericField.SetTextNoUndo(convertedValue,
                        Enumerable.Repeat(false, convertedValue.Length).ToArray());
            }

            if (!CheckFieldEmptyness(_numericField.Text, templateField.RuleSettings.CanBeEmpty)) {
                // Clearing the cache means a non-empty text is re-parsed later even if it matches
                // the text seen before.
                _lastFieldText = null;
                return;
            }

            // If the text is unchanged, the error or cleared state from the earlier check is left
            // as it was.
            if (_numericField.Text.Equals(_lastFieldText))
                return;
            _lastFieldText = _numericField.Text;

            double numValue;
            if (templateField.IsInteger) {
                if (!tryConvertFieldTextToInt(out numValue)) {
                    return;
                }
            }
            else {
                if (!tryConvertFieldTextToDouble(out numValue)) {
                    return;
                }
            }

            testMinMaxValues(numValue, templateField);
        }

        private bool tryConvertFieldTextToInt(out double value) {
            int intValue;
            // The formats are tried in order and the first one that parses wins; the int is
            // widened to double.
            foreach (var customFormat in App.CustomFormats.IntegerFormats) {
                if (int.TryParse(_numericField.Text, customFormat.Styles, customFormat.Format, out intValue)) {
                    value = intValue;
                    return true;
                }
            }
            SetError(RuleErrorStrings.InvalidIntNumber);
            value = 0.0;
            return false;
        }

        private bool tryConvertFieldTextToDouble(out double value) {
            string numberString = _numericField.Text;
            bool hasPercentSign = false;
            // Every % character is removed, so "12.5%" parses as 12.5 and becomes 0.125.
            if (numberString.Contains("%")) {
                numberString = numberString.Replace("%", "");
                hasPercentSign = true;
            }

            foreach (var customFormat in App.CustomFormats.DoubleFormats) {
                if (double.TryParse(numberString, customFormat.Styles, customFormat.Format, out value)) {
                    if (hasPercentSign) {
                        value = value / 100;
                    }
                    return true;
                }
            }
            SetError(RuleErrorStrings.InvalidDoubleNumber);
            value = 0.0;
            return false;
        }

        private void testMinMaxValues(double value, TemplateNumericField templateField) {
            // Both bounds are inclusive. With MinValue 0 and MaxValue 100, the value -1 gives the
            // minimum error, 100 clears the error, and 100.5 gives the maximum error.
            if (value < templateField.MinValue) {
                SetError(string.Format(RuleErrorStrings.LessThanMinValue, templateField.MinValue));
            }
            else if (value > templateField.MaxValue) {
                SetError(string.Format(RuleErrorStrings.GreaterThanMaxValue, templateField.MaxValue));
            }
            else {
                ClearError();
            }
        }
    }
}
