/*
 * Holds the settings of template fields, which form a tree through Parent and Children. A field
 * finds its section by walking up the tree and uses that section's document template for localized
 * display names. IsReadOnly can change later, while IsInitialReadOnly keeps the constructor's
 * value. The numeric field adds an integer flag and a value range in which missing bounds mean no
 * limit.
 */
using System;
using System.Collections.Generic;
using System.Linq;

using System.Windows.Browser;

namespace Torlatix.WelleLia.WebStations.Verification {
	public abstract class TemplateFieldBase {
		public readonly bool IsInitialReadOnly;

		public int Id {
			get { return _id; }
		}

		public TemplateFieldType Type {
			get { return _type; }
		}

		public string Name {
			get { return _name; }
		}

		public string Caption {
			get { return _caption; }
		}

		/// <summary>
		/// Uses the localized text when a localization key is set and found, otherwise the caption;
		/// if that is empty too, the name is returned.
		/// </summary>
		public string DisplayName {
			get {
				string name = _caption;

				// A nonempty key needs the field to sit below a TemplateSection, whose document
				// template is read here.
				if (LocalizationKey.Length > 0) {
					Dictionary<string, string> localization = TemplateSection.DocumentTemplate.Localization;
					if (localization.ContainsKey(LocalizationKey)) {
						name = localization[LocalizationKey];
					}
				}
				if (!string.IsNullOrEmpty(name)) {
					return name;
				}
				return _name;
			}
		}

		public TemplateSection TemplateSection {
			get {
				TemplateFieldBase currentOwner = this;
				// The walk starts at the field itself, so a section returns itself; with no
				// section among its ancestors the result is null.
				while (currentOwner != null && !(currentOwner is TemplateSection)) {
					currentOwner = currentOwner.Parent;
				}
				return currentOwner as TemplateSection;
			}
		}

		public bool IsRepetetive {
			get { return _isRepetetive; }
		}

		public bool IsReadOnly {
			get { return _isReadOnly; }
			set { _isReadOnly = value; }
		}

		public bool IsVisible {
			get { return _isVisible; }
		}

		public bool IsSummary {
			get { return _isSummary; }
		}

		public int MaxRegionsCount {
			get { return _maxRegionsCount; }
		}

		public TemplateFieldRuleSettings RuleSettings {
			get { return _ruleSettings; }
		}

		public TemplateFieldBase Parent {
			get { return _parent; }
			set { _parent = value; }
		}

		public IEnumerable<TemplateFieldBase> Children {
			get { return _children; }
			// The sequence is copied into an array, so later changes to the source do not change
			// Children.
			protected set { _children = value.ToArray(); }
		}

		public string LocalizationKey = "";

		private TemplateFieldBase[] _children = new TemplateFieldBase[] { };

		protected TemplateFieldBase(int id, TemplateFieldType type, string name, string caption,
		bool isRepetetive, bool isReadOnly, bool isVisible, bool isSummary, int maxRegionsCount,
		TemplateFieldRuleSettings ruleSettings) {
			_id = id;
			_type = type;
			Assertions.ArgumentNotNull(name != null);
			_name = name;
			Assertions.ArgumentNotNull(caption != null);
			_caption = caption;
			_isRepetetive = isRepetetive;
			_isReadOnly = isReadOnly;
			IsInitialReadOnly = isReadOnly;
			_isVisible = isVisible;
			_isSummary = isSummary;
			_maxRegionsCount = maxRegionsCount;
			Assertions.ArgumentNotNull(ruleSettings != null);
			_ruleSettings = ruleSettings;
		}

		private int _id;
		private TemplateFieldType _type;
		private string _name;
		private string _caption;
		private bool _isRepetetive;
		private bool _isReadOnly;
		private bool _isVisible;
		private bool _isSummary;
		private int _maxRegionsCount;
		private TemplateFieldRuleSettings _ruleSettings;
		private TemplateFieldBase _parent;
	}

	public class TemplateNumericField : TemplateFieldBase {
		public bool IsInteger {
			get { return _isInteger; }
		}

		public double MinValue {
			get { return _minValue; }
		}

		public double MaxValue {
			get { return _maxValue; }
		}

		public TemplateNumericField(int id, string name, string caption, bool isRepetetive,
		bool isReadOnly, bool isVisible, bool isSummary, int maxRegionsCount,
		bool isInteger, double? minValue, double? maxValue, TemplateFieldRuleSettings ruleSettings) :
			base(id, TemplateFieldType.Numeric, name, caption, isRepetetive, isReadOnly, isVisible,
		isSummary, maxRegionsCount, ruleSettings) {
			_isInteger = isInteger;
			// A missing bound becomes the widest double, so null min and max allow any value.
			// Given bounds must satisfy min <= max, so min 5 with max 3 fails the check.
			_minValue = minValue ?? double.MinValue;
			_maxValue = maxValue ?? double.MaxValue;
			Assertions.ArgumentValid(_minValue <= _maxValue);
		}

		private bool _isInteger;
		private double _minValue;
		private double _maxValue;
	}
}
