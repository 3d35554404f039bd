/*
 * Child window that asks for a comment and offers a picker of recent comments; OK and Cancel set
 * DialogResult. Confirming stores the text in the application's recent-comment history, and the
 * recent-comments control is hidden when that history is empty.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class CommentWindow : ChildWindow
	{
		public CommentWindow(string prompt)
		{
			InitializeComponent();
			PromptText.Text = prompt;
			// Focus moves to the comment box once the prompt has loaded, when the window can take
			// focus.
			PromptText.Loaded += promptTextLoaded;
			CommentBox.TextChanged += commentChanged;
			if (App.RecentComments.GetRecentComments().Length == 0)
			{
				RecentComments.Visibility = System.Windows.Visibility.Collapsed;
			}
		}

		public CommentWindow()
			: this(StrRes.PromptComment)
		{
		}

		public string Comment
		{
			get
			{
				return CommentBox.Text;
			}
		}

		private void promptTextLoaded(object sender, RoutedEventArgs e)
		{
			Focus();
			CommentBox.Focus();
		}

		private void commentChanged(object sender, TextChangedEventArgs e)
		{
			// OK is enabled only for at most 255 characters: 256 characters disable it until one
			// is removed.
			OkButton.IsEnabled = CommentBox.Text.Length <= 255;
		}

		private void recentCommentsButtonClicked(object sender, RoutedEventArgs e)
		{
			RecentCommentsChildWindow recentComments = new RecentCommentsChildWindow();
			recentComments.Closed += recentCommentWindowClosed;
			recentComments.Show();
		}

		private void recentCommentWindowClosed(object sender, EventArgs e)
		{
			RecentCommentsChildWindow recentComments = (RecentCommentsChildWindow)sender;
			// DialogResult is nullable, so comparing with true skips both Cancel and a close
			// without a result; focus returns to the box either way.
			if (recentComments.DialogResult == true)
			{
				CommentBox.Text = recentComments.Comment;
			}
			Focus();
			CommentBox.Focus();
		}

		private void okButtonClicked(object sender, RoutedEventArgs e)
		{
			// The text is recorded in the history before DialogResult closes the window.
			App.RecentComments.AddRecentComment(CommentBox.Text);
			DialogResult = true;
		}

		private void cancelButtonClicked(object sender, RoutedEventArgs e)
		{
			DialogResult = false;
		}
	}
}
