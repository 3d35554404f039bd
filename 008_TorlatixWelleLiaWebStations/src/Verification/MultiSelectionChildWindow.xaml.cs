/*
 * A dialog that lists one checkbox per DocumentCheckmark, coloured by whether the checkmark needs
 * verification and initialised from its value. Confirming writes every checkbox state back to its
 * checkmark and marks each one verified, while cancelling leaves the checkmarks untouched.
 * Keyboard handling covers confirm, cancel, focus movement and checking or unchecking all boxes,
 * and a menu combo box offers the same check-all and uncheck-all choices.
 */
using System.Windows;
using System.Windows.Controls;
using System.Collections.Generic;
using System.Windows.Input;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public partial class MultiSelectionChildWindow : ChildWindow
    {
        public MultiSelectionChildWindow(IEnumerable<DocumentCheckmark> checkmarks, bool enableSaving)
        {
            InitializeComponent();
            // With saving disabled, OK is greyed out, and Enter does not reach confirmAndClose.
            _okButton.IsEnabled = enableSaving;

            foreach (var checkmark in checkmarks)
            {
                CheckBox cb = new CheckBox();
                cb.Style = (Style)Resources["CheckmarkStyle"];
                cb.Foreground = App.GetXamlBrush(checkmark.NeedVerification ? "UncertainObjectColor" :"CertainObjectColor");
                cb.Content = checkmark.DisplayName;
                cb.IsChecked = checkmark.Value;
                // The Tag links each checkbox back to its checkmark for confirmAndClose.
                cb.Tag = checkmark;
                _checkmarkPanel.Children.Add(cb);
            }

            Loaded += windowLoaded;
            KeyDown += keyPressed;
        }

        private void windowLoaded(object sender, RoutedEventArgs e)
        {
            // Focus is queued on the dispatcher, so it runs after the Loaded handler has returned.
            App.Dispatcher.BeginInvoke(() => this.Focus());
        }

        private void keyPressed(object sender, KeyEventArgs e)
        {
            // Keys are treated as handled unless the default branch below gives them back.
            e.Handled = true;

            switch (e.Key)
            {
                case Key.Enter:
                {
                    if (_okButton.IsEnabled)
                        confirmAndClose();
                    break;
                }
                case Key.Escape:
                {
                   DialogResult = false;
                   break;
                }
                case Key.Up:
                case Key.Down:
                {
                   moveFocusPosition(e.Key == Key.Up);
                   break;
                }
                case Key.A:
                {
                   // Shift is tested first, so Ctrl+Shift+A unchecks all; A with neither modifier
                   // changes nothing but is still handled.
                   if (Keyboard.Modifiers.HasFlag(ModifierKeys.Shift)) 
                   {
                      changeAll(false);
                      break;
                   }
                   if (Keyboard.Modifiers.HasFlag(ModifierKeys.Control)) 
                   {
                      changeAll(true);
                   }
                   break;
                }
                default:
                {
                   e.Handled = false;
                   break;
                }
            }
        }

        private void moveFocusPosition(bool shouldMoveUp)
        {
           // With nothing focused, the first box is focused and taken as position 0, so Down then
           // moves on to the second box.
           int currentFocusPosition = findFocusPosition();
           if (currentFocusPosition == -1)
           {
              (_checkmarkPanel.Children[0] as CheckBox).Focus();
              currentFocusPosition = 0;
           }

           int newFocusPosition = shouldMoveUp ? currentFocusPosition - 1 : currentFocusPosition + 1;

           // No wrap-around: moving past either end leaves focus where it is.
           if (newFocusPosition >= 0 && newFocusPosition < _checkmarkPanel.Children.Count)
              (_checkmarkPanel.Children[newFocusPosition] as CheckBox).Focus(); 
        }

        private int findFocusPosition() 
        {
           for (int i = 0; i < _checkmarkPanel.Children.Count; i++) 
           {
              if ((_checkmarkPanel.Children[i] as CheckBox).IsFocused) 
                 return i;
           }

           return -1;
        }

        private void okButtonClicked(object sender, RoutedEventArgs e)
        {
            confirmAndClose();
        }

        private void confirmAndClose()
        {
            foreach (var element in _checkmarkPanel.Children)
            {
                CheckBox cb = (CheckBox)element;
                DocumentCheckmark dc = (DocumentCheckmark)cb.Tag;
                // An indeterminate (null) state is saved as false, and every checkmark is marked
                // verified even if its value did not change.
                dc.Value = cb.IsChecked ?? false;
                dc.IsVerified = true;
            }

            this.DialogResult = true;
        }

        private void cancelButtonClicked(object sender, RoutedEventArgs e)
        {
            this.DialogResult = false;
        }

        private void changeAll(bool newValue)
        {
           foreach (var element in _checkmarkPanel.Children)
           {
              CheckBox cb = (CheckBox)element;
              cb.IsChecked = newValue;
           }
        }

        private void menuComboBoxSelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            if (_menuComboBox.SelectedItem != null)
            {
               // Entry 0 checks all and any other entry unchecks all; the reset to null lets the
               // same entry be picked again, and the resulting null selection is ignored above.
               changeAll(_menuComboBox.SelectedIndex == 0);
               _menuComboBox.SelectedItem = null;
            }
        }
   }
}
