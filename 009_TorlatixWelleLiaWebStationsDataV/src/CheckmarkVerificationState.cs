/*
 * Tracks a position, a set index plus a field index, in the task's checkmark group sets. It moves
 * that position either by single steps or by jumping to the next group still NotVerified. Each
 * move raises CurrentFieldIndexChanging before and CurrentFieldIndexChanged after;
 * CheckmarkGroupPanel redraws on the latter. Moving past the last set leaves the index alone, and
 * the CurrentSetIndex setter instead switches the app to context verification.
 */
using System;
using System.Linq;
using System.Windows;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
    /// <summary>
    /// Holds parameters of "Checkmark verification" stage. Inclines groups and checkmarks to return.
    /// </summary>
    public class CheckmarkVerificationState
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
                // Only the upper bound is checked. A value at or past the set count leaves the
                // index unchanged and ends this stage.
                if (value < App.CurrentTask.CheckmarkSets.Count)
                {
                    _currentSetIndex = value;
                    // Only writes through this setter update the high-water mark;
                    // changeFieldStateAndMoveToNext assigns _currentSetIndex directly.
                    _maxAvailableSetIndex = Math.Max(_maxAvailableSetIndex, _currentSetIndex);
                }
                else
                {
                    App.ChangeVerificationStage(VerificationStage.ContextVerification);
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
                // Changing fires only for a different value, but Changed always fires, so
                // assigning the same index still triggers a redraw.
                if (_currentFieldIndex != value && CurrentFieldIndexChanging != null)
                    CurrentFieldIndexChanging(this, EventArgs.Empty);

                changeCurrentFieldIndex(value);

                if (CurrentFieldIndexChanged != null)
                    CurrentFieldIndexChanged(this, EventArgs.Empty);
            }
        }

        // Max set index reached so far.
        private int _maxAvailableSetIndex;

        public CheckmarkGroupSet CurrentSet
        {
            get
            {
                return App.CurrentTask.CheckmarkSets[_currentSetIndex];
            }
        }

        public CheckmarkGroupObject CurrentField
        {
            get
            {
                return App.CurrentTask.CheckmarkSets[_currentSetIndex].CheckmarkGroups[_currentFieldIndex];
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
                // This is true everywhere except on the last group of the last set. It needs at
                // least one set, because it reads the last one.
                int lastSetIndex = App.CurrentTask.CheckmarkSets.Count - 1;
                CheckmarkGroupSet lastSet = App.CurrentTask.CheckmarkSets[lastSetIndex];
                return (_currentSetIndex < lastSetIndex) || (_currentFieldIndex < lastSet.CheckmarkGroups.Count - 1);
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

        private void changeCurrentFieldIndex(int newIndex)
        {
            // Example: index -1 in set 1 becomes the last group of set 0. Index 4 in a set of 4
            // groups becomes group 0 of the next set.
            if (newIndex < 0)
            {
                CurrentSetIndex--;
                _currentFieldIndex = App.CurrentTask.CheckmarkSets[_currentSetIndex].CheckmarkGroups.Count - 1;
            }
            else if (newIndex >= App.CurrentTask.CheckmarkSets[_currentSetIndex].CheckmarkGroups.Count)
            {
                CurrentSetIndex++;
                _currentFieldIndex = 0;
            }
            else
            {
                _currentFieldIndex = newIndex;
            }
        }

        // Changes current field state and moves to next group.
        private void changeFieldStateAndMoveToNext(bool shouldConfirm)
        {
            CheckmarkGroupSet set = App.CurrentTask.CheckmarkSets[_currentSetIndex];
            // The state is set before the search, so the search cannot return the group just
            // handled.
            set.CheckmarkGroups[_currentFieldIndex].State = shouldConfirm ? VerificationObjectState.Confirmed : VerificationObjectState.Postponed;

            // Changing is raised before the search. When no NotVerified group remains, only the
            // stage change follows and Changed is not raised.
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
                CurrentSetIndex = App.CurrentTask.CheckmarkSets.Count;
            }
        }

        private bool findNextUncertainField(out int setIndex, out int fieldIndex)
        {
            // The walk starts one past the current group, wraps from the last set back to set 0,
            // and stops when it returns to the current position.
            setIndex = _currentSetIndex;
            fieldIndex = _currentFieldIndex + 1;

            do
            {
                if (setIndex >= App.CurrentTask.CheckmarkSets.Count)
                {
                    // continue jumps to the while condition, so the wrapped position is tested
                    // before set 0 is read; fieldIndex is already 0 from the overflow step.
                    setIndex = 0;
                    continue;
                }

                CheckmarkGroupSet set = App.CurrentTask.CheckmarkSets[setIndex];

                if (fieldIndex >= set.CheckmarkGroups.Count)
                {
                    fieldIndex = 0;
                    setIndex++;
                }
                else
                {
                    // Example: with two sets of three groups and the current group at set 1 index
                    // 2, the walk overflows to set 2, wraps to set 0 group 0, and returns the
                    // first NotVerified group from there.
                    if (set.CheckmarkGroups[fieldIndex].State == VerificationObjectState.NotVerified)
                        return true;

                    fieldIndex++;
                }
            } while (setIndex != _currentSetIndex || fieldIndex != _currentFieldIndex);

            return false;
        }
    }
}
