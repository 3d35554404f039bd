/*
 * Handles the editor's settings menu. It toggles whether confirming jumps to the next uncertain
 * field and steps the field text size, all through App.CurrentUserSettings, and highlights
 * hyperlink buttons on hover.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class EditorMenu : UserControl
	{
		public EditorMenu()
		{
			InitializeComponent();
			Loaded += new RoutedEventHandler(menuLoaded);
		}

		/// <summary>
		/// Runs once on Loaded and copies the current settings into the checkmark image and the
		/// enabled state and colour of the font buttons. The increase button is disabled at Largest
		/// and the decrease button at Smallest.
		/// </summary>
		private void menuLoaded(object sender, RoutedEventArgs e)
		{
			ConfirmModeImage.Visibility = App.CurrentUserSettings.GoToNextUncertainFieldOnConfirm ? Visibility.Visible : Visibility.Collapsed;

			IncreaseFontButton.IsEnabled = App.CurrentUserSettings.FieldTextSize != ObjectSize.Largest;
			IncreaseFontTextBlock.Foreground = App.GetXamlBrush(IncreaseFontButton.IsEnabled ? "EnabledMenuItem" : "DisabledMenuItem");
			DecreaseFontButton.IsEnabled = App.CurrentUserSettings.FieldTextSize != ObjectSize.Smallest;
			DecreaseFontTextBlock.Foreground = App.GetXamlBrush(DecreaseFontButton.IsEnabled ? "EnabledMenuItem" : "DisabledMenuItem");
		}

		private void mouseEntered(object sender, MouseEventArgs e)
		{
			HyperlinkButton button = sender as HyperlinkButton;
			button.Background = App.GetXamlBrush("SettingsButtonBrush");
		}
		private void mouseLeft(object sender, MouseEventArgs e)
		{
			HyperlinkButton button = sender as HyperlinkButton;
			button.Background = ColorTools.TransparentBrush;
		}
		private void confirmModeButtonClicked(object sender, RoutedEventArgs e)
		{
			App.CurrentUserSettings.GoToNextUncertainFieldOnConfirm = !App.CurrentUserSettings.GoToNextUncertainFieldOnConfirm;
		}

		/// <summary>
		/// Makes the text smaller by adding one to the underlying integer of ObjectSize;
		/// increaseFontButtonClicked subtracts one.
		/// </summary>
		private void decreaseFontButtonClicked(object sender, RoutedEventArgs e)
		{
			int fontSize = (int)App.CurrentUserSettings.FieldTextSize;
			fontSize++;
			App.CurrentUserSettings.FieldTextSize = (ObjectSize)fontSize;
		}

		private void increaseFontButtonClicked(object sender, RoutedEventArgs e)
		{
			int fontSize = (int)App.CurrentUserSettings.FieldTextSize;
			fontSize--;
			App.CurrentUserSettings.FieldTextSize = (ObjectSize)fontSize;
		}
	}
}
