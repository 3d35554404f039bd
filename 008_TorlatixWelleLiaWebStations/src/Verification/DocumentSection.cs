/*
 * Describes a document group that also keeps the ids of its pages; the base group gets no field
 * regions, and only section or instance-group template fields are accepted.
 */
using System;
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class DocumentSection : DocumentGroup
	{
		List<int> _pageIds;

		public bool HasPages
		{
			get { return _pageIds.Count > 0; }
		}

		public IEnumerable<int> PageIds
		{
			get { return _pageIds; }
		}

		public int FirstPageId
		{
			// An empty page list gives 0 instead of throwing on index 0.
			get { return _pageIds.Count == 0 ? 0 : _pageIds[0]; }
		}

		public DocumentSection(int id, string name, bool isVisible, IEnumerable<DocumentField> descendants,
			IEnumerable<int> pageIds, TemplateFieldBase templateField)
			: base(id, name, isVisible, new FieldRegion[0], descendants, templateField)
		{
			Assertions.ArgumentValid(TemplateField.Type == TemplateFieldType.Section || TemplateField.Type == TemplateFieldType.InstanceGroup);
			Assertions.ArgumentNotNull(pageIds != null);
			_pageIds = new List<int>(pageIds);
		}
	}
}
