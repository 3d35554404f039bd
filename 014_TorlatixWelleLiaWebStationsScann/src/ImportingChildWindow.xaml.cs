/*
 * Shows a modal progress message for either a scan or an import and lets the hosting web page stop
 * that work through browser script. The constructor picks the wording from its flag. Stop calls
 * the page's JavaScript stop function, switches to the stopping wording and reveals the OK button,
 * which then closes the dialog.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using Torlatix.WelleLia.WebStations.Scanning.Helpers;

namespace Torlatix.WelleLia.WebStations.Scanning
{
	public partial class ImportingChildWindow : ChildWindow
	{
        private bool isScanning = true;

		public ImportingChildWindow(bool _isScanning)
		{
			// This must run first because _messageTextBlock stays null until the layout is loaded.
			this.InitializeComponent();
            isScanning = _isScanning;
            HasCloseButton = false;
            this.Title = null;
            _messageTextBlock.Text = isScanning ? StringRes.Scanning : StringRes.Importing;
		}

        public void Stop()
        {
            try
            {
                // If the script call throws, control jumps to the catch block before the text or
                // OK button change, so the dialog keeps its progress wording and the error goes to
                // App.ShowLastScanPluginError.
                System.Windows.Browser.ScriptObject win = (System.Windows.Browser.ScriptObject)System.Windows.Browser.HtmlPage.Window;
                win.Invoke("CurrentBatch_StopScanning");
                _messageTextBlock.Text = isScanning ? StringRes.StopScanning : StringRes.StopImporting;
                this.OkButton.Visibility = System.Windows.Visibility.Visible;
            }
            catch (Exception err)
            {
                App.ShowLastScanPluginError(err, true);
            }
        }
        private void okButtonClicked(object sender, RoutedEventArgs e)
        {
            // OK closes the dialog once stopping has completed.
            this.Close();
        }
	}
}
