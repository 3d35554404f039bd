/*
 * Records one instance added to a document group so the change can be undone and redone: Undo
 * removes the entry at the stored index, and Redo puts the same field object back at that index.
 */
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
  public class AddGroupInstanceOperation : IUndoableOperation
  {
    private DocumentGroup _group;
    private DocumentField _instance;
    private int _index;
    
    public IEnumerable<DocumentField> ChangedFields
    {
      get { return new DocumentField[] { _group }; }
    }

    public IEnumerable<IRegionBorder> ChangedBorders
    {
      get { return new IRegionBorder[0]; }
    }

    public AddGroupInstanceOperation(DocumentGroup group, DocumentField instance, int index)
    {
      Assertions.ArgumentNotNull(group != null);
      _group = group;

      Assertions.ArgumentNotNull(instance != null);
      _instance = instance;

      // Undo and Redo both use this one index, so it must be where the instance sits once
      // inserted.
      Assertions.ArgumentNotNull(index >= 0);
      _index = index;
    }

    public void Undo()
    {
      _group.RemoveInstance(_index);
    }
    
    public void Redo()
    {
      _group.AddInstance(_index, _instance);
    }
  }
}
