using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;

namespace Torlatix.WelleLia.WebStations.DataVerification {
    /// <summary>
    /// This child window is used to prevent user interactions with the main window
    /// </summary>
    public partial class WaitChildWindow : ChildWindow {
        /// <summary>
        /// Child window constructor
        /// </summary>
        /// <param name="prompt">The text that should be displyed</param>
        public WaitChildWindow(string prompt) {
            InitializeComponent();
            // The prompt is shown on Loaded, after the template exists, rather than here.
            Loaded += new RoutedEventHandler(WaitChildWindow_Loaded);
            _prompt = prompt;
        }

        //Customizing the window border when it is loaded
        private void WaitChildWindow_Loaded(object sender, RoutedEventArgs e) {
            ChildWindow childWindow = (ChildWindow)sender;
            // Removing the close button and showing a wait cursor keep the user from closing the
            // window while the operation runs.
            childWindow.Cursor = Cursors.Wait;
            childWindow.HasCloseButton = false;
            promptTextBlock.Text = _prompt;
        }

        string _prompt;
    }
}
