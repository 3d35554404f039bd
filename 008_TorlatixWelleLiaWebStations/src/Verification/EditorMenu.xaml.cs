/*
 * Builds the editor's settings menu: on load it reads the current user settings to show or hide
 * the confirm-mode marker and to enable or grey out the font-size buttons. Click handlers write
 * back to those same shared settings. The confirm button flips the next-uncertain-field flag, and
 * the font buttons step FieldTextSize one enum value at a time. Hover handlers tint whichever
 * button raised the event.
 */
using System.Windows;
using System.Windows.Input;
using System.Windows.Controls;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public partial class EditorMenu : UserControl
    {
        public EditorMenu()
        {
            InitializeComponent();
            this.Loaded += new RoutedEventHandler(menuLoaded);
        }

        /// <summary>
        /// Button states are computed here from the settings at load time and are not refreshed by
        /// the click handlers below.
        /// </summary>
        private void menuLoaded(object sender, RoutedEventArgs e)
        {
            ConfirmModeImage.Visibility = App.CurrentUserSettings.GoToNextUncertainFieldOnConfirm ? Visibility.Visible : Visibility.Collapsed;

            // Increase is disabled at Largest and decrease at Smallest, so the stepping handlers
            // below are not reachable past either end through these buttons.
            IncreaseFontButton.IsEnabled = App.CurrentUserSettings.FieldTextSize != ObjectSize.Largest;
            IncreaseFontTextBlock.Foreground = App.GetXamlBrush(IncreaseFontButton.IsEnabled ? "EnabledMenuItem" : "DisabledMenuItem");

            DecreaseFontButton.IsEnabled = App.CurrentUserSettings.FieldTextSize != ObjectSize.Smallest;
            DecreaseFontTextBlock.Foreground = App.GetXamlBrush(DecreaseFontButton.IsEnabled ? "EnabledMenuItem" : "DisabledMenuItem");
        }

        /// <summary>
        /// The sender is cast with "as" and used directly, so these hover handlers expect to be
        /// attached to HyperlinkButton instances.
        /// </summary>
        private void mouseEntered(object sender, System.Windows.Input.MouseEventArgs e)
        {
            HyperlinkButton settingsButton = sender as HyperlinkButton;
            settingsButton.Background = App.GetXamlBrush("SettingsButtonBrush");
        }

        private void mouseLeft(object sender, System.Windows.Input.MouseEventArgs e)
        {
            HyperlinkButton settingsButton = sender as HyperlinkButton;
            settingsButton.Background = ColorTools.TransparentBrush;
        }

        private void confirmModeButtonClicked(object sender, RoutedEventArgs e)
        {
            App.CurrentUserSettings.GoToNextUncertainFieldOnConfirm = !App.CurrentUserSettings.GoToNextUncertainFieldOnConfirm;
        }

        /// <summary>
        /// Making the font smaller moves to the next higher ObjectSize value, so the enum runs from
        /// largest at the low end to smallest at the high end.
        /// </summary>
        private void decreaseFontButtonClicked(object sender, RoutedEventArgs e)
        {
            int sizeIndex = (int) App.CurrentUserSettings.FieldTextSize;
            ++sizeIndex;
            App.CurrentUserSettings.FieldTextSize = (ObjectSize) sizeIndex;
        }

        /// <summary>
        /// Making the font larger moves to the next lower ObjectSize value, the opposite direction
        /// from the decrease handler.
        /// </summary>
        private void increaseFontButtonClicked(object sender, RoutedEventArgs e)
        {
            int sizeIndex = (int)App.CurrentUserSettings.FieldTextSize;
            --sizeIndex;
            App.CurrentUserSettings.FieldTextSize = (ObjectSize)sizeIndex;
        }
    }
}
