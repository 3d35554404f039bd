/*
 * Records rows added to a document table so they can be undone and redone. Redo inserts each field
 * at its paired index in array order, and Undo removes them in reverse order. The two arrays are
 * read by position, so fieldIndices needs at least as many entries as fieldsToAdd.
 */
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
  public class AddTableRowsOperation : IUndoableOperation
  {
    private DocumentTable _documentTable;
    private DocumentField[] _fieldsToAdd;
    private int[] _fieldIndices;
    private TableBorder _tableBorder;

    public IEnumerable<DocumentField> ChangedFields
    {
      get { return new DocumentField[] { _documentTable }; }
    }

    public IEnumerable<IRegionBorder> ChangedBorders
    {
      get
      {
        if (_tableBorder != null)
        {
          return new IRegionBorder[] { _tableBorder };
        }
        return new IRegionBorder[0];
      }
    }

    public AddTableRowsOperation(DocumentTable documentTable, TableBorder tableBorder, DocumentField[] fieldsToAdd,
      int[] fieldIndices)
    {
      _tableBorder = tableBorder;

      Assertions.ArgumentNotNull(documentTable != null);
      _documentTable = documentTable;

      Assertions.ArgumentNotNull(fieldsToAdd != null);
      _fieldsToAdd = fieldsToAdd;

      Assertions.ArgumentNotNull(fieldIndices != null);
      _fieldIndices = fieldIndices;
    }

    public void Undo()
    {
      // Rows are removed from the last pair back to the first, so each index refers to the table
      // as it was right after that row was added; for example, rows added at 2 then 3 are removed
      // at 3 then 2.
      for (int i = _fieldsToAdd.Length - 1; i >= 0; i--)
      {
        _documentTable.RemoveRow(_fieldIndices[i]);
      }

      // The border is optional. When it is given, the region control currently shown for it is
      // looked up and its coordinates are refreshed from the changed table.
      if (_tableBorder != null)
      {
        ((TableBorder)App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder)).UpdateControlCoordinatesFromDocumentField();
      }
    }

    public void Redo()
    {
      for (int i = 0; i < _fieldsToAdd.Length; i++)
      {
        _documentTable.AddRow(_fieldIndices[i], _fieldsToAdd[i]);
      }

      if (_tableBorder != null)
      {
        ((TableBorder)App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder)).UpdateControlCoordinatesFromDocumentField();
      }
    }
  }
}
