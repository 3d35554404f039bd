/*
 * Lets the user pick one of the comments returned by App.RecentComments, or delete entries from
 * that store. The list is filled on Loaded, and its first item is preselected. Delete and OK are
 * enabled only while items remain. A caller reads Comment after the window closes with
 * DialogResult true.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
    using System.Windows;
    using System.Windows.Controls;

    public partial class RecentCommentsChildWindow : ChildWindow {
        /// <summary>
        /// Returns selected comment or empty string if comment is not selected.
        /// </summary>
        public string Comment {
            get {
                // Returns string.Empty when nothing is selected, for example after the last item
                // has been deleted.
                ListBoxItem item = CommentListBox.SelectedItem as ListBoxItem;
                return item == null ? string.Empty : item.Content.ToString();
            }
        }

        public RecentCommentsChildWindow() {
            this.InitializeComponent();
            this.Loaded += this.windowLoaded;
        }

        private void windowLoaded(object sender, RoutedEventArgs e) {
            // Each comment is wrapped in a ListBoxItem, and Comment reads it back from Content.
            foreach(string comment in App.RecentComments.GetRecentComments()) {
                ListBoxItem itemListBox = new ListBoxItem();
                itemListBox.Content = comment;
                this.CommentListBox.Items.Add(itemListBox);
            }
            // Preselecting the first item lets OK return a comment without an extra click.
            if (this.CommentListBox.Items.Count > 0) {
                this.CommentListBox.SelectedIndex = 0;
            }
            this.DeleteButton.IsEnabled = this.CommentListBox.Items.Count > 0;
            this.OkButton.IsEnabled = this.CommentListBox.Items.Count > 0;
            this.Focus();
            this.CommentListBox.Focus();
        }

        private void deleteButtonClicked(object sender, RoutedEventArgs e) {
            // Removes the comment from the shared store first, then from the list. The selection
            // then goes back to index 0, so the next Delete has a target.
            ListBoxItem itemListBox = (ListBoxItem)this.CommentListBox.SelectedItem;
            App.RecentComments.DeleteRecentComment(itemListBox.Content.ToString());
            this.CommentListBox.Items.Remove(itemListBox);
            if (this.CommentListBox.Items.Count > 0) {
                this.CommentListBox.SelectedIndex = 0;
            }
            this.DeleteButton.IsEnabled = this.CommentListBox.Items.Count > 0;
            this.OkButton.IsEnabled = this.CommentListBox.Items.Count > 0;
        }

        private void okButtonClicked(object sender, RoutedEventArgs e) {
            this.DialogResult = true;
        }

        private void cancelButtonClicked(object sender, RoutedEventArgs e) {
            // A false result tells the caller that no comment was chosen.
            this.DialogResult = false;
        }
    }
}
