/*
 * An undoable step that changes whether a text field control is read-only. Redo applies the stored
 * flag and Undo applies its opposite, and the step reports no changed fields or borders.
 */
using Torlatix.WelleLia.WebStations.TaskView;
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class SetControlReadOnlyOperation : IUndoableOperation
    {
        private TextFieldControl _control;
        private bool _set;

        #region IUndoableOperation Members

        public IEnumerable<DocumentField> ChangedFields
        {
            // Returns a new empty array on each call.
            get { return new DocumentField[0]; }
        }

        public IEnumerable<IRegionBorder> ChangedBorders
        {
            get { return new IRegionBorder[0]; }
        }
        #endregion

        public SetControlReadOnlyOperation(TextFieldControl control, bool set)
        {
            Assertions.ArgumentNotNull(control != null);
            _control = control;
            _set = set;
        }

        #region IUndoableOperation Members

        public void Undo()
        {
            // Writes the negation of _set rather than a value saved earlier, so Undo leaves the
            // control at !_set even if it already held _set before Redo.
            _control.SetReadOnly(!_set);
        }

        public void Redo()
        {
            _control.SetReadOnly(_set);
        }

        #endregion
    }
}
