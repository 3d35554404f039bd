/*
 * Describes a date-time template field by its accepted formats and a value range; missing bounds
 * widen to the earliest and latest DateTime.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class TemplateDateTimeField : TemplateFieldBase
	{
		private DateTimeFormat[] _dateTimeFormats;
		private DateTime _minValue;
		private DateTime _maxValue;

		public IEnumerable<DateTimeFormat> DateTimeFormats
		{
			get
			{
				return _dateTimeFormats;
			}
		}

		public DateTime MinValue
		{
			get
			{
				return _minValue;
			}
		}

		public DateTime MaxValue
		{
			get
			{
				return _maxValue;
			}
		}

		public TemplateDateTimeField(int id, string name, string caption, bool isRepetetive, bool isReadOnly, bool isVisible, bool isSummary, int maxRegionsCount, IEnumerable<DateTimeFormat> dateTimeFormats,
			DateTime? minValue, DateTime? maxValue, TemplateFieldRuleSettings ruleSettings)
			: base(id, TemplateFieldType.DateTime, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount, ruleSettings)
		{
			Assertions.ArgumentNotNull(dateTimeFormats != null);
			// ToArray copies the formats, so later changes to the caller's sequence don't alter
			// the field, and a lazy sequence is enumerated only once.
			_dateTimeFormats = dateTimeFormats.ToArray();
			// A null bound means no limit; a minimum later than the maximum is rejected below.
			_minValue = minValue ?? DateTime.MinValue;
			_maxValue = maxValue ?? DateTime.MaxValue;
			Assertions.ArgumentValid(_minValue <= _maxValue);
		}
	}
}
