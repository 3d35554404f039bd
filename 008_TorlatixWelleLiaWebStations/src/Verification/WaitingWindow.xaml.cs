/*
 * Message window shown during a wait; when it closes, it resets its cursor to the arrow before
 * running the base close handling.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class WaitingWindow : ChildWindow
	{
		public WaitingWindow(string message)
		{
			InitializeComponent();

			_messageTextBlock.Text = message;
		}

		protected override void OnClosed(System.EventArgs e)
		{
			Cursor = Cursors.Arrow;
			base.OnClosed(e);
		}
	}
}
