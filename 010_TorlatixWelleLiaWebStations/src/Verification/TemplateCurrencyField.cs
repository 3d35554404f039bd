/*
 * Describes a currency template field with an allowed value range, passing the other settings to
 * TemplateFieldBase with the Currency type.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
    public class TemplateCurrencyField : TemplateFieldBase {
        private double _minValue;
        private double _maxValue;

        public double MinValue { get { return _minValue; } }

        public double MaxValue { get { return _maxValue; } }

        public TemplateCurrencyField(int id, string name, string caption, bool isRepetetive, bool isReadOnly,
            bool isVisible, bool isSummary, int maxRegionsCount, double? minValue, double? maxValue,
            TemplateFieldRuleSettings ruleSettings)

            : base(id, TemplateFieldType.Currency, name, caption, isRepetetive, isReadOnly, isVisible,
                isSummary, maxRegionsCount, ruleSettings) {

            // A missing bound widens to the double limits, so e.g. min 0 with no max gives the
            // range 0 to double.MaxValue; the resulting bounds must satisfy min <= max.
            _minValue = minValue.HasValue ? minValue.GetValueOrDefault() : double.MinValue;
            _maxValue = maxValue.HasValue ? maxValue.GetValueOrDefault() : double.MaxValue;
            Assertions.ArgumentValid(_minValue <= _maxValue);
        }
    }
}
