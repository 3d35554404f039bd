/*
 * Shows a modal error dialog with a title and message, by default the generic unexpected-error
 * strings. When application logging is on, a link lets the user save the log to a file they pick.
 * On load, focus is handed to the browser plugin and then to the window. The first focus event
 * moves it on to the OK button, and the OK button closes the dialog with a true result.
 */
using System.IO;
using Torlatix.WelleLia.WebStations.Verification.Resources;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Browser;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public partial class UnexpectedErrorChildWindow : ChildWindow
    {
        /// <summary>
        /// Makes the OK button take focus on the first GotFocus only, not on each later one.
        /// </summary>
        private bool _firstFocus = true;

        public UnexpectedErrorChildWindow(string title, string message)
        {
            InitializeComponent();
            SeeLogLink.Visibility = ApplicationLogger.IsLoggingEnabled ? Visibility.Visible : Visibility.Collapsed;

            Assertions.ArgumentNotNull(title != null);
            this.Title = title;

            Assertions.ArgumentNotNull(message != null);
            MessageTextBlock.Text = message;

            // The window must be a tab stop for this.Focus() in windowLoaded to be able to give it
            // focus.
            this.IsTabStop = true;
            this.Loaded += new RoutedEventHandler(windowLoaded);
            this.GotFocus += new RoutedEventHandler(windowGotFocus);
        }

        public UnexpectedErrorChildWindow()
            :this(StrRes.UnexpectedErrorTitle, StrRes.UnexpectedErrorMessage)
        { }

        private void seeLogClicked(object sender, RoutedEventArgs e)
        {
            SaveFileDialog saveDialog = new SaveFileDialog();
            saveDialog.Filter = StrRes.SaveLogFilter;
            // ShowDialog returns a nullable bool, so only an explicit true counts as confirmation.
            if (saveDialog.ShowDialog() == true) {
                // The using block disposes the file stream once the log is written.
                using (Stream stream = saveDialog.OpenFile()) {
                    ApplicationLogger.SaveLogToFile(stream);
                }
            }
        }

        private void windowLoaded(object sender, RoutedEventArgs e)
        {
            // Deferred through the dispatcher so focus is requested after loading finishes; the
            // plugin element is focused first so the page hands keyboard focus to it.
            App.Dispatcher.BeginInvoke(() => {
                HtmlPage.Plugin.Focus();
                this.Focus();
            });

        }

        private void okButtonClicked(object sender, RoutedEventArgs e)
        {
            this.DialogResult = true;
        }

        private void windowGotFocus(object sender, RoutedEventArgs e)
        {
            if (_firstFocus)
            {
                _firstFocus = false;
                HtmlPage.Plugin.Focus();
                OkButton.Focus();
            }
        }
    }
}
