/*
 * Code-behind for a child window that manages the application log. A checkbox switches logging on
 * or off, one button saves the log to a file the user picks, another clears it, and a close button
 * ends the dialog. The save and clear controls are enabled only while the log holds entries, and
 * their state is refreshed on opening and after clearing.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
	using System.IO;
	using System.Windows;
	using System.Windows.Controls;

	public partial class LogChildWindow : ChildWindow {
		public LogChildWindow() {
			InitializeComponent();

			this.updateControlStates();
		}


		private void saveLogClicked(object sender, RoutedEventArgs e) {
			SaveFileDialog dialog = new SaveFileDialog();
			dialog.Filter = StrRes.SaveLogFilter;
			bool? result = dialog.ShowDialog();
			// ShowDialog returns a nullable bool, and only an explicit true opens the file; the
			// using block closes the stream after the log is written.
			if ((result != null) && (bool) result) {
				using(Stream stream = dialog.OpenFile()) {
					ApplicationLogger.SaveLogToFile(stream);
				}
			}
		}

		private void clearLogClicked(object sender, RoutedEventArgs e) {
			ApplicationLogger.ClearLog();
			updateControlStates();
		}

		private void loggingChanged(object sender, RoutedEventArgs e) {
			// IsChecked is nullable, so an indeterminate checkbox also turns logging off.
			if (IsLoggingEnabled.IsChecked == true)
				ApplicationLogger.IsLoggingEnabled = true;
			else
				ApplicationLogger.IsLoggingEnabled = false;
		}

		private void closeButtonClicked(object sender, RoutedEventArgs e) {
			// Setting DialogResult on a ChildWindow closes it.
			DialogResult = true;
		}

		
		private void updateControlStates() {
			IsLoggingEnabled.IsChecked = ApplicationLogger.IsLoggingEnabled;

			// Clear follows Save's enabled state, and each label is greyed together with its
			// control.
			SaveLogToFile.IsEnabled = !ApplicationLogger.LogIsEmpty;
			SaveLogTextBlock.Foreground = 
				ColorTools.SolidBrushFromName(SaveLogToFile.IsEnabled ? ColorName.TooltipTextColor : ColorName.DisabledColor);
			ClearLog.IsEnabled = SaveLogToFile.IsEnabled;
			ClearLogTextBlock.Foreground = 
				ColorTools.SolidBrushFromName(SaveLogToFile.IsEnabled ? ColorName.TooltipTextColor : ColorName.DisabledColor);
		}
	}
}
