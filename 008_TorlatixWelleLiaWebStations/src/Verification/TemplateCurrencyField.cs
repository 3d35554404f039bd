/*
 * Describes a currency template field with a numeric value range whose missing bounds fall back to
 * the widest double values.
 */
namespace Torlatix.WelleLia.WebStations.Verification
{
	public class TemplateCurrencyField : TemplateFieldBase
	{
		private double _minValue;
		private double _maxValue;

		public double MinValue
		{
			get
			{
				return _minValue;
			}
		}

		public double MaxValue
		{
			get
			{
				return _maxValue;
			}
		}

		public TemplateCurrencyField(int id, string name, string caption, bool isRepetetive, bool isReadOnly, bool isVisible, bool isSummary, int maxRegionsCount,
			double? minValue, double? maxValue, TemplateFieldRuleSettings ruleSettings)
			: base(id, TemplateFieldType.Currency, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount, ruleSettings)
		{
			// A missing bound means no limit, e.g. only maxValue 100 gives double.MinValue to 100;
			// a minimum above the maximum fails the check below.
			_minValue = minValue ?? double.MinValue;
			_maxValue = maxValue ?? double.MaxValue;
			Assertions.ArgumentValid(_minValue <= _maxValue);
		}
	}
}
