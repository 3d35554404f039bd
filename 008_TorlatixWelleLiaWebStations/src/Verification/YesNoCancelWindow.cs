/*
 * Asks the user a question with Yes, No and Cancel buttons and records which one was pressed. The
 * constructor fills in texts and the default button; after loading, dispatcher callbacks give the
 * three buttons a common width and move focus to the default button. Every click handler stores
 * UserChoice and sets DialogResult to true, so callers must read UserChoice rather than
 * DialogResult to tell the answers apart.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
    /// <summary>
    /// Notification window with Yes, No and Cancel buttons.
    /// </summary>
    public partial class YesNoCancelWindow : ChildWindow
    {
        #region Private fields

        private DialogButton _defaultButton;
        /// <summary>
        /// Starts as Cancel, so closing the window without pressing a button reads as Cancel.
        /// </summary>
        private DialogButton _userChoice = DialogButton.Cancel;

        #endregion

        #region Construction

        public YesNoCancelWindow(string yesTitle, string noTitle, string cancelTitle,
            string message, string title, DialogButton defaultButton = DialogButton.Yes)            
        {
            InitializeComponent();

            Title = title;
            _defaultButton = defaultButton;

            MessageText.Text = message;

            YesButton.Content = yesTitle;
            NoButton.Content = noTitle;
            CancelButton.Content = cancelTitle;

            IsTabStop = true;

            Loaded += windowLoaded;

            YesButton.Loaded += buttonLoaded;
            NoButton.Loaded += buttonLoaded;
            CancelButton.Loaded += buttonLoaded;
        }

        /// <summary>
        /// Uses the localized resource strings for the button captions and the title.
        /// </summary>
        public YesNoCancelWindow(string message, DialogButton defaultButton = DialogButton.Yes)
            : this(StrRes.YesButton, StrRes.NoButton, StrRes.CancelButton, 
                    message, StrRes.WebVerificationStation, defaultButton)
        {            
        }

        #endregion

        #region Public interface

        public DialogButton UserChoice { get { return _userChoice; } }

        #endregion

        #region Non-public members

        private void windowLoaded(object sender, RoutedEventArgs e)
        {
            // Make all buttons have equal widths
            var manager = App.Dispatcher;
            // Deferred through the dispatcher so the widths are read after the load handler
            // returns; all three take the widest ActualWidth.
            manager.BeginInvoke(() =>
            {
                var newWidth = Math.Max(YesButton.ActualWidth, NoButton.ActualWidth);
                newWidth = Math.Max(newWidth, CancelButton.ActualWidth);
                YesButton.Width = NoButton.Width = CancelButton.Width = newWidth;
                Focus();
            });
        }

        /// <summary>
        /// Attached to all three buttons, so default focus is set up to three times; each call
        /// targets the same button.
        /// </summary>
        private void buttonLoaded(object sender, RoutedEventArgs e)
        {
            var manager = App.Dispatcher;
            manager.BeginInvoke(() => {
                setDefaultFocus();
            });
        }

        private void setDefaultFocus()
        {
            switch (_defaultButton)
            {
                case DialogButton.Yes:
                    YesButton.Focus();
                    break;
                case DialogButton.No:
                    NoButton.Focus();
                    break;
                case DialogButton.Cancel:
                    CancelButton.Focus();
                    break;
                // Any value other than the three known choices fails the assertion.
                default:
                    Assertions.OperationValid(false);
                    break;
            }
        }

        private void yesButtonClicked(object sender, RoutedEventArgs e)
        {
            _userChoice = DialogButton.Yes;
            // DialogResult is true for every choice, Cancel included.
            DialogResult = true;
        }

        private void noButtonClicked(object sender, RoutedEventArgs e)
        {
            _userChoice = DialogButton.No;
            DialogResult = true;
        }

        private void cancelButtonClicked(object sender, RoutedEventArgs e)
        {
            _userChoice = DialogButton.Cancel;
            DialogResult = true;
        }
        #endregion

    }
}
