/*
 * Numeric template field with an integer flag and an allowed value range.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;

namespace Torlatix.WelleLia.WebStations.Verification {
	public class TemplateNumericField : TemplateFieldBase {
		private bool _isInteger;
		private double _minValue;
		private double _maxValue;

		public bool IsInteger {
			get { return this._isInteger; }
		}

		public double MinValue {
			get { return this._minValue; }
		}

		public double MaxValue {
			get { return this._maxValue; }
		}

		public TemplateNumericField (int id, string name, string caption, bool isRepetetive, bool isReadOnly, bool isVisible, bool isSummary, int maxRegionsCount, bool isInteger, double? minValue, double? maxValue, TemplateFieldRuleSettings ruleSettings) : base(id, TemplateFieldType.Numeric, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount, ruleSettings)
		{
			_isInteger = isInteger;
			// A missing bound becomes the widest double, so with neither bound given the range is
			// Double.MinValue to Double.MaxValue. The assertion rejects min above max: bounds 5
			// and 3 fail, while 3 and 3 pass.
			_minValue = minValue.HasValue ? minValue.Value : System.Double.MinValue;
			_maxValue = maxValue.HasValue ? maxValue.Value : System.Double.MaxValue;
			Assertions.ArgumentValid((_minValue <= _maxValue));
		}
	}
}
