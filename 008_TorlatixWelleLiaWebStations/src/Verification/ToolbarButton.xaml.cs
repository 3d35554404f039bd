using System.Windows.Controls;

namespace Torlatix.WelleLia.WebStations.Verification
{
    /// <summary>
    /// Base class for all toolbar buttons. Need to avoid ToolTip service problems.
    /// </summary>
    public partial class ToolbarButton : Button
    {
        /// <summary>
        /// Loads the XAML markup for this button.
        /// </summary>
        public ToolbarButton()
        {
            // Required to initialize variables
            InitializeComponent();
        }
    }
}
