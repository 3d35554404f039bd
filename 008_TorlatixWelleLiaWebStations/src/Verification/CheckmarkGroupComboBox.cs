/*
 * Changes ComboBox key handling. Left and Right are always swallowed. While the list is open,
 * Enter or Space raise ItemSelected instead of the default handling. While it is closed, Up and
 * Space are ignored, Down opens the list and Enter raises GroupConfirmed.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class CheckmarkGroupComboBox : ComboBox
	{
		public event EventHandler GroupConfirmed;
		public event EventHandler ItemSelected;

		protected override void OnKeyDown(KeyEventArgs e)
		{
			if (e.Key == System.Windows.Input.Key.Right || e.Key == System.Windows.Input.Key.Left)
				return;

			if (IsDropDownOpen)
			{
				if (e.Key == System.Windows.Input.Key.Enter || e.Key == System.Windows.Input.Key.Space)
				{
					if (ItemSelected != null)
						ItemSelected(this, EventArgs.Empty);
					return;
				}
			}
			else if (e.Key == System.Windows.Input.Key.Up || e.Key == System.Windows.Input.Key.Space)
				return;
			else if (e.Key == System.Windows.Input.Key.Down)
			{
				IsDropDownOpen = true;
				return;
			}
			else if (e.Key == System.Windows.Input.Key.Enter && GroupConfirmed != null)
			{
				GroupConfirmed(this, EventArgs.Empty);
				return;
			}

			base.OnKeyDown(e);
		}
	}
}
