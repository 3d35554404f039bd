using System.Windows.Controls.Primitives;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Toggle button shown in the toolbar.
	/// </summary>
	public partial class ToolbarToggleButton : ToggleButton
	{
		/// <summary>
		/// Loads the XAML layout for the button.
		/// </summary>
		public ToolbarToggleButton()
		{
			// Required to initialize variables
			InitializeComponent();
		}
	}
}
