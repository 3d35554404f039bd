/*
 * A dialog that asks for a comment and a target user before a task is sent to rescanning. The user
 * list is filled asynchronously once the prompt text has loaded. A fixed "any user" entry is
 * placed first and selected, and the users that the application server returns for the project,
 * batch type and rescanning stage are appended after it. The comment can be typed or picked from a
 * recent-comments window. On OK it is stored as a recent comment, and the caller reads Comment and
 * UserId after the dialog closes.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media.Animation;
using Torlatix.WelleLia.WebStations.TaskView;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class SendToRescanningWindow : ChildWindow
	{

        public string Comment
        {
            get
            {
                return CommentBox.Text;
            }
        }

        /// <summary>
        /// Parses the Tag of the selected ComboBoxItem. usersReceived sets that Tag to the user
        /// id's decimal text.
        /// </summary>
        public int UserId
        {
            get
            {
                ComboBoxItem item = (ComboBoxItem) UserComboBox.SelectedItem;
                return int.Parse( item.Tag.ToString() );
            }
        }

		public SendToRescanningWindow( string prompt )
		{
			this.InitializeComponent();
            this.PromptText.Text = prompt;
            this.PromptText.Loaded += new RoutedEventHandler( promptTextLoaded );
            this.CommentBox.TextChanged += new TextChangedEventHandler( commentChanged );
            // The recent-comments control is hidden when there is nothing to choose from.
            if( App.RecentComments.GetRecentComments().Length == 0 )
                this.RecentComments.Visibility = Visibility.Collapsed;
		}

        public SendToRescanningWindow() : this( StrRes.PromptComment )
        {
        }

        private void promptTextLoaded( object sender, RoutedEventArgs e )
        {
            this.Focus();
            this.CommentBox.Focus();
            // The list is rebuilt from scratch each time so that the "any user" item stays first
            // and selected. If the server request fails, that item is the only choice.
            UserComboBox.Items.Clear();
            UserComboBox.Items.Add( AnyUserItem );
            UserComboBox.SelectedIndex = 0;
            AsyncApplicationServer server = new AsyncApplicationServer();
            server.UsersForStageReceived += usersReceived;
            server.ExecuteGetUsersForStage( App.GeneralInformation.ProjectId, App.GeneralInformation.BatchTypeId, (int) ProcessingStageType.Rescanning );
        }

        private void usersReceived( object sender, ResultReceivedEventArgs<Dictionary<int, string>> e )
        {
            if( e.IsSuccessful )
            {
                ComboBoxItem newItem;
                foreach( KeyValuePair<int, string> item in e.Result )
                {
                    newItem = new ComboBoxItem();
                    newItem.Tag = item.Key.ToString();
                    newItem.Content = item.Value;
                    UserComboBox.Items.Add( newItem );
                }
            }
        }

        private void commentChanged( object sender, TextChangedEventArgs e )
        {
            // Comments longer than 255 characters disable OK. Shortening the text enables OK
            // again.
            OkButton.IsEnabled = this.CommentBox.Text.Length <= 255;
        }

        private void recentCommentsButtonClicked( object sender, RoutedEventArgs e )
        {
            RecentCommentsChildWindow childWindow = new RecentCommentsChildWindow();
            childWindow.Closed += new EventHandler( recentCommentWindowClosed );
            childWindow.Show();
        }

        private void recentCommentWindowClosed( object sender, EventArgs e )
        {
            RecentCommentsChildWindow childWindow = (RecentCommentsChildWindow) sender;
            // The chosen comment replaces the typed text only when the recent-comments window
            // closed with a true result. A cancel leaves the text as it was.
            if( ( childWindow.DialogResult.HasValue ) && ( childWindow.DialogResult.Value ) )
            {
                CommentBox.Text = childWindow.Comment;
            }
            this.Focus();
            this.CommentBox.Focus();
        }

		private void okButtonClicked(object sender, RoutedEventArgs e)
		{
            // The comment is recorded before DialogResult is set, because setting DialogResult
            // closes the window.
            App.RecentComments.AddRecentComment( this.CommentBox.Text );
			this.DialogResult = true;
		}

		private void cancelButtonClicked(object sender, RoutedEventArgs e)
		{
			this.DialogResult = false;
		}
	}
}
