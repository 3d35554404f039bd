/*
 * Shows the message passed to the constructor and closes with DialogResult true when the OK
 * handler runs.
 */
using System.Windows;
using System.Windows.Controls;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
	public partial class MessageBoxChildWindow : ChildWindow
	{

		public MessageBoxChildWindow(string message)
		{
			InitializeComponent();

			_messageTextBlock.Text = message;
		}

		private void okButtonClicked(object sender, RoutedEventArgs e)
		{
			this.DialogResult = true;
		}
	}
}
