/*
 * Combo box that gives the Border named PopupBorder in its applied template a one-pixel border
 * thickness.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;

namespace Torlatix.WelleLia.WebStations.TaskView
{
	public class TemplateComboBox : ComboBox
	{
		public override void OnApplyTemplate()
		{
			base.OnApplyTemplate();
			// This is null when the template has no part with that name or the part is not a
			// Border; the template is then left unchanged.
			Border border = GetTemplateChild("PopupBorder") as Border;
			if (border != null)
			{
				border.BorderThickness = new Thickness(1);
			}
		}
	}
}
