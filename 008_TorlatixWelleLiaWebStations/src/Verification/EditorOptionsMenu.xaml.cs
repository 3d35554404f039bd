/*
 * Code-behind for the editor options menu, where each button toggles one navigation setting in the
 * current user settings. The check marks show each setting's state when the menu loads. The
 * go-to-next-unmatched option is greyed out and disabled when the general information's NeedEForm
 * flag is set.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace Torlatix.WelleLia.WebStations.Verification {
	public partial class EditorOptionsMenu : UserControl {
		public EditorOptionsMenu() {
			InitializeComponent();
			Loaded += menuLoaded;
		}

		/// <summary>
		/// Check marks are read only on Loaded, so a toggle made by a button click shows once the
		/// menu is loaded again.
		/// </summary>
		private void menuLoaded(object sender, RoutedEventArgs e) {
			GoNextUncertainChecked.Visibility = App.CurrentUserSettings.GoToNextUncertainFieldOnConfirm ?
				Visibility.Visible : Visibility.Collapsed;
			GoNextUnmatchedChecked.Visibility = App.CurrentUserSettings.GoToNextUnmatchedFieldOnMatch ?
				Visibility.Visible : Visibility.Collapsed;
			if (App.GeneralInformation.NeedEForm) {
				GoNextUnmatchedButton.IsEnabled = false;
				GoNextUnmatchedTextBlock.Foreground = App.GetXamlBrush("DisabledMenuItem");
			}
		}

		private void mouseEntered(object sender, MouseEventArgs e) {
			HyperlinkButton hyperlinkButton = sender as HyperlinkButton;
			hyperlinkButton.Background = App.GetXamlBrush("SettingsButtonBrush");
		}

		private void mouseLeft(object sender, MouseEventArgs e) {
			HyperlinkButton hyperlinkButton = sender as HyperlinkButton;
			hyperlinkButton.Background = ColorTools.TransparentBrush;
		}

		private void goNextUncertainButtonClicked(object sender, RoutedEventArgs e) {
			// The click flips the stored setting without touching the check mark's visibility.
			App.CurrentUserSettings.GoToNextUncertainFieldOnConfirm = !App.CurrentUserSettings.GoToNextUncertainFieldOnConfirm;
		}

		private void goNextUnmatchedButtonClicked(object sender, RoutedEventArgs e) {
			App.CurrentUserSettings.GoToNextUnmatchedFieldOnMatch = !App.CurrentUserSettings.GoToNextUnmatchedFieldOnMatch;
		}
	}
}
