using System.Windows;
using System.Windows.Controls;
using System.IO;

using Torlatix.WelleLia.WebStations.DataVerification.Resources;
using System.Windows.Media;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
    public partial class LogChildWindow : ChildWindow
    {
        #region Methods

        /// <summary>
        /// Creates <see cref="LogChildWindow"/> instance.
        /// </summary>
        public LogChildWindow()
        {
            this.InitializeComponent();

            // The controls are synced with the logger's current state on open. Otherwise the
            // checkbox and links would show their XAML defaults.
            this.updateControlStates();
        }

        /// <summary>
        /// Occurs when the user clicks the <see cref="SaveLogToFile"/> button.
        /// </summary>
        /// <param name="sender">The event source.</param>
        /// <param name="e">Event arguments.</param>
        private void saveLogClicked(object sender, RoutedEventArgs e)
        {
            var saveFileDialog = new SaveFileDialog();
            saveFileDialog.Filter = StringRes.SaveLogFilter;

            // ShowDialog returns bool?, so cancelling the dialog (false or null) saves nothing.
            if (saveFileDialog.ShowDialog() == true)
            {
                // The stream is disposed after writing so the file is flushed and released even if
                // SaveLogToFile throws.
                using (Stream stream = saveFileDialog.OpenFile())
                {
                    ApplicationLogger.SaveLogToFile(stream);
                }
            }
        }

        /// <summary>
        /// Occurs when the user clicks the <see cref="ClearLog"/> button.
        /// </summary>
        /// <param name="sender">The event source.</param>
        /// <param name="e">Event arguments.</param>
        private void clearLogClicked(object sender, RoutedEventArgs e)
        {
            ApplicationLogger.ClearLog();
            // The controls are refreshed so that Save and Clear become disabled now that the log
            // is empty.
            this.updateControlStates();
        }

        /// <summary>
        /// Occurs when the logging state is changed by the user.
        /// </summary>
        /// <param name="sender">The event source.</param>
        /// <param name="e">Event arguments.</param>
        private void loggingChanged(object sender, RoutedEventArgs e)
        {
            // IsChecked is bool?, so comparing with true treats the indeterminate state (null) as
            // off.
            ApplicationLogger.IsLoggingEnabled = this.IsLoggingEnabled.IsChecked == true;
        }

        /// <summary>
        /// Handles the button that closes the window.
        /// </summary>
        /// <param name="sender">The event source.</param>
        /// <param name="e">Event arguments.</param>
        private void closeButtonClicked(object sender, RoutedEventArgs e)
        {
            this.DialogResult = true;
        }

        /// <summary>
        /// Updates states of control elements on the control.
        /// </summary>
        private void updateControlStates()
        {
            // Save and Clear are enabled together, only while the log has content. Their text
            // turns blue when enabled and gray when disabled, because the HyperlinkButton content
            // does not change colour on its own.
            this.IsLoggingEnabled.IsChecked = ApplicationLogger.IsLoggingEnabled;
            this.SaveLogToFile.IsEnabled = !ApplicationLogger.LogIsEmpty;
            this.SaveLogTextBlock.Foreground = new SolidColorBrush(
                this.SaveLogToFile.IsEnabled ? Colors.Blue : Colors.Gray);
            this.ClearLog.IsEnabled = this.SaveLogToFile.IsEnabled;
            this.ClearLogTextBlock.Foreground = new SolidColorBrush(
                this.SaveLogToFile.IsEnabled ? Colors.Blue : Colors.Gray);
        }

        #endregion
    }
}
