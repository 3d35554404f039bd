/*
 * Tracks a position, a set index plus a field index, in the task's context sets, and marks fields
 * Confirmed or Postponed. After marking, it jumps to the next field that is still NotVerified,
 * searching forward and wrapping around all sets. Moves raise CurrentFieldIndexChanging before and
 * CurrentFieldIndexChanged after. Running out of unverified fields, or stepping past the last set,
 * triggers the switch to the completed stage through the CurrentSetIndex setter. CurrentField
 * reads the task's collections on each access.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
    /// <summary>
    /// Holds parameters of "Context verification" stage. Inclines sets and contexts to return.
    /// </summary>
    public class ContextVerificationState
    {
        /// <summary>
        /// Raised when the current field index is changing.
        /// </summary>
        public event EventHandler CurrentFieldIndexChanging;

        /// <summary>
        /// Raised when the current field index is changed.
        /// </summary>
        public event EventHandler CurrentFieldIndexChanged;

        private int _currentSetIndex;
        public int CurrentSetIndex
        {
            get
            {
                return _currentSetIndex;
            }

            set
            {
                // An index at or past the count is never stored; instead it marks the whole
                // verification as completed.
                if (value < App.CurrentTask.ContextSets.Count)
                {
                    _currentSetIndex = value;
                    // Tracks the highest set reached through this setter; direct writes to
                    // _currentSetIndex in changeFieldStateAndMoveToNext skip it.
                    _maxAvailableSetIndex = Math.Max(_maxAvailableSetIndex, _currentSetIndex);
                }
                else
                {
                    App.ChangeVerificationStage(VerificationStage.VerificationCompleted);
                }
            }
        }

        private int _currentFieldIndex;
        public int CurrentFieldIndex
        {
            get
            {
                return _currentFieldIndex;
            }

            set
            {
                // Changing is skipped when the value is unchanged, but Changed always fires, so
                // listeners refresh even on a same-index assignment.
                if (_currentFieldIndex != value && CurrentFieldIndexChanging != null)
                    CurrentFieldIndexChanging(this, EventArgs.Empty);

                changeCurrentFieldIndex(value);

                if (CurrentFieldIndexChanged != null)
                    CurrentFieldIndexChanged(this, EventArgs.Empty);
            }
        }

        // Max set index reached so far.
        private int _maxAvailableSetIndex;

        public ContextVerificationSet CurrentSet
        {
            get
            {
                return App.CurrentTask.ContextSets[_currentSetIndex];
            }
        }

        public ContextVerificationObject CurrentField
        {
            get
            {
                return App.CurrentTask.ContextSets[_currentSetIndex].Fields[_currentFieldIndex];
            }
        }

        public bool CanMoveToPrevField
        {
            get
            {
                return _currentSetIndex > 0 || _currentFieldIndex > 0;
            }
        }

        public bool CanMoveToNextField
        {
            get
            {
                int lastSetIndex = App.CurrentTask.ContextSets.Count - 1;
                ContextVerificationSet lastSet = App.CurrentTask.ContextSets[lastSetIndex];
                // False only on the last field of the last set; at least one set must exist, since
                // the last one is read.
                return (_currentSetIndex < lastSetIndex) || (_currentFieldIndex < lastSet.Fields.Count - 1);
            }
        }

        public void ConfirmFieldAndMoveToNext()
        {
            changeFieldStateAndMoveToNext(true);
        }

        public void PostponeFieldAndMoveToNext()
        {
            changeFieldStateAndMoveToNext(false);
        }

        public void ChangeCurrentFieldText(string newText, IEnumerable<SymbolProperties> newFlags)
        {
            var field = this.CurrentField;
            field.Text = newText;
            // The existing flag list is cleared and refilled, not replaced, so the field keeps the
            // same list object.
            field.SymbolFlags.Clear();
            field.SymbolFlags.AddRange(newFlags);
        }

        private void changeCurrentFieldIndex(int newIndex)
        {
            // Crossing a set boundary goes through the CurrentSetIndex property. Example: index 5
            // in a set of 5 fields moves to field 0 of the next set, or to completion if there is
            // no next set.
            if (newIndex < 0)
            {
                CurrentSetIndex--;
                _currentFieldIndex = App.CurrentTask.ContextSets[_currentSetIndex].Fields.Count - 1;
            }
            else if (newIndex >= App.CurrentTask.ContextSets[_currentSetIndex].Fields.Count)
            {
                CurrentSetIndex++;
                _currentFieldIndex = 0;
            }
            else
            {
                _currentFieldIndex = newIndex;
            }
        }

        // Changes current field state and moves to next context.
        private void changeFieldStateAndMoveToNext(bool shouldConfirm)
        {
            ContextVerificationSet set = App.CurrentTask.ContextSets[_currentSetIndex];
            // The field is marked first so the following search skips it.
            set.Fields[_currentFieldIndex].State = shouldConfirm ? VerificationObjectState.Confirmed : VerificationObjectState.Postponed;

            // When no NotVerified field remains, Changing is raised but Changed is not; only the
            // stage change follows.
            if (CurrentFieldIndexChanging != null)
                CurrentFieldIndexChanging(this, EventArgs.Empty);

            int setIndex, fieldIndex;
            if (findNextUncertainField(out setIndex, out fieldIndex))
            {
                _currentSetIndex = setIndex;
                _currentFieldIndex = fieldIndex;

                if (CurrentFieldIndexChanged != null)
                    CurrentFieldIndexChanged(this, EventArgs.Empty);
            }
            else
            {
                // Assigning Count takes the setter's out-of-range branch, which completes
                // verification.
                CurrentSetIndex = App.CurrentTask.ContextSets.Count;
            }
        }

        private bool findNextUncertainField(out int setIndex, out int fieldIndex)
        {
            setIndex = _currentSetIndex;
            // The search begins just after the current field and continues across sets in order.
            // It wraps from the end back to set 0 and gives up on arriving back at the current
            // field.
            fieldIndex = _currentFieldIndex + 1;

            do
            {
                if (setIndex >= App.CurrentTask.ContextSets.Count)
                {
                    setIndex = 0;
                    // continue goes straight to the while test, so a wrap landing on the current
                    // position ends the loop before set 0 is read.
                    continue;
                }

                ContextVerificationSet set = App.CurrentTask.ContextSets[setIndex];

                if (fieldIndex >= set.Fields.Count)
                {
                    fieldIndex = 0;
                    setIndex++;
                }
                else
                {
                    if (set.Fields[fieldIndex].State == VerificationObjectState.NotVerified)
                        return true;

                    fieldIndex++;
                }
            } while (setIndex != _currentSetIndex || fieldIndex != _currentFieldIndex);

            return false;
        }
    }
}
