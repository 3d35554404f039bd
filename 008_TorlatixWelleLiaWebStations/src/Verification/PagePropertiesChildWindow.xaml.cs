/*
 * Shows the properties of one page and lets the user edit its comment. The constructor finds the
 * page and the document's position; loading the window then requests the document's properties
 * from the server and loads the page's attachments. When the properties arrive, the fields are
 * filled in. OK saves a changed comment through a server rule check and then updates the
 * attachments, and attachmentUpdated closes the dialog. Cancel puts the original comment back.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using Torlatix.WelleLia.WebStations.Verification.Resources;
using Torlatix.WelleLia.WebStations.TaskView;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class PagePropertiesChildWindow : ChildWindow
	{
		PageControl _pageControl;
		int _documentIndex;
		Page2 _pageInfo;
        string _initComment;

		public PagePropertiesChildWindow( int documentId, int pageId )
		{
            this.InitializeComponent();
            this.Loaded += new RoutedEventHandler( windowLoaded );

			_pageControl = null;
			_documentIndex = 0;
			foreach( DocumentControl d in App.DocumentControls ) {
				// The counter is raised before the id check, so the position is 1-based: the third
				// document gives 3. If no document matches, _pageControl stays null.
				_documentIndex++;
				if( d.Id == documentId ) {
					foreach( PageControl p in d.Pages ) {
						if( p.Id == pageId ) {
							_pageControl = p;
						}
					}
					// The loop stops after the matching document even if none of its pages
					// matched. If several pages share the id, the last one is kept.
					break;
				}
			}
		}

        void windowLoaded( object sender, RoutedEventArgs e )
		{
			// The controls stay disabled until the properties arrive, so OK cannot save before
			// _pageInfo is filled.
			OkButton.IsEnabled = false;
			TabControl.IsEnabled = false;
			// attachmentUpdated is the last step of the save path and decides the DialogResult.
			PageAttachmentDialog.AttachmentUpdated += new EventHandler<RequestCompletedEventArgs>( attachmentUpdated );
            AsyncApplicationServer service = new AsyncApplicationServer();
            service.DocumentPropertiesReceived += new EventHandler<TaskView.ResultReceivedEventArgs<Document2>>( pageDocumentPropertiesReceived );
			service.ExecuteGetDocumentProperties( _pageControl.Document.Id );
			PageAttachmentDialog.Init( _pageControl.Id );
			PageAttachmentDialog.LoadAttachments();
		}

		void pageDocumentPropertiesReceived( object sender, TaskView.ResultReceivedEventArgs<Document2> e )
		{
			// If the properties request fails, the dialog closes with false.
			if( !e.IsSuccessful ) {
				DialogResult = false;
				return;
			}

			OkButton.IsEnabled = true;
			TabControl.IsEnabled = true;

			Document2 document = e.Result;
			// An empty Page2 is the fallback when no page in the result has this id, so
			// fillPageProperties still has an object to read.
			_pageInfo = new Page2();
			foreach( Page2 p in document.Pages ) {
                if( p.Id != _pageControl.Id )
                    continue; //not in this page 
				_pageInfo = p;
				break;
			}

			fillPageProperties();
		}

		void fillPageProperties()
		{
			// PageIndex is shifted by one for display: index 0 appears as page 1.
			Title = String.Format( StrRes.PagePropertiesTitle, _pageInfo.PageIndex + 1, _pageControl.DisplaySectionName );
			PageIdTextBlock.Text = _pageControl.Id.ToString();
			DocumentIndexTextBlock.Text = _documentIndex.ToString();
			PageSourceTextBlock.Text = _pageInfo.SourceDetails + _pageInfo.SourceFileName;

			PageAnalyzedTextBlock.Text = ( _pageInfo.Flags & 0x100 ) != 0/*PGF_ANALYSED*/? StrRes.Yes : StrRes.No;
			PageRecognizedTextBlock.Text = ( _pageInfo.Flags & 0x200 ) != 0/*PGF_RECOGNISED*/? StrRes.Yes : StrRes.No;
			// A page counts as verified when no symbols are left for verification.
			PageVerifiedTextBlock.Text = _pageInfo.VerificationSymbols == 0 ? StrRes.Yes : StrRes.No;

			SymbolsRecognizedTextBlock.Text = _pageInfo.TotalSymbols.ToString();
			SymbolsUncertainTextBlock.Text = _pageInfo.UncertainSymbols.ToString();
			ForVerificationTextBlock.Text = _pageInfo.VerificationSymbols.ToString();
            
            if (_pageControl.Document.DocumentXml != null)
            {
                PageCommentTextBox.Text = _pageControl.Document.DocumentXml.GetPageInformation(_pageControl.Id).Comment;
                // _initComment is set only when DocumentXml exists. Cancel and save rely on it
                // staying null otherwise.
                _initComment = PageCommentTextBox.Text;
            }
            else
                PageCommentTextBox.Text = _pageInfo.Comment != null ? _pageInfo.Comment : "";
		}

		void okButtonClicked( object sender, RoutedEventArgs e )
		{
            saveUserChanges();
		}

		void cancelButtonClicked( object sender, RoutedEventArgs e )
		{
            if (_initComment != null)
                _pageControl.Document.DocumentXml.GetPageInformation(_pageControl.Id).Comment = _initComment;
			DialogResult = false;
		}

        void saveUserChanges()
        {
            //Save user changes
            App.ShowWaitingWindow(StrRes.SavingChanges);

            // The rule check runs only when DocumentXml exists and the comment changed. Otherwise
            // the save goes straight to the attachment update.
            if (_pageControl.Document.DocumentXml != null && _initComment != PageCommentTextBox.Text)
            {
                // The new comment goes into the XML before the rule check, and ruleChecked reverts
                // it if the check fails.
                _pageControl.Document.DocumentXml.GetPageInformation(_pageControl.Id).Comment = PageCommentTextBox.Text;
                //save the new comments
                ServerRuleChecker serverRuleChecker = new ServerRuleChecker(_pageControl.Document.DocumentXml, null, false);
                serverRuleChecker.RuleChecked+=new EventHandler<RequestCompletedEventArgs>(ruleChecked);
                serverRuleChecker.CheckRules();
            }
            else
		        PageAttachmentDialog.UpdateAttachments();
        }

        void ruleChecked(object sender, RequestCompletedEventArgs e)
        {
            // On failure the comment is reverted and the error is shown, while the dialog stays
            // open.
            if (e.IsSuccessful == false)
            {
                _pageControl.Document.DocumentXml.GetPageInformation(_pageControl.Id).Comment = _initComment;
                App.HideWaitingWindow();
                InformationChildWindow win = new InformationChildWindow(e.Error.Message);
                win.Show();
            }
            else
                PageAttachmentDialog.UpdateAttachments();
        }

        void attachmentUpdated(object sender, RequestCompletedEventArgs e)
        {
            // The waiting window is hidden in both outcomes. Only success closes the dialog.
            App.HideWaitingWindow();
			if( e.IsSuccessful ) {
				DialogResult = true;
			} else {
				InformationChildWindow win = new InformationChildWindow( e.Error.Message );
				win.Show();
			}
        }
	}
}
