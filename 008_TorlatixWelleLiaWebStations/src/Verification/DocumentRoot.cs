/*
 * Holds the root of the document field tree and a path type that addresses fields by a chain of
 * ids. The root can map page ids to the sections that own them. It can find a field by matching
 * one path id per tree level. It can also link every field into one depth-first previous/next
 * chain. DocumentFieldPath stores a backslash-separated string and yields its segments as
 * non-negative integers.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class DocumentRoot : DocumentField
	{
		public VerificationDocument Document
		{
			get;
			set;
		}

		/// <summary>
		/// A repetitive section is a container, so its pages map to its child instances rather than
		/// to the container itself. If a page id appears in more than one section, the section
		/// visited last wins.
		/// </summary>
		public IDictionary<int, DocumentSection> GeneratePageIdSectionMatching()
		{
			Dictionary<int, DocumentSection> result = new Dictionary<int, DocumentSection>();

			foreach (DocumentSection section in Descendants)
			{
				if (section.TemplateField.IsRepetetive)
				{
					foreach (DocumentSection repetitiveSection in section.Descendants)
					{
						foreach (int pageId in repetitiveSection.PageIds)
						{
							result[pageId] = repetitiveSection;
						}
					}
				}
				else
				{
					foreach (int pageId in section.PageIds)
					{
						result[pageId] = section;
					}
				}
			}

			return result;
		}

		/// <summary>
		/// The root always has id 0, an empty name, no regions and a TemplateRoot template. The
		/// assertion requires that template to report the Section type.
		/// </summary>
		public DocumentRoot(IEnumerable<DocumentField> documentSections) : base(0, string.Empty, true, documentSections, new FieldRegion[0], new TemplateRoot())
		{
			Assertions.ArgumentValid(TemplateField.Type == TemplateFieldType.Section);
		}

		/// <summary>
		/// Finds field by path.
		/// </summary>
		/// <param name="path">Path to the field.</param>
		/// <returns>Reference to the DocumentField object or <see langword="null"/> if there is no field with the specified path.</returns>
		public DocumentField FindFieldByPath(DocumentFieldPath path)
		{
			if (path == null || path.IsEmpty)
				return null;

			// For example, the path "3\5" gives ids [3, 5]. The search finds the root's child with
			// id 3, then that child's child with id 5.
			return findFieldForPartOfPath(this, path.Ids.ToArray(), 0);
		}

		public void UpdatePreviousAndNextFields()
		{
			updatePreviousAndNextFieldsForDescendants(this);
		}

		/// <summary>
		/// Only the first descendant whose id matches is followed. A missing id at any level makes
		/// the whole lookup return null, and there is no backtracking to siblings with the same id.
		/// </summary>
		private DocumentField findFieldForPartOfPath(DocumentField parentField, int[] ids, int index)
		{
			foreach (DocumentField field in parentField.Descendants)
			{
				if (field.Id == ids[index])
				{
					index++;
					return index < ids.Length ?
							findFieldForPartOfPath(field, ids, index) :
							field;
				}
			}

			return null;
		}

		/// <summary>
		/// Links fields in pre-order and returns the last field of the subtree, so the next sibling
		/// is linked after the deepest last descendant. For example, root with children A(A1, A2)
		/// and B gives root -&gt; A -&gt; A1 -&gt; A2 -&gt; B. The root's PreviousField and the
		/// final field's NextField are not assigned here.
		/// </summary>
		private DocumentField updatePreviousAndNextFieldsForDescendants(DocumentField parentField)
		{
			if (!parentField.HasDescendants)
				return parentField;

			DocumentField previousField = parentField;
			foreach (DocumentField documentField in parentField.Descendants)
			{
				previousField.NextField = documentField;
				documentField.PreviousField = previousField;

				previousField = updatePreviousAndNextFieldsForDescendants(documentField);
			}
			return previousField;
		}
	}

	public class DocumentFieldPath
	{
		/// <summary>
		/// IsEmpty is true for this instance, so FindFieldByPath returns null for it, while reading
		/// Ids directly fails the assertion.
		/// </summary>
		public static readonly DocumentFieldPath Empty = new DocumentFieldPath(string.Empty);

		public const string Delimiters = "\\";

		private string _path;

		public string Path
		{
			get { return _path; }
		}

		public IEnumerable<int> Ids
		{
			get
			{
				// Empty entries are removed, so leading, trailing or doubled delimiters are
				// ignored. For example, "\2\\-7\" yields 2 and 7 because of Math.Abs. The Select
				// runs lazily, so a non-numeric segment throws FormatException only when the ids
				// are enumerated, after the length assertion.
				string[] stringIds = _path.Split(Delimiters.ToCharArray(), StringSplitOptions.RemoveEmptyEntries);
				Assertions.OperationValid(stringIds.Length > 0);
				return stringIds.Select(stringId => Math.Abs(int.Parse(stringId)));
			}
		}

		public DocumentFieldPath(string path)
		{
			Assertions.ArgumentNotNull(path != null);

			_path = path;
		}

		public bool IsEmpty
		{
			get { return string.IsNullOrEmpty(_path); }
		}
	}
}
