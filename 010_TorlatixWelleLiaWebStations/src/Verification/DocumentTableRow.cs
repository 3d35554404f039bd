/*
 * A document group that represents one table row. It carries the id of the table block it belongs
 * to and its row number, and both can be reassigned after construction.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
	public class DocumentTableRow : DocumentGroup {
		private string _tableBlockId;
		private int _rowNumber;

		public DocumentTableRow (int id, string name, bool isVisible, System.Collections.Generic.IEnumerable<FieldRegion> regions, System.Collections.Generic.IEnumerable<DocumentField> descendants, TemplateFieldBase templateField, string tableBlockId, int rowNumber) : base(id, name, isVisible, regions, descendants, templateField)
		{
			// Only templates of type Table or Group pass the assertion. templateField is
			// dereferenced here, so a null value throws here rather than failing the assertion.
			Torlatix.WelleLia.WebStations.Verification.Assertions.ArgumentValid((templateField.Type == TemplateFieldType.Table || templateField.Type == TemplateFieldType.Group));
			this._tableBlockId = tableBlockId;
			this._rowNumber = rowNumber;
		}

		public string TableBlockId {
			get { return this._tableBlockId; }
			set { this._tableBlockId = value; }
		}

		public int RowNumber {
			get { return this._rowNumber; }
			set { this._rowNumber = value; }
		}
	}
}
