/*
 * Records the insertion of several rows into a document table so it can be reversed. Each entry of
 * fieldsToAdd goes at the index in the same slot of fieldIndices. When a table border is given,
 * Redo and Undo look up its current region and refresh that region's coordinates from the table,
 * so the drawn border follows the rows.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
	using System.Collections.Generic;

	public class AddTableRowsOperation : IUndoableOperation {
		private DocumentTable _documentTable;
		private DocumentField[] _fieldsToAdd;
		private int[] _fieldIndices;
		private TableBorder _tableBorder;

		public IEnumerable<DocumentField> ChangedFields {
			get { return new DocumentField[] { _documentTable }; }
		}

		public IEnumerable<IRegionBorder> ChangedBorders {
			get {
				if (_tableBorder != null)
					return new IRegionBorder[] { _tableBorder };
				else
					return new IRegionBorder[0];
			}
		}

		public AddTableRowsOperation(DocumentTable documentTable, TableBorder tableBorder, DocumentField[] fieldsToAdd, int[] fieldIndices) {
			_tableBorder = tableBorder;

			Assertions.ArgumentNotNull(documentTable != null);
			_documentTable = documentTable;

			Assertions.ArgumentNotNull(fieldsToAdd != null);
			_fieldsToAdd = fieldsToAdd;

			Assertions.ArgumentNotNull(fieldIndices != null);
			_fieldIndices = fieldIndices;
		}

		public void Undo() {
			// Rows are removed in reverse order so each index still names the row it inserted.
			// Rows added at 2 then 3 are removed at 3 then 2. Removing at 2 first would shift the
			// second row down, and the remove at 3 would hit another row.
			for (int i = _fieldsToAdd.Length - 1; i >= 0; i--)
				_documentTable.RemoveRow(_fieldIndices[i]);

			// The stored border is only a key; the lookup returns the region currently on screen,
			// and that region is the one refreshed.
			if (_tableBorder != null) {
				((TableBorder) App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder))
					.UpdateControlCoordinatesFromDocumentField();
			}
		}

		public void Redo() {
			for (int i = 0; i < _fieldsToAdd.Length; i++)
				_documentTable.AddRow(_fieldIndices[i], _fieldsToAdd[i]);

			if (_tableBorder != null) {
				((TableBorder) App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder))
					.UpdateControlCoordinatesFromDocumentField();
			}
		}
	}
}
