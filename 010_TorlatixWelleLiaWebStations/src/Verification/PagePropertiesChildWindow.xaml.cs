/*
 * Dialog that shows a page's properties and lets the user edit the page comment and its
 * attachments. The constructor locates the page in App.DocumentControls by document id and page
 * id, and records the document's 1-based position. On Loaded, OK and the tabs stay disabled until
 * the server returns the document properties that fill the fields. Saving writes a changed comment
 * into the document XML, runs a server rule check, then updates the attachments. The
 * AttachmentUpdated event closes the dialog with true when the update succeeds.
 */
using System.Diagnostics;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;

namespace Torlatix.WelleLia.WebStations.Verification {
	public class PagePropertiesChildWindow : ChildWindow {
		/// <summary>
		/// Bit masks tested against Page2.Flags to show whether the page was analyzed and whether
		/// it was recognized.
		/// </summary>
		private const int AnalyzedPageFlag = 256;
		private const int RecognizedPageFlag = 512;

		private TaskView.PageControl _pageControl;
		private int _documentIndex;
		private ApplicationServer.Page2 _pageInfo;
		/// <summary>
		/// Holds the comment as loaded from the document XML. It stays null when the document has
		/// no XML, and Cancel uses that to decide whether anything needs restoring.
		/// </summary>
		private string _initComment;

		internal System.Windows.Controls.Grid RootGrid;
		internal System.Windows.Controls.TabControl TabControl;
		internal System.Windows.Controls.TextBlock DocumentIndexTextBlock;
		internal System.Windows.Controls.TextBlock PageIdTextBlock;
		internal System.Windows.Controls.TextBlock PageSourceTextBlock;
		internal System.Windows.Controls.TextBox PageCommentTextBox;
		internal System.Windows.Controls.TextBlock PageAnalyzedTextBlock;
		internal System.Windows.Controls.TextBlock PageRecognizedTextBlock;
		internal System.Windows.Controls.TextBlock PageVerifiedTextBlock;
		internal System.Windows.Controls.TextBlock SymbolsRecognizedTextBlock;
		internal System.Windows.Controls.TextBlock SymbolsUncertainTextBlock;
		internal System.Windows.Controls.TextBlock ForVerificationTextBlock;
		internal Torlatix.WelleLia.WebStations.Verification.AttachmentDialog PageAttachmentDialog;
		internal System.Windows.Controls.Button OkButton;
		internal System.Windows.Controls.Button CancelButton;
		/// <summary>
		/// Guards InitializeComponent so that the XAML is loaded only once.
		/// </summary>
		private bool _contentLoaded;

		public PagePropertiesChildWindow (int documentId, int pageId)
		{
			this.InitializeComponent();
			this.Loaded += new System.Windows.RoutedEventHandler(this.windowLoaded);
			_pageControl = null;
			_documentIndex = 0;
			// _documentIndex counts documents up to and including the match, so the first document
			// shows as 1. Callers must pass the ids of an open document and one of its pages,
			// because windowLoaded uses _pageControl without a null check.
			foreach (TaskView.DocumentControl documentControl in App.DocumentControls) {
				_documentIndex += 1;
				if ((documentControl.Id == documentId)) {
					// The inner loop does not break, so with duplicate page ids the last match
					// wins. The outer loop stops at the first matching document.
					foreach (TaskView.PageControl pageControl in documentControl.Pages) {
						if ((pageControl.Id == pageId)) {
							_pageControl = pageControl;
						}
					}
					break;
				}
			}

		}

		private void windowLoaded (object sender, System.Windows.RoutedEventArgs e)
		{
			// OK and the tabs stay disabled until pageDocumentPropertiesReceived succeeds, so the
			// user cannot save before _pageInfo is filled.
			OkButton.IsEnabled = false;
			TabControl.IsEnabled = false;
			PageAttachmentDialog.AttachmentUpdated += new System.EventHandler<Torlatix.WelleLia.WebStations.Verification.RequestCompletedEventArgs>(this.attachmentUpdated);
			var appServer = new TaskView.AsyncApplicationServer();
			appServer.DocumentPropertiesReceived += new System.EventHandler<Torlatix.WelleLia.WebStations.TaskView.ResultReceivedEventArgs<Torlatix.WelleLia.WebStations.Verification.ApplicationServer.Document2>>(this.pageDocumentPropertiesReceived);
			// The properties request and the attachment load run independently, and the fields are
			// filled only when the properties response arrives.
			appServer.ExecuteGetDocumentProperties(_pageControl.Document.Id);
			PageAttachmentDialog.Init(_pageControl.Id);
			PageAttachmentDialog.LoadAttachments();
		}

