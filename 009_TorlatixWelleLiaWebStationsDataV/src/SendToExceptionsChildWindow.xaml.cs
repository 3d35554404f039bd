/*
 * Dialog that asks for a comment and one of three choices. Every button closes it with
 * DialogResult true, so callers must read Result and not DialogResult. The save and do-not-save
 * buttons are disabled on load and enabled only while the comment box holds text.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
    public partial class SendToExceptionsChildWindow : ChildWindow
    {
        /// <summary>
        /// Stays Cancel unless the save or do-not-save handler runs.
        /// </summary>
        private SendToExceptionsResult _result = SendToExceptionsResult.Cancel;

        public SendToExceptionsChildWindow()
        {
            InitializeComponent();

            Loaded += childWindowLoaded;
        }

        public SendToExceptionsResult Result
        {
            get { return _result; }
        }

        public string Comment
        {
            get { return _commentTextBox.Text; }
        }

        void childWindowLoaded(object sender, RoutedEventArgs e)
        {
            // Both buttons start disabled, because neither is allowed without a comment.
            _yesButton.IsEnabled = false;
            _noButton.IsEnabled = false;
        }

        void commentChanged(object sender, TextChangedEventArgs e)
        {
            // Any non-empty text enables both buttons, whitespace included. Clearing the box
            // disables them again.
            _yesButton.IsEnabled = !String.IsNullOrEmpty(_commentTextBox.Text);
            _noButton.IsEnabled = _yesButton.IsEnabled;
        }

        void saveChangesClicked(object sender, RoutedEventArgs e)
        {
            _result = SendToExceptionsResult.SaveChanges;
            DialogResult = true;
        }

        void doNotSaveClicked(object sender, RoutedEventArgs e)
        {
            _result = SendToExceptionsResult.DoNotSaveChanges;
            DialogResult = true;
        }

        void cancelClicked(object sender, RoutedEventArgs e)
        {
            _result = SendToExceptionsResult.Cancel;
            DialogResult = true;
        }
    }
}
