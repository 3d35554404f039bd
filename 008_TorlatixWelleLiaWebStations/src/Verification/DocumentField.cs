using System;
using System.Collections.Generic;
using System.Linq;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// A node of the document field tree: sections, groups, tables and their rows, instance groups and the data
	/// fields. Each node knows its template field, its regions on the page images, its parent and its ordered
	/// descendants, and is linked into the flat Previous/Next chain that DocumentRoot builds for navigation.
	/// </summary>
	public class DocumentField
	{
		private readonly int _id;
		private readonly string _name;
		private bool _isVisible;
		private readonly List<DocumentField> _descendants;
		private readonly List<FieldRegion> _regions;
		private readonly TemplateFieldBase _templateField;

		public DocumentField(int id, string name, bool isVisible, IEnumerable<DocumentField> descendants,
			IEnumerable<FieldRegion> regions, TemplateFieldBase templateField)
		{
			Assertions.ArgumentNotNull(descendants != null);
			Assertions.ArgumentNotNull(regions != null);
			Assertions.ArgumentNotNull(templateField != null);
			_id = id;
			_name = name ?? string.Empty;
			_isVisible = isVisible;
			_templateField = templateField;
			_regions = new List<FieldRegion>(regions);
			_descendants = new List<DocumentField>(descendants);
			foreach (DocumentField descendant in _descendants)
				descendant.Parent = this;
		}

		/// <summary>
		/// Raised after a descendant was inserted; the arguments carry its index.
		/// </summary>
		public event EventHandler<DescedantEventArgs> DescendantAdded;

		/// <summary>
		/// Raised before a descendant is removed, while it is still in place.
		/// </summary>
		public event EventHandler<DescedantEventArgs> DescendantDeleting;

		/// <summary>
		/// Raised after a descendant was removed.
		/// </summary>
		public event EventHandler<DescedantEventArgs> DescendantDeleted;

		/// <summary>
		/// Raised when one of the field's regions was replaced, added or removed.
		/// </summary>
		public event EventHandler RegionChanged;

		public int Id
		{
			get { return _id; }
		}

		public string Name
		{
			get { return _name; }
		}

		/// <summary>
		/// The caption shown to the operator: the template's display name, or the field name when the template
		/// has none.
		/// </summary>
		public string DisplayName
		{
			get
			{
				string displayName = _templateField.DisplayName;
				return string.IsNullOrEmpty(displayName) ? _name : displayName;
			}
		}

		public bool IsVisible
		{
			get { return _isVisible; }
			set { _isVisible = value; }
		}

		public TemplateFieldBase TemplateField
		{
			get { return _templateField; }
		}

		public DocumentField Parent { get; set; }

		public DocumentField NextField { get; set; }

		public DocumentField PreviousField { get; set; }

		/// <summary>
		/// True for the fields of a table row (set by the parser from the element name and by the table when it
		/// builds a row).
		/// </summary>
		public bool IsCell { get; set; }

		/// <summary>
		/// True when the descendants were read from (and are written back as) an Instances element rather than a
		/// Children element.
		/// </summary>
		public bool HasInstancesInXml { get; set; }

		public IList<DocumentField> Descendants
		{
			get { return _descendants; }
		}

		public virtual bool HasDescendants
		{
			get { return _descendants.Count > 0; }
		}

		public IList<FieldRegion> Regions
		{
			get { return _regions; }
		}

		/// <summary>
		/// True when the field is one instance of a repetitive field, that is a child of an instance group.
		/// </summary>
		public bool IsInstance
		{
			get { return Parent != null && Parent.TemplateField.Type == TemplateFieldType.InstanceGroup; }
		}

		/// <summary>
		/// A table whose rows are instances of a plain group shown as a table (line items): its cells take their
		/// rectangles from the table block grid and the page words instead of regions of their own.
		/// </summary>
		public bool IsFakeTable
		{
			get
			{
				TemplateInstanceGroup instanceGroup = _templateField as TemplateInstanceGroup;
				return this is DocumentTable && instanceGroup != null
					&& instanceGroup.InstanceTemplateField.Type == TemplateFieldType.Group;
			}
		}

		/// <summary>
		/// The line-item id field of a line item (template field "LineItemId", beside "OrderNumber" and
		/// "IsValid"): the field the line-item matching window is opened from.
		/// </summary>
		public bool IsLineItemId
		{
			get { return _templateField.Name == "LineItemId"; }
		}

		/// <summary>
		/// A cell whose row lies on a matched table block, so the cell's rectangle follows the table grid.
		/// </summary>
		public bool IsMatchedCell
		{
			get
			{
				DocumentTableRow row = Parent as DocumentTableRow;
				return IsCell && row != null && !string.IsNullOrEmpty(row.TableBlockId) && row.RowNumber >= 0;
			}
		}

		/// <summary>
		/// The nearest section above the field (the field itself when it is a section).
		/// </summary>
		public DocumentSection Section
		{
			get
			{
				DocumentField ancestor = this;
				while (ancestor != null && !(ancestor is DocumentSection))
					ancestor = ancestor.Parent;
				return (DocumentSection)ancestor;
			}
		}

		public DocumentRoot Root
		{
			get
			{
				DocumentField ancestor = this;
				while (ancestor.Parent != null)
					ancestor = ancestor.Parent;
				return ancestor as DocumentRoot;
			}
		}

		/// <summary>
		/// Position of the field among its parent's descendants; -1 for the root.
		/// </summary>
		public int GetIndex()
		{
			return Parent == null ? -1 : Parent._descendants.IndexOf(this);
		}

		public DocumentField GetDescendant(int index)
		{
			return _descendants[index];
		}

		/// <summary>
		/// True when a client format rule of the field or of one of its descendants reports an error.
		/// </summary>
		public bool HasFormatErrors()
		{
			DocumentDataField dataField = this as DocumentDataField;
			if (dataField != null && dataField.Rules.Any(rule => rule is ClientFormatRule && rule.HasError))
				return true;
			return _descendants.Any(descendant => descendant.HasFormatErrors());
		}

		/// <summary>
		/// True when the field or one of its descendants holds a value: a non-empty text or a checked checkmark.
		/// </summary>
		public bool HasFilledValue()
		{
			DocumentTextField textField = this as DocumentTextField;
			if (textField != null && !string.IsNullOrEmpty(textField.Text))
				return true;
			DocumentCheckmark checkmark = this as DocumentCheckmark;
			if (checkmark != null && checkmark.Value)
				return true;
			return _descendants.Any(descendant => descendant.HasFilledValue());
		}

		/// <summary>
		/// Replaces the region at index (appends when index equals the count; a null region removes the region
		/// at index) and raises RegionChanged.
		/// </summary>
		public void SetRegion(FieldRegion region, int index)
		{
			FieldRegion oldRegion = index < _regions.Count ? _regions[index] : null;
			if (region == null)
			{
				if (oldRegion != null)
					_regions.RemoveAt(index);
			}
			else if (index < _regions.Count)
				_regions[index] = region;
			else
				_regions.Add(region);
			OnRegionChanged(index, oldRegion, region);
		}

		public void DeleteRegions()
		{
			if (_regions.Count == 0)
				return;
			_regions.Clear();
			OnRegionUpdated();
		}

		/// <summary>
		/// Tells the views that a region of the field was changed in place (moved or resized).
		/// </summary>
		public void OnRegionUpdated()
		{
			EventHandler handler = RegionChanged;
			if (handler != null)
				handler(this, EventArgs.Empty);
		}

		protected virtual void OnRegionChanged(int index, FieldRegion oldRegion, FieldRegion newRegion)
		{
			OnRegionUpdated();
		}

		protected void AddDescendant(int index, DocumentField descendant)
		{
			Assertions.ArgumentNotNull(descendant != null);
			descendant.Parent = this;
			_descendants.Insert(index, descendant);
			EventHandler<DescedantEventArgs> handler = DescendantAdded;
			if (handler != null)
				handler(this, new DescedantEventArgs(index));
		}

		protected void RemoveDescendant(int index)
		{
			EventHandler<DescedantEventArgs> deleting = DescendantDeleting;
			if (deleting != null)
				deleting(this, new DescedantEventArgs(index));
			_descendants.RemoveAt(index);
			EventHandler<DescedantEventArgs> deleted = DescendantDeleted;
			if (deleted != null)
				deleted(this, new DescedantEventArgs(index));
		}
	}
}
