/*
 * Records the deletion of table rows as an undoable step. The deleted rows are kept with their
 * original indices, and an optional `TableBorder` is kept as well. `Undo` and `Redo` rebuild or
 * remove the rows and then refresh the on-screen table border from the document table. The border
 * appears in `ChangedBorders` only when one was supplied.
 */
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
  public class DeleteTableRowsOperation : IUndoableOperation
  {
    public IEnumerable<DocumentField> ChangedFields
    {
      get { return new DocumentField[] { _documentTable }; }
    }
    public IEnumerable<IRegionBorder> ChangedBorders
    {
      get 
      {
        if (_tableBorder != null)
          return new IRegionBorder[] { _tableBorder };
        else
          return new IRegionBorder[0];
      }
    }

    public DeleteTableRowsOperation(DocumentTable documentTable, TableBorder tableBorder, DocumentField[] fieldsToDelete, int[] fieldIndices)
    {
      // No null check is applied here, because a null border simply skips every border refresh and
      // report.
      _tableBorder = tableBorder;
      Assertions.ArgumentNotNull(documentTable != null);
      _documentTable = documentTable;
      Assertions.ArgumentNotNull(fieldsToDelete != null);
      _fieldsToDelete = fieldsToDelete;
      Assertions.ArgumentNotNull(fieldIndices != null);
      _fieldIndices = fieldIndices;
    }

    public void Undo()
    {
      // Rows are reinserted in ascending index order so each lands at its recorded position, which
      // holds when the indices are sorted ascending.
      for (int row = 0; row < _fieldsToDelete.Length; row++)
      {
        _documentTable.AddRow(_fieldIndices[row], _fieldsToDelete[row]);
      }
      // The editor's current region for this border is looked up rather than the stored instance,
      // and its coordinates are recalculated after the row count changes.
      if (_tableBorder != null)
      {
        ((TableBorder)App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder)).UpdateControlCoordinatesFromDocumentField();
      }
    }

    public void Redo()
    {
      // Descending removal keeps lower indices valid while higher rows are removed.
      for (int row = _fieldsToDelete.Length - 1; row >= 0; row--)
      {
        _documentTable.RemoveRow(_fieldIndices[row]);
      }
      if (_tableBorder != null)
        ((TableBorder)App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder)).UpdateControlCoordinatesFromDocumentField();
    }

    private DocumentTable _documentTable;
    private DocumentField[] _fieldsToDelete;
    private int[] _fieldIndices;
    private TableBorder _tableBorder;
  }
}
