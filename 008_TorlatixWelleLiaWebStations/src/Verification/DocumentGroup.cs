using System.Collections.Generic;
using System.Linq;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// A field that holds other fields: a group, a section, a table row, or the instance group of a repetitive
	/// field, whose descendants are the instances. Instances can be added and removed (with undo through
	/// AddGroupInstanceOperation and DeleteGroupInstancesOperation).
	/// </summary>
	public class DocumentGroup : DocumentField
	{
		public DocumentGroup(int id, string name, bool isVisible, IEnumerable<FieldRegion> regions,
			IEnumerable<DocumentField> descendants, TemplateFieldBase templateField)
			: base(id, name, isVisible, descendants, regions, templateField)
		{
		}

		/// <summary>
		/// Appends a new empty instance built from the instance template.
		/// </summary>
		public DocumentField AddInstance()
		{
			return AddInstance(Descendants.Count, null);
		}

		/// <summary>
		/// Inserts instance at index; a null instance is replaced by a new empty one built from the instance
		/// template. Returns the inserted instance.
		/// </summary>
		public DocumentField AddInstance(int index, DocumentField instance)
		{
			TemplateInstanceGroup instanceGroup = TemplateField as TemplateInstanceGroup;
			Assertions.OperationValid(instanceGroup != null);
			if (instance == null)
				instance = CreateEmptyField(instanceGroup.InstanceTemplateField, true);
			AddDescendant(index, instance);
			DocumentRoot root = Root;
			if (root != null)
				root.UpdatePreviousAndNextFields();
			return instance;
		}

		public void RemoveInstance(int index)
		{
			Assertions.OperationValid(TemplateField.Type == TemplateFieldType.InstanceGroup);
			RemoveDescendant(index);
			DocumentRoot root = Root;
			if (root != null)
				root.UpdatePreviousAndNextFields();
		}

		/// <summary>
		/// Builds an empty field (no value, no regions, nothing to verify) for a template field, with empty children for
		/// groups and an empty instance group for a repetitive field that is not itself an instance.
		/// </summary>
		public static DocumentField CreateEmptyField(TemplateFieldBase templateField, bool isInstance)
		{
			FieldRegion[] noRegions = new FieldRegion[0];
			string[] noSuggests = new string[0];
			bool[] noUncertainties = new bool[0];
			if (templateField.IsRepetetive && !isInstance)
			{
				var instanceGroup = new TemplateInstanceGroup(templateField);
				return templateField.Type == TemplateFieldType.Section
					? (DocumentField)new DocumentSection(0, templateField.Name, true, new DocumentField[0], new int[0], instanceGroup) { HasInstancesInXml = true }
					: new DocumentGroup(0, templateField.Name, true, noRegions, new DocumentField[0], instanceGroup) { HasInstancesInXml = true };
			}
			switch (templateField.Type)
			{
				case TemplateFieldType.Section:
					return new DocumentSection(0, templateField.Name, true, createEmptyChildren(templateField), new int[0], templateField);
				case TemplateFieldType.Group:
				case TemplateFieldType.Table:
					return new DocumentGroup(0, templateField.Name, true, noRegions, createEmptyChildren(templateField), templateField);
				case TemplateFieldType.CheckmarkGroup:
					var checkmarkGroup = (TemplateCheckmarkGroup)templateField;
					return new DocumentCheckmarkGroup(0, templateField.Name, true, createEmptyChildren(templateField), noRegions,
						false, false, false, false, noSuggests, checkmarkGroup.MinSelectedCount, checkmarkGroup.MaxSelectedCount, templateField);
				case TemplateFieldType.Checkmark:
					return new DocumentCheckmark(0, templateField.Name, true, noRegions, false, false, false, false, false, noSuggests, templateField);
				case TemplateFieldType.Picture:
					return new DocumentPictureField(0, templateField.Name, true, noRegions, false, false, false, false, templateField);
				case TemplateFieldType.Numeric:
					return new DocumentNumericField(0, templateField.Name, true, noRegions, false, false, false, false, noSuggests, false,
						string.Empty, noUncertainties, string.Empty, noRegions, templateField);
				case TemplateFieldType.Currency:
					return new DocumentCurrencyField(0, templateField.Name, true, noRegions, false, false, false, false, noSuggests, false,
						string.Empty, noUncertainties, string.Empty, noRegions, templateField);
				case TemplateFieldType.DateTime:
					return new DocumentDateTimeField(0, templateField.Name, true, noRegions, false, false, false, false, noSuggests, false,
						string.Empty, noUncertainties, string.Empty, noRegions, templateField);
				case TemplateFieldType.Text:
					return new DocumentTextField(0, templateField.Name, true, noRegions, false, false, false, false, noSuggests, false,
						string.Empty, noUncertainties, noRegions, templateField);
				default:
					Assertions.ArgumentValid(false);
					return null;
			}
		}

		private static IEnumerable<DocumentField> createEmptyChildren(TemplateFieldBase templateField)
		{
			return templateField.Children.Select(child => CreateEmptyField(child, false)).ToList();
		}
	}
}
