/*
 * Describes a checkmark group in a template: its child fields and the allowed range of selected
 * marks.
 */
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class TemplateCheckmarkGroup : TemplateFieldBase
	{
		private int _minSelectedCount;
		private int _maxSelectedCount;

		public int MinSelectedCount
		{
			get
			{
				return _minSelectedCount;
			}
		}

		public int MaxSelectedCount
		{
			get
			{
				return _maxSelectedCount;
			}
		}

        /// <summary>
        /// The counts must satisfy 0 &lt;= min &lt;= max; for example min 1 and max 3 pass, while
        /// min 2 and max 1 fail the assertion. Children are assigned after the base constructor has
        /// run.
        /// </summary>
        public TemplateCheckmarkGroup(int id, string name, string caption, bool isRepetetive, bool isReadOnly, bool isVisible, bool isSummary, int maxRegionsCount, int minSelectedCount, int maxSelectedCount, TemplateFieldRuleSettings ruleSettings, IEnumerable<TemplateFieldBase> children)
			: base(id, TemplateFieldType.CheckmarkGroup, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount, ruleSettings)
		{
			_minSelectedCount = minSelectedCount;
			_maxSelectedCount = maxSelectedCount;
			Assertions.ArgumentValid(_minSelectedCount >= 0);
			Assertions.ArgumentValid(_maxSelectedCount >= 0);
			Assertions.ArgumentValid(_minSelectedCount <= _maxSelectedCount);
			Children = children;
		}
	}
}
