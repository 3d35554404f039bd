/*
 * Describes a template field of DateTime type. It passes the shared field settings to
 * TemplateFieldBase with TemplateFieldType.DateTime and adds the accepted date/time layouts and an
 * allowed value range.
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
            get { return _dateTimeFormats; }
        }
        public DateTime MinValue
        {
            get { return _minValue; }
        }
        public DateTime MaxValue
        {
            get { return _maxValue; }
        }

        public TemplateDateTimeField(int id, string name, string caption, bool isRepetetive, bool isReadOnly, bool isVisible, bool isSummary, int maxRegionsCount,
            IEnumerable<DateTimeFormat> dateTimeFormats, DateTime? minValue, DateTime? maxValue, TemplateFieldRuleSettings ruleSettings)
            : base(id, TemplateFieldType.DateTime, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount, ruleSettings)
        {
            Assertions.ArgumentNotNull(dateTimeFormats != null);

            // ToArray copies the formats, so later changes to the caller's sequence do not affect
            // the field.
            _dateTimeFormats = dateTimeFormats.ToArray();
            // A missing bound becomes DateTime.MinValue or DateTime.MaxValue, leaving that side
            // open; equal bounds pass the check, but a minimum above the maximum does not.
            _minValue = minValue ?? DateTime.MinValue;
            _maxValue = maxValue ?? DateTime.MaxValue;
            Assertions.ArgumentValid(_minValue <= _maxValue);
        }
    }
}
