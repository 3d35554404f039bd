/*
 * Navigates the document's field chain through its NextField and PreviousField links. It looks for
 * the nearest field that is unmatched, uncertain, or an editable data field, and it skips fields
 * that the field view editor reports as hidden. The Last variants walk to the tail of the chain
 * and then search backward. The class also resolves a field from a path of IDs and finds the first
 * page ID of the enclosing section.
 */
using System;
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public static class DocumentFieldSearcher
	{
		#region Public methods

		public static DocumentField FindPrevUnmatchedField(DocumentField startField)
		{
			return findAdjacentField(startField, false, isFieldUnmatched);
		}

		public static DocumentField FindNextUnmatchedField(DocumentField startField)
		{
			return findAdjacentField(startField, true, isFieldUnmatched);
		}

		public static DocumentField FindPreviousUncertainField(DocumentField startField)
		{
			return findAdjacentField(startField, false, isFieldUncertain);
		}

		public static DocumentField FindNextUncertainField(DocumentField startField)
		{
			return findAdjacentField(startField, true, isFieldUncertain);
		}

		public static DocumentField FindLastUncertainField(DocumentField startField)
		{
			Assertions.ArgumentNotNull(startField != null);

			DocumentField lastField = startField;
			// The tail is tested directly because findAdjacentField never tests its own start
			// field; this direct test does not consult IsFieldHidden.
			while (lastField.NextField != null)
			{
				lastField = lastField.NextField;
			}

			if (isFieldUncertain(lastField))
				return lastField;

			return findAdjacentField(lastField, false, isFieldUncertain);
		}

		public static DocumentField FindPreviousDataField(DocumentField startField)
		{
			return findAdjacentField(startField, false, isDataField);
		}

		public static DocumentField FindNextDataField(DocumentField startField)
		{
			return findAdjacentField(startField, true, isDataField);
		}

		public static DocumentField FindLastDataField(DocumentField startField)
		{
			Assertions.ArgumentNotNull(startField != null);

			DocumentField lastField = startField;
			while (lastField.NextField != null)
			{
				lastField = lastField.NextField;
			}

			if (isDataField(lastField))
				return lastField;

			return findAdjacentField(lastField, false, isDataField);
		}

		public static DocumentField FindFieldByIDs(DocumentField parent, List<int> ids)
		{
			Assertions.ArgumentNotNull(parent != null);
			return findFieldByIDs(parent, ids, 0);
		}

		/// <summary>
		/// Descends one level per ID and takes the first descendant whose Id matches; ids must hold
		/// at least one element. For the path [3, 7], it finds Id 3 among the parent's Descendants
		/// and then Id 7 under that field. If 7 is missing, it returns the Id-3 field, and if 3 is
		/// missing, it returns null.
		/// </summary>
		private static DocumentField findFieldByIDs(DocumentField parent, List<int> ids, int idIndex)
		{
			foreach (var child in parent.Descendants)
			{
				if (child.Id == ids[idIndex])
				{
					if (idIndex == ids.Count - 1)
						return child;

					var next = findFieldByIDs(child, ids, idIndex + 1);
					return next ?? child;
				}
			}

			return null;
		}

		public static int FindIdForFirstPageOfSection(DocumentField field)
		{
			// Walks up from the field itself through its parents to the nearest DocumentSection;
			// having no section is treated as an invalid operation.
			for (; field != null;field = field.Parent)
			{
				DocumentSection currentSection = field as DocumentSection;
				if (currentSection != null)
					return currentSection.FirstPageId;
			}

			Assertions.OperationValid(false);
			return 0;
		}

		#endregion

		#region Helper methods

		private static DocumentField findAdjacentField(DocumentField startField, bool searchForward, Predicate<DocumentField> condition)
		{
			Assertions.ArgumentNotNull(startField != null);

			DocumentField result = startField;
			// The do-while moves before testing, so the start field is never returned; the result
			// is null when the chain ends.
			do
			{
				result = searchForward ? result.NextField : result.PreviousField;
			} while (result != null &&
				(App.DocumentEditor.FieldViewEditor.IsFieldHidden(result) || !condition(result)));

			return result;
		}

		private static bool isFieldUncertain(DocumentField field)
		{
			// A field without a template field counts as not read-only.
			bool isFieldReadOnly = field != null && field.TemplateField != null && field.TemplateField.IsReadOnly;
			DocumentDataField dataField = field as DocumentDataField;

			return dataField != null && dataField.IsUncertain && !isFieldReadOnly;
		}

		private static bool isFieldUnmatched(DocumentField field)
		{
			foreach (FieldRegion fieldRegion in field.Regions)
			{
				if (fieldRegion.IsMatched)
					return false;
			}
			// A field with no regions is never unmatched; it qualifies only when it has at least
			// one region and none of them is matched.
			return field.Regions.Count > 0;
		}

		private static bool isDataField(DocumentField field)
		{
			bool isFieldReadOnly = field != null && field.TemplateField != null && field.TemplateField.IsReadOnly;
			// Picture fields and read-only fields are excluded even though they are data fields.
			return field is DocumentDataField && !(field is DocumentPictureField) && !isFieldReadOnly;

		}

		#endregion
	}
}
