/*
 * Settings dialog that shows the current colour-image flag and one of three selection modes. It
 * reads the current task and settings when constructed and exposes the choices as properties. It
 * writes nothing back; the caller reads the properties after checking DialogResult.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;
using Torlatix.WelleLia.WebStations.DataVerification.Resources;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
    public partial class SettingsChildWindow : ChildWindow
    {
        public SettingsChildWindow()
        {
            InitializeComponent();

            ShowColorPageImagesCheck.IsChecked = App.CurrentTask.PageImages.ShouldUseColorImages;

            // Whole-field selection wins if both flags are set. With neither set, NormalMode is
            // checked.
            if (App.CurrentSettings.SelectWholeFieldText)
            {
                SelectWholeText.IsChecked = true;
            }
            else if (App.CurrentSettings.SelectFirstUncertainCharacter)
            {
                SelectFirstUncertain.IsChecked = true;
            }
            else
            {
                NormalMode.IsChecked = true;
            }
        }

        public bool ShouldUseColorImages
        {
            get { return ShowColorPageImagesCheck.IsChecked.Value; }
        }

        public bool ShouldSaveSelectionModeForCheckmarks
        {
            // Always false, whatever the dialog shows.
            get { return false; }
        }

        public bool SelectFirstUncertainCharacter
        {
            // Compared with true, so an unset check box counts as false. Normal mode therefore
            // reads as false from both selection properties.
            get { return SelectFirstUncertain.IsChecked == true; }
        }

        public bool SelectWholeFieldText
        {
            get { return SelectWholeText.IsChecked == true; }
        }

        void okButtonClicked(object sender, RoutedEventArgs e)
        {
            DialogResult = true;
        }

        void cancelButtonClicked(object sender, RoutedEventArgs e)
        {
            DialogResult = false;
        }
    }
}
