/*
 * Shows the given message in a child window and sets the cursor back to the arrow when the window
 * closes.
 */
using System.Windows.Controls;
using System.Windows.Input;

namespace Torlatix.WelleLia.WebStations.Scanning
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
