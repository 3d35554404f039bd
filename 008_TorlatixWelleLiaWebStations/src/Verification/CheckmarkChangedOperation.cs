/*
 * Records one checkmark edit as an undoable step, holding both the checked value and the verified
 * flag from before and after the change. `Undo` writes back the old pair and `Redo` writes the new
 * pair. Only the checkmark field is reported as changed, and no borders.
 */
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
  public class CheckmarkChangedOperation : IUndoableOperation
  {
    public IEnumerable<DocumentField> ChangedFields
    {
      get { return new DocumentField[] { _checkmark }; }
    }
    public IEnumerable<IRegionBorder> ChangedBorders
    {
      get { return new IRegionBorder[0]; }
    }

    public CheckmarkChangedOperation(
      DocumentCheckmark checkmark,
      bool oldValue,
      bool oldIsVerified,
      bool newValue,
      bool newIsVerified)
    {
      Assertions.ArgumentNotNull(checkmark != null);
      _checkmark = checkmark;
      _oldValue = oldValue;
      _oldIsVerified = oldIsVerified;
      _newValue = newValue;
      _newIsVerified = newIsVerified;
    }

    public void Undo()
    {
      // Value and verified state are restored together so the checkmark never shows an old value
      // with a new verification state.
      _checkmark.Value = _oldValue;
      _checkmark.IsVerified = _oldIsVerified;
    }

    public void Redo()
    {
      _checkmark.Value = _newValue;
      _checkmark.IsVerified = _newIsVerified;
    }

    private DocumentCheckmark _checkmark;
    private bool _oldValue;
    private bool _oldIsVerified;
    private bool _newValue;
    private bool _newIsVerified;
  }
}
