/*
 * Records the deletion of several instances of a document group as an undoable step. Two parallel
 * arrays give each deleted field and the index it occupied. `Redo` removes those instances and
 * `Undo` reinserts them, and the group is the only changed field reported.
 */
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
  public class DeleteGroupInstancesOperation : IUndoableOperation
  {
    public IEnumerable<DocumentField> ChangedFields
    {
      get { return new DocumentField[] { _group }; }
    }
    public IEnumerable<IRegionBorder> ChangedBorders
    {
      get { return new IRegionBorder[0]; }
    }

    public DeleteGroupInstancesOperation(DocumentGroup group, DocumentField[] fieldsToDelete, int[] fieldIndices)
    {
      Assertions.ArgumentNotNull(group != null);
      _group = group;
      Assertions.ArgumentNotNull(fieldsToDelete != null);
      _fieldsToDelete = fieldsToDelete;
      Assertions.ArgumentNotNull(fieldIndices != null);
      // Entry i of `_fieldIndices` is the position of `_fieldsToDelete[i]`, so both arrays must
      // have the same length.
      _fieldIndices = fieldIndices;
    }

    public void Undo()
    {
      // Ascending reinsertion rebuilds positions in order when the indices are sorted ascending.
      // Indices [1,3] insert at 1 first, so the later insert at 3 lands where that instance
      // originally sat.
      for (int instance = 0; instance < _fieldsToDelete.Length; instance++)
      {
        _group.AddInstance(_fieldIndices[instance], _fieldsToDelete[instance]);
      }
    }

    public void Redo()
    {
      // Removing from the highest index down keeps earlier indices valid. With [1,3], removing 3
      // first leaves index 1 untouched.
      for (int instance = _fieldsToDelete.Length - 1; instance >= 0; instance--)
      {
        _group.RemoveInstance(_fieldIndices[instance]);
      }
    }

    private DocumentGroup _group;
    private DocumentField[] _fieldsToDelete;
    private int[] _fieldIndices;
  }
}
