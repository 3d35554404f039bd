using System.Windows;
using System.Windows.Controls;
using Torlatix.WelleLia.WebStations.Common;
using Torlatix.WelleLia.WebStations.Common.Internationalization;
using Torlatix.WelleLia.WebStations.Verification;
using System.Windows.Controls.Primitives;

namespace Torlatix.WelleLia.WebStations.TaskView
{
	// Overridden style of the ComboBox with the fixed width of the popup border
	public class TemplateComboBox : ComboBox
	{
		public override void OnApplyTemplate()
		{
			base.OnApplyTemplate();
			// The part may not exist in a custom template, so a missing part is skipped rather
			// than treated as an error.
			Border popupBorder = GetTemplateChild("PopupBorder") as Border;
			if (popupBorder != null)
				popupBorder.BorderThickness = new Thickness(1);
		}
	}
}
