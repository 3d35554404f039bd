/*
 * A radio button that discards Space key presses before base handling, so Space never reaches
 * RadioButton's own key processing.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace Torlatix.WelleLia.WebStations.DataVerification {
    /// <summary>
    /// The radio button for checkbox groups
    /// </summary>
    public class CheckmarkRadioButton : RadioButton {
        protected override void OnKeyDown(KeyEventArgs e) {
            if (e.Key == Key.Space) {
                return;
            }
            base.OnKeyDown(e);
        }
    }
}