		private void pageDocumentPropertiesReceived (object sender, Torlatix.WelleLia.WebStations.TaskView.ResultReceivedEventArgs<Torlatix.WelleLia.WebStations.Verification.ApplicationServer.Document2> e)
		{
			// On failure the dialog closes with a false result instead of showing empty fields.
			if ((e.IsSuccessful == false)) {
				DialogResult = false;
				return ;
			}
			OkButton.IsEnabled = true;
			TabControl.IsEnabled = true;
			var document = e.Result;
			// If no page in the response has this id, _pageInfo stays a new Page2, so
			// fillPageProperties reads default values rather than null.
			_pageInfo = new ApplicationServer.Page2();
			foreach (ApplicationServer.Page2 page in document.Pages) {
				if ((page.Id == _pageControl.Id)) {
					_pageInfo = page;
					break;
				}
			}

			fillPageProperties();
		}

		private void fillPageProperties ()
		{
			// PageIndex is zero-based, so a page at index 0 shows as page 1 in the title.
			Title = string.Format(StrRes.PagePropertiesTitle, _pageInfo.PageIndex + 1, _pageControl.DisplaySectionName);
			PageIdTextBlock.Text = _pageControl.Id.ToString();
			DocumentIndexTextBlock.Text = _documentIndex.ToString();
			// Source details and file name are joined with no separator between them.
			PageSourceTextBlock.Text = (_pageInfo.SourceDetails + _pageInfo.SourceFileName);
			PageAnalyzedTextBlock.Text = (((_pageInfo.Flags & AnalyzedPageFlag) != 0)) ? StrRes.Yes : StrRes.No;
			PageRecognizedTextBlock.Text = (((_pageInfo.Flags & RecognizedPageFlag) != 0)) ? StrRes.Yes : StrRes.No;
			// A page counts as verified when no symbols are left for verification:
			// VerificationSymbols 0 shows Yes, and 3 shows No.
			PageVerifiedTextBlock.Text = (_pageInfo.VerificationSymbols == 0) ? StrRes.Yes : StrRes.No;
			SymbolsRecognizedTextBlock.Text = _pageInfo.TotalSymbols.ToString();
			SymbolsUncertainTextBlock.Text = _pageInfo.UncertainSymbols.ToString();
			ForVerificationTextBlock.Text = _pageInfo.VerificationSymbols.ToString();
			// With XML loaded, the comment comes from the XML and is kept in _initComment for
			// comparing and restoring later. Without XML, the server's comment is shown (null
			// becomes empty) and _initComment stays null.
			if ((_pageControl.Document.DocumentXml != null)) {
				PageCommentTextBox.Text = _pageControl.Document.DocumentXml.GetPageInformation(_pageControl.Id).Comment;
				_initComment = PageCommentTextBox.Text;
			}
			 else {
				PageCommentTextBox.Text = ((_pageInfo.Comment == null)) ? "" : _pageInfo.Comment;
			}
		}

