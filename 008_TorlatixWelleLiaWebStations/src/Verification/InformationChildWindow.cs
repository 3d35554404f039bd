/*
 * Shows a message in a modal child window with a single OK button. The constructor fills the title
 * and text, and the Loaded handler moves keyboard focus to the OK button. Clicking OK closes the
 * window with a DialogResult of true.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
    using System.Windows;
    using System.Windows.Controls;
    using Resources;

    public partial class InformationChildWindow : ChildWindow {
        /// <summary>
        /// Initializes a new instance of the <see cref="InformationChildWindow"/> class.
        /// </summary>
        /// <param name="title">Title of the child window.</param>
        /// <param name="message">Displayed message.</param>
        public InformationChildWindow(string title, string message) {
            this.InitializeComponent();
            this.Title = title;
            this.MessageTextBlock.Text = message;
            this.IsTabStop = true;
            this.Loaded += this.windowLoaded;
        }

        /// <summary>
        /// Uses the StrRes.WebVerificationStation resource string as the title.
        /// </summary>
        public InformationChildWindow(string message) : this(StrRes.WebVerificationStation, message) { }

        private void windowLoaded(object sender, RoutedEventArgs e) {
            // BeginInvoke queues the focus calls so they run after the Loaded handling has
            // finished. The window takes focus first, then the OK button.
            App.Dispatcher.BeginInvoke(() => {
                this.Focus();
                this.OkButton.Focus();
            });
        }

        private void okButtonClicked(object sender, RoutedEventArgs e) {
            // Setting DialogResult closes the ChildWindow.
            this.DialogResult = true;
        }
    }
}
