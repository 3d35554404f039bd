using System;
using System.IO;
using System.Windows;
using System.Windows.Browser;
using System.Windows.Controls;
using Torlatix.WelleLia.WebStations.DataVerification.Resources;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
    /// <summary>
    /// Displays unexpected error. Couldn't use standard message box as it can't be aligned properly.
    /// </summary>
    public partial class UnexpectedErrorChildWindow : ChildWindow
    {
        /// <summary>
        /// Only the first GotFocus moves focus to OK, so later focus changes inside the window are
        /// left alone.
        /// </summary>
        private bool _firstFocus = true;

        public UnexpectedErrorChildWindow(string title, string message)
        {
            InitializeComponent();

            // The link is hidden when logging is off, because there would be no log to save.
            SeeLogLink.Visibility = ApplicationLogger.IsLoggingEnabled ? Visibility.Visible : Visibility.Collapsed;

            Assertions.ArgumentNotNull(title != null);
            this.Title = title;

            Assertions.ArgumentNotNull(message != null);
            MessageTextBlock.Text = message;

            this.IsTabStop = true;
            this.Loaded += new RoutedEventHandler(windowLoaded);
            this.GotFocus += new RoutedEventHandler(windowGotFocus);
        }

        public UnexpectedErrorChildWindow()
            : this(StringRes.MessageBoxCaption, StringRes.UnexpectedErrorMessage)
        {
        }

        private void seeLogClicked(object sender, RoutedEventArgs e)
        {
            SaveFileDialog dialog = new SaveFileDialog();
            dialog.Filter = StringRes.SaveLogFilter;

            // ShowDialog returns a bool? here; null or false means the user cancelled, and nothing
            // is written.
            if (dialog.ShowDialog() ?? false)
            {
                // The using block disposes the stream even when SaveLogToFile throws.
                using (Stream stream = dialog.OpenFile())
                {
                    ApplicationLogger.SaveLogToFile(stream);
                }
            }
        }

        private void windowLoaded(object sender, RoutedEventArgs e)
        {
            // This is deferred through the dispatcher so that focus is set after loading has
            // finished. The browser plugin must get focus first, or the window cannot get keyboard
            // focus.
            App.CurrentDispatcher.BeginInvoke(
                new Action(() =>
                {
                    HtmlPage.Plugin.Focus();
                    this.Focus();
                }));
        }

        private void okButtonClicked(object sender, RoutedEventArgs e)
        {
            this.DialogResult = true;
        }

        // This sets up a focus handler to the default button on the Silverlight application,
        // and then focus is quickly restored to the Silverlight plugin itself.  This should
        // restore assignment of system focus to the Silverlight app.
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
