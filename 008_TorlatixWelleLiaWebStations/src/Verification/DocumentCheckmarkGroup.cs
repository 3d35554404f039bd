/*
 * Represents a group of checkmarks whose selection count must lie between a minimum and a maximum.
 * The group counts as uncertain whenever any child checkmark still needs verification. The
 * constructor rejects a template that is not a checkmark group, and any bounds that break 0 <= min
 * <= max. The group's value is written to XML through the shared choice-value writer.
 */
using System;
using System.Collections.Generic;
using System.Xml.Linq;
using System.Windows;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class DocumentCheckmarkGroup : DocumentDataField
	{
		private int _minSelectedCount;
		private int _maxSelectedCount;

		public override bool IsUncertain
		{
			get { return base.IsUncertain || HasUnconfirmedCheckmarks; }
		}

		public bool HasUnconfirmedCheckmarks // IsUncertain - распространяется вверх
		{
			get
			{
				// Each descendant is cast to DocumentCheckmark, so a child of any other type
				// throws InvalidCastException. The loop returns at the first checkmark that needs
				// verification.
				foreach (DocumentCheckmark checkmark in Descendants)
				{
					if (checkmark.NeedVerification)
						return true;
				}
				return false;
			}
		}

		public int MinSelectedCount
		{
			get { return _minSelectedCount; }
		}

		public int MaxSelectedCount
		{
			get { return _maxSelectedCount; }
		}

		public DocumentCheckmarkGroup(int id, string name, bool isVisible, IEnumerable<DocumentField> descendants, IEnumerable<FieldRegion> regions, 
			bool isVerified, bool needVerification, bool needDoubleVerification, bool isMerged, IEnumerable<string> suggests, 
			int minSelectedCount, int maxSelectedCount, TemplateFieldBase templateField) : 
			base (id, name, isVisible, descendants, regions, isVerified, needVerification, needDoubleVerification, isMerged, suggests, templateField)
		{
			Assertions.ArgumentValid(TemplateField.Type == TemplateFieldType.CheckmarkGroup);
			Assertions.ArgumentValid(minSelectedCount >= 0);
			Assertions.ArgumentValid(maxSelectedCount >= 0);
			// For example, min 1 and max 3 pass, min 0 and max 0 pass, and min 2 with max 1 is
			// rejected.
			Assertions.ArgumentValid(minSelectedCount <= maxSelectedCount);

			_minSelectedCount = minSelectedCount;
			_maxSelectedCount = maxSelectedCount;
		}

		public override XElement CreateFieldValueElement()
		{
			return DocumentXmlSaver.CreateChoiceValue(this);
		}

		public Rect? GetCheckmarksRectangle()
		{
			return null;
		}
	}
}
