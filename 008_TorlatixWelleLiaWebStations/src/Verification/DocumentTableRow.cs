/*
 * A document group that stands for one table row. It remembers which table block it came from and
 * its row number, and both can be reassigned after construction.
 */
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification {
	public class DocumentTableRow : DocumentGroup {
		public DocumentTableRow(
			int id,
			string name,
			bool isVisible,
			IEnumerable<FieldRegion> regions,
			IEnumerable<DocumentField> descendants,
			TemplateFieldBase templateField,
			string tableBlockId, int rowNumber
		) : base(id, name, isVisible, regions, descendants, templateField) {
			// The template may be a table or a group; any other template type fails the argument
			// check.
			Assertions.ArgumentValid(templateField.Type == TemplateFieldType.Table || templateField.Type == TemplateFieldType.Group);
			_tableBlockId = tableBlockId;
			_rowNumber = rowNumber;
		}

		public string TableBlockId {
			get { return _tableBlockId; }
			set { _tableBlockId = value; }
		}

		public int RowNumber {
			get { return _rowNumber; }
			set { _rowNumber = value; }
		}

		private string _tableBlockId;
		private int _rowNumber;
	}
}
