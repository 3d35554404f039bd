/*
 * Wraps one template field as a group of its instances. Its name, caption and flags are copied
 * into the base field, and the wrapped field is kept for InstanceTemplateField.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
	public class TemplateInstanceGroup : TemplateFieldBase {
		private TemplateFieldBase _instanceTemplateField;

		public TemplateInstanceGroup(TemplateFieldBase instanceTemplateField)
				: this(TemplateFieldType.InstanceGroup, instanceTemplateField) {
		}

		public TemplateFieldBase InstanceTemplateField {
			get {
				return _instanceTemplateField;
			}
		}

		/// <summary>
		/// The id is 0 and all four rule settings are false. The region count is kept only for a
		/// Table field: a Table with 5 regions gives 5, and any other type gives 0. Subclasses may
		/// pass their own field type.
		/// </summary>
		protected TemplateInstanceGroup(TemplateFieldType type, TemplateFieldBase instanceTemplateField)
				: base(
					0, type,
					instanceTemplateField.Name,
					instanceTemplateField.Caption,
					true,
					instanceTemplateField.IsReadOnly,
					instanceTemplateField.IsVisible,
					instanceTemplateField.IsSummary,
					(instanceTemplateField.Type == TemplateFieldType.Table ? instanceTemplateField.MaxRegionsCount : 0),
					new TemplateFieldRuleSettings(false, false, false, false)) {
			Assertions.ArgumentNotNull(instanceTemplateField != null);
			_instanceTemplateField = instanceTemplateField;
		}
	}
}
