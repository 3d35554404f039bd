/*
 * Drop-down menu for choosing whether the page image sits at the bottom or on the left. On load it
 * marks the current choice from the user settings and disables that button. Hover handlers
 * highlight buttons, and a click writes the chosen location back to the settings.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class DocumentViewModeMenu : UserControl
	{
		public DocumentViewModeMenu()
		{
			InitializeComponent();
			Loaded += menuLoaded;
		}

		private void menuLoaded(object sender, RoutedEventArgs e)
		{
			// The marks and button states are recomputed each time Loaded fires, so reopening the
			// menu shows the current setting. The button for the active mode is disabled so it
			// cannot be picked again.
			ImageBottomChecked.Visibility = (App.CurrentUserSettings.PageImageLocation == PageImageLocationMode.Bottom) ? Visibility.Visible : Visibility.Collapsed;
			ImageLeftChecked.Visibility = (App.CurrentUserSettings.PageImageLocation == PageImageLocationMode.Left) ? Visibility.Visible : Visibility.Collapsed;
			ImageBottomButton.IsEnabled = ImageBottomChecked.Visibility == Visibility.Collapsed;
			ImageLeftButton.IsEnabled = ImageLeftChecked.Visibility == Visibility.Collapsed;
		}

		private void mouseEntered(object sender, MouseEventArgs e)
		{
			// The hover handlers expect a hyperlink button as sender; leaving the button resets
			// its background to transparent.
			HyperlinkButton button = sender as HyperlinkButton;
			button.Background = App.GetXamlBrush("SettingsButtonBrush");
		}

		private void mouseLeft(object sender, MouseEventArgs e)
		{
			HyperlinkButton button = sender as HyperlinkButton;
			button.Background = ColorTools.TransparentBrush;
		}

		private void viewModeButtonClicked(object sender, RoutedEventArgs e)
		{
			HyperlinkButton button = sender as HyperlinkButton;
			if (button != null)
			{
				// Clicks from any other button leave the setting unchanged.
				if (button == ImageBottomButton)
				{
					App.CurrentUserSettings.PageImageLocation = PageImageLocationMode.Bottom;
				}
				else if (button == ImageLeftButton)
				{
					App.CurrentUserSettings.PageImageLocation = PageImageLocationMode.Left;
				}
			}
		}
	}
}
