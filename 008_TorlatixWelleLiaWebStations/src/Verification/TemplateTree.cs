/*
 * Defines the group nodes of a template field tree. A group holds its child fields, makes itself
 * the Parent of each child, and keeps an array copy of its database check rules. A table is a
 * group of type Table that never shows as a table and has no rules.
 */
using System.Linq;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class TemplateGroup : TemplateFieldBase
	{
		public TemplateGroup(
			int id, string name, string caption,
			bool isRepetetive, bool showAsTable, bool isReadOnly, bool isVisible, int maxRegionsCount,
			System.Collections.Generic.IEnumerable<TemplateFieldBase> children,
			System.Collections.Generic.IEnumerable<DatabaseCheckRule> rules) :
			this(id, TemplateFieldType.Group, name, caption,
			isRepetetive, showAsTable, isReadOnly, isVisible, maxRegionsCount, children, rules)
		{ }

		/// <summary>
		/// Groups always pass false for the base flag after isVisible, and a rule-settings object
		/// with all four options off.
		/// </summary>
		protected TemplateGroup(
			int id, TemplateFieldType type, string name, string caption,
			bool isRepetetive, bool showAsTable, bool isReadOnly, bool isVisible, int maxRegionsCount,
			System.Collections.Generic.IEnumerable<TemplateFieldBase> children,
			System.Collections.Generic.IEnumerable<DatabaseCheckRule> rules) :
			base(id, type, name, caption, isRepetetive, isReadOnly, isVisible, false, maxRegionsCount,
				new TemplateFieldRuleSettings(false, false, false, false))
		{
			// Children is stored as given, while rules are copied with ToArray. A null rules
			// argument therefore throws from ToArray rather than from an assertion.
			Assertions.ArgumentNotNull(children != null);
			Children = children;

			// Parent is assigned here, during construction, so every child passed in already
			// points to this group by the time the constructor returns.
			foreach (var child in Children) {
				child.Parent = this;
			}

			Rules = rules.ToArray();
			ShowAsTable = showAsTable;
		}

		public bool ShowAsTable { get; set; }

		public System.Collections.Generic.IEnumerable<DatabaseCheckRule> Rules { get; private set; }
	}

	public class TemplateTable : TemplateGroup
	{
		/// <summary>
		/// Tables fix ShowAsTable to false and pass an empty rule array, so their Rules is always
		/// empty.
		/// </summary>
		public TemplateTable(
			int id, string name, string caption,
			bool isRepetetive, bool isReadOnly, bool isVisible, int maxRegionsCount,
			System.Collections.Generic.IEnumerable<TemplateFieldBase> children) :
			base(id, TemplateFieldType.Table, name, caption,
			isRepetetive, false, isReadOnly, isVisible, maxRegionsCount, children,
			new DatabaseCheckRule[0])
		{ }
	}
}