		[System.Diagnostics.DebuggerNonUserCode]
		public void InitializeComponent ()
		{
			if (_contentLoaded) {
				return ;
			}
			_contentLoaded = true;
			// Loads the XAML into this instance and then looks up each named element. The element
			// fields are null until this runs.
			System.Windows.Application.LoadComponent(this, new System.Uri("/DocumentEditor;component/ChildWindows/PagePropertiesChildWindow.xaml", System.UriKind.Relative));
			RootGrid = (System.Windows.Controls.Grid)(this.FindName("RootGrid"));
			TabControl = (System.Windows.Controls.TabControl)(this.FindName("TabControl"));
			DocumentIndexTextBlock = (System.Windows.Controls.TextBlock)(this.FindName("DocumentIndexTextBlock"));
			PageIdTextBlock = (System.Windows.Controls.TextBlock)(this.FindName("PageIdTextBlock"));
			PageSourceTextBlock = (System.Windows.Controls.TextBlock)(this.FindName("PageSourceTextBlock"));
			PageCommentTextBox = (System.Windows.Controls.TextBox)(this.FindName("PageCommentTextBox"));
			PageAnalyzedTextBlock = (System.Windows.Controls.TextBlock)(this.FindName("PageAnalyzedTextBlock"));
			PageRecognizedTextBlock = (System.Windows.Controls.TextBlock)(this.FindName("PageRecognizedTextBlock"));
			PageVerifiedTextBlock = (System.Windows.Controls.TextBlock)(this.FindName("PageVerifiedTextBlock"));
			SymbolsRecognizedTextBlock = (System.Windows.Controls.TextBlock)(this.FindName("SymbolsRecognizedTextBlock"));
			SymbolsUncertainTextBlock = (System.Windows.Controls.TextBlock)(this.FindName("SymbolsUncertainTextBlock"));
			ForVerificationTextBlock = (System.Windows.Controls.TextBlock)(this.FindName("ForVerificationTextBlock"));
			PageAttachmentDialog = (Torlatix.WelleLia.WebStations.Verification.AttachmentDialog)(this.FindName("PageAttachmentDialog"));
			OkButton = (System.Windows.Controls.Button)(this.FindName("OkButton"));
			CancelButton = (System.Windows.Controls.Button)(this.FindName("CancelButton"));
		}

		private void okButtonClicked (object sender, System.Windows.RoutedEventArgs e)
		{
			saveUserChanges();
		}

		private void cancelButtonClicked (object sender, System.Windows.RoutedEventArgs e)
		{
			// Resets the XML comment to the value it had when loaded, so cancelling leaves the
			// document's comment as it was.
			if ((_initComment != null)) {
				_pageControl.Document.DocumentXml.GetPageInformation(_pageControl.Id).Comment = _initComment;
			}
			DialogResult = false;
		}

		private void saveUserChanges ()
		{
			// The waiting window opened here is hidden by attachmentUpdated, or by ruleChecked
			// when the check fails.
			App.ShowWaitingWindow(StrRes.SavingChanges);
			// The rule check runs only when XML exists and the text differs from the loaded
			// comment; otherwise attachments are updated at once. Without XML, an edited comment
			// is not written anywhere.
			if (((_pageControl.Document.DocumentXml != null) && (_initComment != PageCommentTextBox.Text))) {
				// The new comment is written before the check, so the server checks the edited
				// XML. ruleChecked reverts the comment if the check fails.
				_pageControl.Document.DocumentXml.GetPageInformation(_pageControl.Id).Comment = PageCommentTextBox.Text;
				var checker = new ServerRuleChecker(_pageControl.Document.DocumentXml, null, false);
				checker.RuleChecked += new System.EventHandler<Torlatix.WelleLia.WebStations.Verification.RequestCompletedEventArgs>(this.ruleChecked);
				checker.CheckRules();
			}
			 else {
				PageAttachmentDialog.UpdateAttachments();
			}
		}

		private void ruleChecked (object sender, Torlatix.WelleLia.WebStations.Verification.RequestCompletedEventArgs e)
		{
			if (e.IsSuccessful) {
				PageAttachmentDialog.UpdateAttachments();
			}
			 else {
				// A failed rule check restores the loaded comment, hides the waiting window and
				// shows the error, leaving the dialog open.
				_pageControl.Document.DocumentXml.GetPageInformation(_pageControl.Id).Comment = _initComment;
				App.HideWaitingWindow();
				var infoDialog1 = new InformationChildWindow(e.Error.Message);
				infoDialog1.Show();
			}
		}

		private void attachmentUpdated (object sender, Torlatix.WelleLia.WebStations.Verification.RequestCompletedEventArgs e)
		{
			// Ends the save chain. The dialog closes with true only after the attachment update
			// succeeds, and on failure it stays open with the error shown.
			App.HideWaitingWindow();
			if (e.IsSuccessful) {
				DialogResult = true;
			}
			 else {
				var infoDialog2 = new InformationChildWindow(e.Error.Message);
				infoDialog2.Show();
			}
		}
	}
}
