/*
 * Button whose content and look are loaded from its XAML.
 */
using System.Windows.Controls;

namespace Torlatix.WelleLia.WebStations.Verification {
    public partial class ToolbarButton : Button {
        public ToolbarButton() {
            InitializeComponent();
        }
    }
}
