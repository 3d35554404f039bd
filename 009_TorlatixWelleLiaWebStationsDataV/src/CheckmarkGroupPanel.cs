/*
 * Builds a checkmark control for each checkmark in the current group, keeps an inline error line
 * in step with how many are checked, and handles keys and clicks on the host panel. The
 * constructor subscribes to the state's CurrentFieldIndexChanged event and to the panel's input
 * events. Every field change and every Undo ends in redraw, which discards the old controls and
 * builds new ones from the current group. redraw then gets the group's page image, from the task's
 * cache or by an asynchronous request, so each control gets its picture. All handlers read the
 * _checkmarks list filled by the last redraw.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using Torlatix.WelleLia.WebStations.DataVerification.Resources;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
    /// <summary>
    /// Draws and updates checkmark field.
    /// </summary>
    public class CheckmarkGroupPanel
    {
        private StackPanel _parentPanel;
        private TextBlock _errorTextBlock;
        private CheckmarkVerificationState _currentState;
        /// <summary>
        /// Holds one control per checkmark of the current group, built in model order, so index i
        /// here matches Checkmarks[i] of the group.
        /// </summary>
        private List<CheckmarkControl> _checkmarks = new List<CheckmarkControl>();

        public CheckmarkGroupPanel(
            StackPanel parentPanel,
            TextBlock selectionModeLink,
            TextBlock errorTextBlock,
            CheckmarkVerificationState currentState)
        {
            Assertions.ArgumentNotNull(parentPanel != null);
            _parentPanel = parentPanel;

            Assertions.ArgumentNotNull(errorTextBlock != null);
            _errorTextBlock = errorTextBlock;

            Assertions.ArgumentNotNull(currentState != null);
            _currentState = currentState;
            // Because the panel subscribes here, a move to another group by any caller of the
            // state rebuilds the panel without anyone calling Redraw.
            _currentState.CurrentFieldIndexChanged += new EventHandler(currentFieldIndexChanged);

            // The handlers are on the panel itself, so key and mouse events that bubble up from
            // the checkmark controls reach them.
            _parentPanel.KeyDown += new KeyEventHandler(panelKeyPressed);
            _parentPanel.MouseLeftButtonDown += new MouseButtonEventHandler(panelClicked);
        }

        /// <summary>
        /// Draw or redraw checkmark field.
        /// </summary>
        public void Redraw()
        {
            redraw();
        }

        /// <summary>
        /// Undo checkbox changes
        /// </summary>
        public void Undo()
        {
            // Undo acts on the model objects, not on the controls; the redraw that follows
            // rebuilds the controls so they show the restored states.
            foreach (CheckmarkObject checkmark in _currentState.CurrentField.Checkmarks)
            {
                checkmark.Undo();
            }

            redraw();
        }

        /// <summary>
        /// Checks errors and displays message if there are any. Returns false if there are any,
        /// true otherwise.
        /// </summary>
        public bool CheckErrors()
        {
            // The count comes from the controls built by the last redraw, so this is only
            // meaningful after a Redraw or a field change.
            string errorMessage = getFormatErrorMessage();

            if (string.IsNullOrEmpty(errorMessage))
            {
                return true;
            }
            else
            {
                // The same text also stays in the inline error line. The popup is an extra notice,
                // and returning false reports the failure to the caller.
                MessageBoxChildWindow messageBox = new MessageBoxChildWindow(errorMessage);
                messageBox.Show();
                return false;
            }
        }

        private void currentFieldIndexChanged(object sender, EventArgs e)
        {
            // Unless the settings say to keep it, every move to another group switches back to
            // single selection before the rebuild.
            if (!App.CurrentSettings.ShouldSaveSelectionModeForCheckmarks)
            {
                App.CurrentSettings.IsMultipleSelectionForCheckmarks = false;
            }
            
            redraw();
        }

        private void redraw()
        {
            foreach (CheckmarkControl checkmark in _checkmarks)
            {
                checkmark.HideToolTip();
                checkmark.ClearImage();
            }

            _parentPanel.Children.Clear();
            _checkmarks.Clear();

            CheckmarkGroupObject verificationField = _currentState.CurrentField;

            // Each control gets the group and its own index so it can read its entry. The
            // CheckChanged handler decides how the other controls react.
            for (int i = 0; i < verificationField.Checkmarks.Length; i++)
            {
                CheckmarkControl checkmark = new CheckmarkControl(verificationField, i, _parentPanel);
                checkmark.CheckChanged += new EventHandler<CheckChangedEventArgs>(checkChanged);
                _checkmarks.Add(checkmark);
            }

            // This has to run after all controls exist, because the checked count is read from
            // _checkmarks.
            checkFormatErrors();

            // The group's first context rectangle decides which page image is used for all of its
            // checkmarks.
            PageImage pageImage = App.CurrentTask.PageImages.GetPageImage(verificationField.ContextRectangles[0].PageId);

            if (pageImage != null)
            {
                createCheckmarkImages(pageImage);
            }
            else
            {
                // If the page image is not cached, images are built asynchronously when it
                // arrives. A late response is ignored if another group is current by then.
                LoadPageImageRequest loadPageImageRequest = new LoadPageImageRequest(verificationField.ContextRectangles[0].PageId);
                loadPageImageRequest.PageImageLoaded += (s, args) =>
                {
                    if (_currentState.CurrentField == verificationField)
                    {
                        checkmarkGroupPageImageLoaded(s, args);
                    }
                };
                loadPageImageRequest.DoRequest();
            }
        }

        private void checkFormatErrors()
        {
            string errorMessage = getFormatErrorMessage();

            bool hasFormatErrors = !string.IsNullOrEmpty(errorMessage);
            // A double-verification message counts only while the group is not Confirmed, so
            // confirming the group hides that text even if the object still holds it.
            bool hasVerificationError = _currentState.CurrentField.State != VerificationObjectState.Confirmed
                && !string.IsNullOrEmpty(_currentState.CurrentField.DoubleVerificationError);

            // When neither error applies, the block is collapsed but its old Text is left in
            // place; the next error overwrites it.
            _errorTextBlock.Visibility = hasFormatErrors || hasVerificationError ? Visibility.Visible : Visibility.Collapsed;

            if (hasFormatErrors && hasVerificationError)
                _errorTextBlock.Text = errorMessage + Environment.NewLine + _currentState.CurrentField.DoubleVerificationError;
            else if (hasFormatErrors)
                _errorTextBlock.Text = errorMessage;
            else if (hasVerificationError)
                _errorTextBlock.Text = _currentState.CurrentField.DoubleVerificationError;
        }

        // Returns an error message about wrong number of selected checkmarks or empty string
        // if number of selected checkmarks is correct.
        private string getFormatErrorMessage()
        {
            int selectedCheckmarksCount = 0;

            foreach (var checkmark in _checkmarks)
            {
                if (checkmark.IsChecked)
                    selectedCheckmarksCount++;
            }

            // The range is inclusive. Example: with MinSelectedCount 1 and MaxSelectedCount 1, two
            // checked boxes give 2 > 1 and fail. With Min 0, zero checked boxes pass.
            if (selectedCheckmarksCount >= _currentState.CurrentField.MinSelectedCount &&
                selectedCheckmarksCount <= _currentState.CurrentField.MaxSelectedCount)
                return String.Empty;

            // The message depends only on the group's limits, not on whether the count was too
            // high or too low. Any Max above 1 picks OneInfCheckmarkGroupError; otherwise Min
            // decides between the two single-choice messages.
            if (_currentState.CurrentField.MaxSelectedCount > 1)
            {
                return StringRes.OneInfCheckmarkGroupError;
            }
            else
            {
                return _currentState.CurrentField.MinSelectedCount == 0
                    ? StringRes.ZeroOneCheckmarkGroupError
                    : StringRes.OneOneCheckmarkGroupError;
            }
        }

        private void checkmarkGroupPageImageLoaded(object sender, LoadPageImageEventArgs e)
        {
            createCheckmarkImages(e.PageImage);
        }

        private void createCheckmarkImages(PageImage checkmarkGroupImage)
        {
            CheckmarkGroupObject verificationField = _currentState.CurrentField;
            // One bitmap of the whole page is shared by every control on that page and cleared
            // after the loop, so each control must take its image during
            // CreateImageFromGroupImage.
            PageBitmap pageBitmap = new PageBitmap(checkmarkGroupImage);

            foreach (var checkmark in _checkmarks)
            {
                // Only checkmarks on the same page as the group's first rectangle can be cut from
                // this bitmap.
                if (checkmark.PageId == verificationField.ContextRectangles[0].PageId)
                {
                    checkmark.CreateImageFromGroupImage(pageBitmap);
                }
                else
                {
                    // Create a placeholder for checkmarks on other pages.
                    // They are not displayed initially.
                    checkmark.CreateImage();
                }
            }

            pageBitmap.Clear();
        }

        // Occurs when checkmark control check changed.
        // Recheck adjancent checkmark controls if needed.
        private void checkChanged(object sender, CheckChangedEventArgs e)
        {
            changeCheckmarkStates(e.Trigger, e.ShouldUncheckTheOthers);
        }

        private void changeCheckmarkStates(CheckmarkControl trigger, bool shouldUncheckTheOthers)
        {
            // Without the exclusive flag, only the trigger toggles and the other controls keep
            // their states.
            if (!shouldUncheckTheOthers)
            {
                trigger.IsChecked = !trigger.IsChecked;
            }
            else
            {
                // In exclusive mode the trigger ends up checked and every other control unchecked,
                // like a radio group, whatever their earlier states.
                foreach (var checkmark in _checkmarks)
                {
                    checkmark.IsChecked = checkmark == trigger;
                }
            }

            // Both paths change the checked count, so the inline error line is recomputed here.
            checkFormatErrors();
        }

        // Hides all opened tooltips
        private void panelClicked(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            foreach (var checkmark in _checkmarks)
            {
                checkmark.HideToolTip();
            }
        }

        private void panelKeyPressed(object sender, System.Windows.Input.KeyEventArgs e)
        {
            // Hides tooltips on any key
            foreach (var checkmark in _checkmarks)
            {
                checkmark.HideToolTip();
            }

            // Arrows act only with no modifiers held. Up and Left move to the previous control;
            // Down and Right move to the next.
            if ((e.Key == Key.Left || e.Key == Key.Right
                || e.Key == Key.Up || e.Key == Key.Down)
                && Keyboard.Modifiers == ModifierKeys.None)
            {
                moveFocusPosition(e.Key == Key.Up || e.Key == Key.Left);
            }
            else if (e.Key == Key.Home && Keyboard.Modifiers == ModifierKeys.None)
            {
                _checkmarks[0].SetFocus();
            }
            else if (e.Key == Key.End && Keyboard.Modifiers == ModifierKeys.None)
            {
                _checkmarks[_checkmarks.Count - 1].SetFocus();
            }
            else if (e.Key == Key.F2)
            {
                // Unlike the other keys, F2 is handled with any modifiers held.
                showFocusedCheckmarkImage();
            }
            else if (e.Key == Key.Z && Keyboard.Modifiers == ModifierKeys.Control)
            {
                // Ctrl+Z and Ctrl+A need Control alone; for example, Ctrl+Shift+Z matches no
                // branch and does nothing here.
                Undo();
            }
            else if (e.Key == Key.A && Keyboard.Modifiers == ModifierKeys.Control)
            {
                selectAll();
            }
        }

        private void moveFocusPosition(bool shouldMoveUp)
        {
            // When nothing has focus, the first control is focused and treated as position 0
            // before the step. So Down lands on index 1, while Up stays on index 0.
            int focusPosition = findFocusPosition();
            if (focusPosition == -1)
            {
                _checkmarks[0].SetFocus();
                focusPosition = 0;
            }

            int newFocusPosition = shouldMoveUp ? focusPosition - 1 : focusPosition + 1;
            // There is no wrapping: a step past either end leaves focus where it is.
            if (newFocusPosition >= 0 && newFocusPosition < _checkmarks.Count)
            {
                _checkmarks[newFocusPosition].SetFocus();
            }
        }

        private int findFocusPosition()
        {
            for (int i = 0; i < _checkmarks.Count; i++)
            {
                if (_checkmarks[i].HasFocus())
                {
                    return i;
                }
            }

            return -1;
        }

        private void showFocusedCheckmarkImage()
        {
            // This uses the same fallback as moveFocusPosition: with no focused control, the first
            // one gets focus and shows its tooltip.
            int focusPosition = findFocusPosition();
            if (focusPosition == -1)
            {
                _checkmarks[0].SetFocus();
                focusPosition = 0;
            }

            _checkmarks[focusPosition].ShowToolTip();
        }

        private void selectionModeChanged(object sender, MouseButtonEventArgs e)
        {
        }

        // Check all if any checkbox is unselected, otherwise uncheck all
        private void selectAll()
        {
            bool anyUncheckedCheckbox = false;

            foreach (CheckmarkControl checkmark in _checkmarks)
            {
                if (!checkmark.IsChecked)
                {
                    anyUncheckedCheckbox = true;
                    break;
                }
            }

            // Example: with three controls and one unchecked, all three become checked. Pressing
            // again with all checked clears all three.
            foreach (CheckmarkControl checkmark in _checkmarks)
            {
                checkmark.IsChecked = anyUncheckedCheckbox;
            }
            
            // Checking every box can push the count past MaxSelectedCount, so the error line is
            // recomputed.
            checkFormatErrors();
        }
    }
}
