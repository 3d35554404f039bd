/*
 * Dialog where the user writes a comment for sending to exceptions. Any earlier comment is quoted
 * with ">> " on each line.
 */
using System.Windows;
using System.Windows.Controls;


namespace Torlatix.WelleLia.WebStations.Scanning
{
	public partial class SendToExceptionsChildWindow : ChildWindow
	{
		/// <summary>
		/// Set to true only by OK. Cancel also closes with a true DialogResult, so callers check
		/// WasComfirmed.
		/// </summary>
		private bool wasComfirmed;

		//========================================================================
		//
		// Конструктор.
		//
		//========================================================================
		public SendToExceptionsChildWindow(string comment)
		{
			Comment = comment;
			InitializeComponent();
			// The comment must be non-null. The loop prefixes the start of the text and each line
			// after a newline. Example: "ab\ncd" becomes ">> ab\n>> cd\r\n". A trailing newline
			// gets no prefix.
			if (Comment.Length > 0)
			{
				int i = -1;
				do
				{
					++i;
					Comment = Comment.Insert(i, ">> ");
					i = Comment.IndexOf('\n', i);
				} while ((i >= 0) && (i < Comment.Length - 1));
				Comment += "\r\n";
			}
			this.Loaded += SendToExceptionsChildWindow_Loaded;
		}

		void SendToExceptionsChildWindow_Loaded(object sender, RoutedEventArgs e)
		{
			// Places the caret after the quoted text. OK stays disabled while the box is empty.
			CommentEdit.MaxLength = 500;
			CommentEdit.Text = Comment;
			CommentEdit.SelectionStart = Comment.Length;
			CommentEdit.Focus();
			OkButton.IsEnabled = Comment.Length > 0;
		}

		//========================================================================
		//
		// Публичные методы и свойства.
		//
		//========================================================================
		public bool WasComfirmed
		{
			get
			{
				return wasComfirmed;
			}
		}

		public string Comment
		{
			get;
			set;
		}

		//========================================================================
		//
		// События.
		//
		//========================================================================
		private void okButtonClicked(object sender, RoutedEventArgs e)
		{
			Comment = this.CommentEdit.Text;
			wasComfirmed = true;
			this.DialogResult = true;
		}

		private void cancelButtonClicked(object sender, RoutedEventArgs e)
		{
			wasComfirmed = false;
			this.DialogResult = true;
		}

		private void CommentEdit_TextChanged(object sender, TextChangedEventArgs e)
		{
			OkButton.IsEnabled = CommentEdit.Text.Length > 0;
		}

	} // class SendToExceptionsChildWindow : ChildWindow
} // namespace Torlatix.WelleLia.WebStations.Scanning
