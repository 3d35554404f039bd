/*
 * Shows a message in a modal child window: the constructor sets the text and hides or relabels the
 * buttons, and each click handler closes the window, with OkClicked recording whether the
 * confirming button was pressed.
 */
using System.Windows;
using System.Windows.Controls;

namespace Torlatix.WelleLia.WebStations.GetTask
{
    public partial class MessageBoxChildWindow : ChildWindow
    {
        public bool OkClicked { get; private set; }

        public MessageBoxChildWindow(string message, bool showCancel = false, bool useYesNo = false)
        {
            InitializeComponent();

			OkClicked = false;

            _messageTextBlock.Text = message;
            if (!showCancel)
            {
                // Without showCancel the cancel button is disabled and collapsed, leaving only the
                // OK button.
                CancelButton.IsEnabled = false;
                CancelButton.Visibility = System.Windows.Visibility.Collapsed;
            }

            if (useYesNo)
            {
                OkButton.Content = StringRes.YesButton;
                CancelButton.Content = StringRes.NoButton;
            }
        }

        private void okButtonClicked(object sender, RoutedEventArgs e)
        {
            OkClicked = true;
            DialogResult = true;
        }

        private void cancelButtonClicked(object sender, RoutedEventArgs e)
        {
            // DialogResult is true for both buttons, so callers must read OkClicked to tell them
            // apart.
            DialogResult = true;
        }
    }
}
