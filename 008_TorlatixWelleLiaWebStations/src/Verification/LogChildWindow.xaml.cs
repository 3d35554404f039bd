/*
 * Dialog for the application log: it lets the user turn logging on or off, save the log to a file
 * they choose, or clear it. Its controls mirror ApplicationLogger state, and the save and clear
 * controls are enabled only while the log has entries.
 */
using System.IO;
using System.Windows;
using System.Windows.Controls;

using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class LogChildWindow : ChildWindow
	{
		public LogChildWindow()
		{
			InitializeComponent();

			// This runs after InitializeComponent because it reads and sets the named XAML
			// controls.
			updateControlStates();
		}

		private void saveLogClicked(object sender, RoutedEventArgs e)
		{
			SaveFileDialog dlg = new SaveFileDialog();
			dlg.Filter = StrRes.SaveLogFilter;
			bool? result = dlg.ShowDialog();
			if (result == true && result != null)
			{
				// The finally block disposes the stream even if SaveLogToFile throws.
				Stream stream = dlg.OpenFile();

				try
				{
					ApplicationLogger.SaveLogToFile(stream);
				}
				finally
				{
					if (stream != null)
						stream.Dispose();
				}
			}
		}

		private void clearLogClicked(object sender, RoutedEventArgs e)
		{
			ApplicationLogger.ClearLog();
			// Refreshes the controls so save and clear grey out now that the log is empty.
			updateControlStates();
		}

		private void loggingChanged(object sender, RoutedEventArgs e)
		{
			// IsChecked is nullable, so a null state counts as disabled.
			ApplicationLogger.IsLoggingEnabled = IsLoggingEnabled.IsChecked == true;
		}

		private void closeButtonClicked(object sender, RoutedEventArgs e)
		{
			DialogResult = true;
		}

		private void updateControlStates()
		{
			IsLoggingEnabled.IsChecked = ApplicationLogger.IsLoggingEnabled;
			SaveLogToFile.IsEnabled = !ApplicationLogger.LogIsEmpty;
			SaveLogTextBlock.Foreground =
				ColorTools.SolidBrushFromName(SaveLogToFile.IsEnabled ? ColorName.Black : ColorName.GrayDark);
			ClearLog.IsEnabled = SaveLogToFile.IsEnabled;
			ClearLogTextBlock.Foreground =
				ColorTools.SolidBrushFromName(SaveLogToFile.IsEnabled ? ColorName.Black : ColorName.GrayDark);
		}
	}
}
