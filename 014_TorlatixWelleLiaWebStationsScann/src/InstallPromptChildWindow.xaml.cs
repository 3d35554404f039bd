/*
 * Asks the user to deal with a missing scanning plugin, showing a message and subtext supplied by
 * the caller. The constructor points one link at the plugin installer on the server and another at
 * the page for scanning without the plugin. Refresh and Return each send the browser to another
 * page and then set DialogResult to true, which closes the child window.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using Torlatix.WelleLia.WebStations.Scanning.Helpers;

namespace Torlatix.WelleLia.WebStations.Scanning
{
	public partial class InstallPromptChildWindow : ChildWindow
	{
        public InstallPromptChildWindow(string message, string sub)
		{
			this.InitializeComponent();
            this._messageTextBlock.Text = message;
            this._subTextBlock.Text = sub;
            HasCloseButton = false; 
            // The server URL and file name are joined as plain strings, so the installer link is
            // exactly App.GetServerUrl() followed by "ScanningPlugin.exe".
            InstallButton.NavigateUri = new Uri(App.GetServerUrl() + "ScanningPlugin.exe");
            SwitchButton.NavigateUri = new Uri(App.GetPageUrl("ScanningWithoutPlugin.aspx"));
		}

        private void refreshButtonClicked(object sender, RoutedEventArgs e)
        {
            System.Windows.Browser.HtmlPage.Window.Navigate(new Uri(App.GetPageUrl("Scanning.aspx")));
            DialogResult = true;
        }
        private void returnButtonClicked(object sender, RoutedEventArgs e)
        {
            System.Windows.Browser.HtmlPage.Window.Navigate(new Uri(App.GetPageUrl("HomePage.aspx")));
            DialogResult = true;
            
        }
	}
}
