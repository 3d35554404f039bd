/*
 * Keeps a checkmark group's verified flag and its per-checkmark values from before and after an
 * edit, and restores one snapshot or the other. Undo and Redo each write the chosen flag to the
 * group and to every descendant checkmark.
 */
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
  public class CheckmarkGroupChangedOperation : IUndoableOperation
  {
    private DocumentCheckmarkGroup _checkmarkGroup;
    private bool _oldIsVerified;
    /// <summary>
    /// Indexed by the position of each checkmark in the order Descendants enumerates them.
    /// </summary>
    private bool[] _oldValues;
    private bool _newIsVerified;
    private bool[] _newValues;

    public IEnumerable<DocumentField> ChangedFields
    {
      get { return new DocumentField[] { _checkmarkGroup }; }
    }

    public IEnumerable<IRegionBorder> ChangedBorders
    {
      get { return new IRegionBorder[0]; }
    }

    public CheckmarkGroupChangedOperation(DocumentCheckmarkGroup checkmarkGroup, bool oldIsVerified, bool[] oldValues, bool newIsVerified, bool[] newValues)
    {
      Assertions.ArgumentNotNull(checkmarkGroup != null);
      _checkmarkGroup = checkmarkGroup;

      Assertions.ArgumentNotNull(oldValues != null);
      _oldValues = oldValues;

      Assertions.ArgumentNotNull(newValues != null);
      _newValues = newValues;

      _oldIsVerified = oldIsVerified;
      _newIsVerified = newIsVerified;
    }

    public void Undo()
    {
      _checkmarkGroup.IsVerified = _oldIsVerified;
      int i = 0;
      // Values are matched to descendants by position, so the array needs one entry for each
      // descendant in the same order. Each descendant is cast to DocumentCheckmark.
      foreach (DocumentCheckmark checkmark in _checkmarkGroup.Descendants)
      {
        checkmark.Value = _oldValues[i];
        checkmark.IsVerified = _oldIsVerified;
        ++i;
      }
    }
    
    public void Redo()
    {
      _checkmarkGroup.IsVerified = _newIsVerified;
      int i = 0;
      foreach (DocumentCheckmark checkmark in _checkmarkGroup.Descendants)
      {
        checkmark.Value = _newValues[i];
        checkmark.IsVerified = _newIsVerified;
        ++i;
      }
    }
  }
}
