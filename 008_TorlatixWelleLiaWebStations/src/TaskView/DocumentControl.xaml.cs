/*
 * A XAML user control that shows one verification document as a strip of page thumbnails, with its
 * template name, error counts and selection state. The page-editing methods keep the ordered page
 * list and PageThumbnailPanel.Children in step. They move pages into or out of the thumbnail
 * page's DeletedPages, enable the left insert point on the first page only, and usually mark the
 * document changed. Setting ChangedTemplateId starts an asynchronous chain: template XML, invoice
 * settings, localization, then form layout. Each step reads from isolated storage first or asks
 * the file service, and the chain ends by adding the assembled template body to the thumbnail
 * page's templates. Mouse handlers pass selection and activation to the thumbnail page's
 * presenter.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media.Animation;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.Verification;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using Torlatix.WelleLia.WebStations.Verification.Resources;
using System.IO.IsolatedStorage;
using System.IO;
using System.Threading;
using System.Windows.Controls.Primitives;
using Torlatix.WelleLia.WebStations.TaskView;
using Torlatix.WelleLia.WebStations.Verification;
using System.Windows.Media.Imaging;
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.TaskView
{
	public partial class DocumentControl : UserControl
	{
		#region Construction

		/// <summary>
		/// Keeps a reference to the caller's page list and points every page's Document back at
		/// this control. The thumbnail panel is not filled here; ShowControl or CreateNewDocument
		/// does that.
		/// </summary>
		public DocumentControl( int id, List<PageControl> pages, ThumbnailPage thumbnailPage )
		{
			InitializeComponent();
			FocusBorder.Style = App.GetXamlStyle( "NormalDocumentBorderStyle" );
			_id = id;

			Assertions.ArgumentNotNull( pages != null );
			_pages = pages;
				foreach( PageControl page in _pages ) {
					page.Document = this;
				}

			Assertions.ArgumentNotNull( thumbnailPage != null );
			_thumbnailPage = thumbnailPage;

			MouseLeftButtonDown += documentClicked;
			// Passing true for handledEventsToo makes the handler run even when the check box
			// itself marks the mouse-up event as handled.
			SelectionCheckBox.AddHandler( MouseLeftButtonUpEvent, new MouseButtonEventHandler( selectionCheckBoxClicked ), true );

			// The double-click handler is attached to the app-wide ControlTreeRoot, so it is added
			// on Loaded and removed on Unloaded. Without this, unloaded documents would keep
			// receiving double clicks.
			Loaded += documentControlLoaded;
			Unloaded += documentControlUnloaded;
		}

		#endregion

		#region Properties

		public int Id
		{
			get { return _id; }
		}

		/// <summary>
		/// Always 0, whatever the document or template version.
		/// </summary>
		public int Version
		{
			get { return 0; }
		}

		/// <summary>
		/// A pending template change (0 or above) takes priority over the document header's
		/// template; with neither, the result is 0. Example: _changedTemplateId -1 and header 7
		/// gives 7; _changedTemplateId 3 gives 3.
		/// </summary>
		public int CurrentTemplateId
		{ 
			get 
			{
				if( _changedTemplateId >= 0 )
					return _changedTemplateId;

				return _documentXml != null ? _documentXml.Header.TemplateId : 0;
			}
		}

		/// <summary>
		/// Returns true when a change is pending, when there is no document, or when the header
		/// template is not among the known templates. Otherwise it compares versions: header
		/// version 2 with latest version 3 gives false.
		/// </summary>
		public bool IsLastTemplateVersion
		{
			get
			{
				if( _changedTemplateId >= 0 )
					return true;

				if( _documentXml != null && _thumbnailPage.Templates.TemplateIds.Contains( _documentXml.Header.TemplateId ) )
					return _thumbnailPage.Templates.GetTemplateLatestVersion( _documentXml.Header.TemplateId ) == _documentXml.Header.TemplateVersion;

				return true;
			}
		}

		public int ChangedTemplateId
		{
			get { return _changedTemplateId; }

			// Choosing the document's own header template becomes -1 ("no pending change"), so
			// switching back to the original template clears the change. Only a real change bumps
			// _templateLoadGeneration, which makes callbacks from earlier loads ignore their
			// results.
			set
			{
				int changedId = value;
				if( _documentXml != null && _documentXml.Header.TemplateId == changedId ) {
					changedId = -1;
				}

				if( _changedTemplateId != changedId ) {

					_changedTemplateId = changedId;
					_templateLoadGeneration++;

					// && binds tighter than ||, so the last term reads (IsUnprocessed &&
					// _changedTemplateId < 0): an unprocessed document counts as unprocessed only
					// while no other template is chosen.
					bool isUnprocessed = _documentXml == null || _changedTemplateId == 0 || _documentXml.IsUnprocessed && _changedTemplateId < 0;
					TemplateNameTextBlock.Text = isUnprocessed ? StrRes.UnprocessedTemplate : _thumbnailPage.Templates.GetTemplateName( CurrentTemplateId ) + getNewerVersionSuffix();
					setTemplateNameStyle();

					// Set to true even when the value reverts to -1. The body is fetched only if
					// it is not already cached; loadCurrentTemplate does nothing for ids of 0 or
					// below.
					IsChanged = true;
					if( _thumbnailPage.Templates.GetTemplateBody( _changedTemplateId ) == null )
						loadCurrentTemplate();
				}
			}
		}

		public VerificationDocument DocumentXml
		{
			get { return _documentXml; }
			// fillPageInformations and createDocumentErrors read members of _documentXml without a
			// null check, so a document is required here.
			set
			{
				_documentXml = value;
				fillPageInformations();
				createDocumentErrors();
				updateErrorCount();
			}
		}

		public bool IsEmpty
		{
			get { return _pages.IsEmpty(); }
		}

		/// <summary>
		/// First and Last throw on an empty list, so callers should check IsEmpty first.
		/// </summary>
		public PageControl FirstPage
		{
			get { return _pages.First(); }
		}

		public PageControl LastPage
		{
			get { return _pages.Last(); }
		}

		/// <summary>
		/// Returns the live list. Changes made through it bypass the thumbnail panel and the
		/// insert-point updates.
		/// </summary>
		public ICollection<PageControl> Pages
		{
			get { return _pages; }
		}

		public void GroupPagesIntoSection( List<PageControl> pages )
		{
			_thumbnailPage.GroupPagesIntoSection( pages );
		}

		public bool IsChanged
		{
			get { return _isChanged; }
			// While changed, the underlying document is marked editor-forbidden, and the template
			// name loses its underline and hand cursor so it no longer looks clickable.
			set
			{
				_isChanged = value;

				ChangedTextBlock.Visibility = _isChanged ? Visibility.Visible : System.Windows.Visibility.Collapsed;
				setTemplateNameStyle();

				if( _documentXml != null ) {
					_documentXml.IsDocumentEditorForbidden = _isChanged;
				}
			}
		}

		public TaskElementState State
		{
			get { return _state; }
			set
			{
				// Setting the same value does nothing, so styles are not reapplied. Active and
				// Selected are flags, and their combination has its own style; any other value
				// trips the assertion.
				if( _state != value ) {
					_state = value;

					switch( _state ) {
						case TaskElementState.Normal:
							FocusBorder.Style = App.GetXamlStyle( "NormalDocumentBorderStyle" );
							SelectionCheckBox.IsChecked = false;

							setTitleStyle( false );
							break;

						case TaskElementState.Active:
							FocusBorder.Style = App.GetXamlStyle( "ActiveDocumentBorderStyle" );
							SelectionCheckBox.IsChecked = true;

							setTitleStyle( true );
							break;

						case TaskElementState.Selected:
							FocusBorder.Style = App.GetXamlStyle( "SelectedDocumentBorderStyle" );
							SelectionCheckBox.IsChecked = true;

							setTitleStyle( true );
							break;

						case TaskElementState.Active | TaskElementState.Selected:
							FocusBorder.Style = App.GetXamlStyle( "ActiveSelectedDocumentBorderStyle" );
							SelectionCheckBox.IsChecked = true;

							setTitleStyle( true );
							break;

						default:
							Assertions.ArgumentValid( false );
							break;
					}
				}
			}
		}

		public bool HasAssemblingErrors
		{
			get
			{
				return _documentXml != null && _documentXml.AssemblingErrors != null && _documentXml.AssemblingErrors.HasErrors;
			}
		}

		#endregion

		#region Methods

		/// <summary>
		/// Requires DocumentXml to be set. The name is taken from the header template, not
		/// CurrentTemplateId, so a pending change is not shown here. Thumbnails are rebuilt last,
		/// which regenerates every page image.
		/// </summary>
		public void ShowControl()
		{
			UpdateDocumentIndex();
			TemplateNameTextBlock.Text = _documentXml.IsUnprocessed ? StrRes.UnprocessedTemplate : _thumbnailPage.Templates.GetTemplateName( _documentXml.Header.TemplateId ) + getNewerVersionSuffix();
			ToolTipTextBlock.Text = StrRes.OpenDocument;
			setTitleStyle( false );
			setTemplateNameStyle();
			createDocumentErrors();
			createPageThumbnails();
		}

		/// <summary>
		/// Applies the state's Deselect transition to the document and to each of its pages.
		/// </summary>
		public void DeselectAll()
		{
			State = State.Deselect();
			foreach( PageControl page in _pages ) {
				page.State = page.State.Deselect();
			}
		}

		/// <summary>
		/// Mirrors the presenter's SelectedPages. The document counts as selected if at least one
		/// of its pages is: with pages 1–3 and only page 2 selected, page 2 gets Select, pages 1
		/// and 3 get Deselect, and the document gets Select.
		/// </summary>
		public void UpdateSelection()
		{
			bool wasSelected = false;
			foreach( PageControl page in _pages ) {
				if( _thumbnailPage.Presenter.SelectedPages.Contains( page ) ) {
					page.State = page.State.Select();
					wasSelected = true;
				} else {
					page.State = page.State.Deselect();
				}
			}

			if( wasSelected ) {
				State = State.Select();
			} else {
				State = State.Deselect();
			}
		}

		public PageControl FindAdjacentPage( PageControl page, bool toRight )
		{
			Assertions.ArgumentNotNull( page != null );

			int pageIndex = _pages.IndexOf( page );
			Assertions.ArgumentValid( pageIndex != -1 );

			// Stepping past either end returns null. Example: index 0 with toRight false gives -1,
			// so the result is null.
			pageIndex = pageIndex + ( toRight ? 1 : -1 );
			if( pageIndex < 0 || pageIndex >= _pages.Count )
				return null;

			return _pages[pageIndex];
		}

		/// <summary>
		/// Walks the pages in order using the column the WrapPanel assigned during layout. A later
		/// page in column 0 means the row wrapped, so the previous page is the end of the first
		/// row. Example: columns 0,1,2,0,1 with columnToFind 4 stops at i=3 and returns pages[2].
		/// Needs at least one page.
		/// </summary>
		public PageControl FindColumnInFirstRow( int columnToFind )
		{
			if( columnToFind == 0 ) {
				return _pages[0];
			}

			for( int i = 1; i < _pages.Count; i++ ) {
				int column = WrapPanel.GetChildColumn( _pages[i] );

				// Column found
				if( column == columnToFind ) {
					return _pages[i];
				}

				// It's the next row - return previous page as last from first row
				if( column == 0 ) {
					return _pages[ i - 1 ];
				}
			}

			// No wrap and no match means everything is on one row, so the last page is the
			// nearest.
			return LastPage;
		}

		/// <summary>
		/// Walks backwards and stops at the first page of the last row. Example: columns 0,1,2,0,1
		/// with columnToFind 2 checks i=4 (column 1), then i=3 (column 0), breaks, and returns
		/// LastPage.
		/// </summary>
		public PageControl FindColumnInLastRow( int columnToFind )
		{
			for( int i = _pages.Count - 1; i >= 0; i-- ) {
				int column = WrapPanel.GetChildColumn( _pages[i] );

				// Column found
				if( column == columnToFind ) {
					return _pages[i];
				}

				if( column == 0 ) {
					break;
				}
			}

			return LastPage;
		}

		public void DeletePage( PageControl page )
		{
			// The removal happens inside the assertion call; the page must belong to this
			// document.
			Assertions.ArgumentValid( _pages.Remove( page ) );
			PageThumbnailPanel.Children.Remove( page );
			page.Document = null;

			// The page is parked in DeletedPages; insertPage, AddPage and AddPages take it back
			// out if it is reused.
			_thumbnailPage.DeletedPages.Add( page );

			if( !_pages.IsEmpty() ) {
				// The old first page may be the one removed, so the new first page takes over the
				// left insert point.
				_pages[0].IsLeftInsertPointEnabled = true;
			}

			IsChanged = true;
		}

		/// <summary>
		/// Unlike DeletePage, this does not set IsChanged.
		/// </summary>
		public void DeleteAllPages()
		{
			foreach( var page in _pages ) {
				page.Document = null;
				_thumbnailPage.DeletedPages.Add( page );
			}

			PageThumbnailPanel.Children.Clear();
			_pages.Clear();
		}

		/// <summary>
		/// An undo operation is recorded for each page before it is inserted. Each captures the
		/// document's and the page's earlier IsChanged so undo can restore them.
		/// </summary>
		public void InsertPages( IEnumerable<PageControl> pagesToInsert, PageControl placeToInsert, bool shouldInsertAfter, List<IUndoablePageOperation> operations )
		{
			int insertIndex = _pages.IndexOf( placeToInsert );
			Assertions.ArgumentValid( insertIndex != -1 );
			if( shouldInsertAfter ) {
				insertIndex++;
			}

			foreach( PageControl pageToInsert in pagesToInsert ) {
				operations.Add( new InsertPageOperation( pageToInsert, this, insertIndex, placeToInsert, IsChanged, pageToInsert.IsChanged ) );
				insertPage( pageToInsert, insertIndex );
				pageToInsert.IsChanged = true;
				// Advancing the index keeps the inserted pages in their given order. Example:
				// placeToInsert at index 2 with shouldInsertAfter puts A at 3 and B at 4.
				insertIndex++;
			}

			updateInsertPoints();
			IsChanged = true;
		}

		public int IndexOfPage( PageControl page )
		{
			return _pages.IndexOf( page );
		}

		/// <summary>
		/// Records no undo operation and leaves IsChanged untouched.
		/// </summary>
		public void InsertPage( PageControl pageToInsert, int insertIndex )
		{
			insertPage( pageToInsert, insertIndex );
			updateInsertPoints();
		}

		public List<PageControl> DeletePagesAfter( PageControl breakPage )
		{
			int index = _pages.IndexOf( breakPage );
			Assertions.ArgumentValid( index != -1 );

			List<PageControl> pagesDeleted = new List<PageControl>();
			// Removing from the end keeps lower indices valid, and inserting at position 0 keeps
			// the returned list in the original order. Example: P0..P4 with break page P1 returns
			// [P2, P3, P4].
			for( int i = _pages.Count - 1; i > index; i-- ) {
				PageControl page = _pages[i];
				pagesDeleted.Insert( 0, page );

				_pages.RemoveAt( i );
				PageThumbnailPanel.Children.Remove( page );
				// These pages are not added to DeletedPages; the caller gets them back instead.
				page.Document = null;
			}

			IsChanged = true;
			return pagesDeleted;
		}

		/// <summary>
		/// Appends to the end. Each page leaves DeletedPages and is re-parented to this document;
		/// IsChanged is not set.
		/// </summary>
		public void AddPages( IEnumerable<PageControl> pages )
		{
			foreach( PageControl page in pages ) {
				page.Document = this;
				PageThumbnailPanel.Children.Add( page );
				_thumbnailPage.DeletedPages.Remove( page );
			}
			_pages.AddRange( pages );

			updateInsertPoints();
		}

		public void AddPage( PageControl page )
		{
			Assertions.ArgumentNotNull( page != null );

			page.Document = this;
			_pages.Add( page );
			PageThumbnailPanel.Children.Add( page );
			_thumbnailPage.DeletedPages.Remove( page );

			updateInsertPoints();
		}

		/// <summary>
		/// Id 0 marks a document with no stored id; rightButtonClicked shows the properties menu
		/// only for a nonzero id. With no DocumentXml, setting ChangedTemplateId shows the
		/// unprocessed-template text, sets IsChanged, and starts the template load for a positive
		/// id.
		/// </summary>
		public static DocumentControl CreateNewDocument( int templateId, List<PageControl> pages, ThumbnailPage thumbnailPage )
		{
			DocumentControl document = new DocumentControl( 0, pages, thumbnailPage );
			document._changedTemplateId = -1;
			document.ChangedTemplateId = templateId;
			document.PageThumbnailPanel.Children.Clear();

			for( int i = 0; i < document._pages.Count; i++ ) {
				document._pages[i].IsLeftInsertPointEnabled = ( i == 0 );
				document.PageThumbnailPanel.Children.Add( document._pages[i] );
			}

			return document;
		}

		public void UpdateDocumentIndex()
		{
			int index = _thumbnailPage.DocumentControls.IndexOf( this );
			// Shows a one-based position. A document missing from DocumentControls gets -1, which
			// displays as 0.
			IndexTextBlock.Text = String.Format( StrRes.DocumentIndexFormat, index + 1 );
		}

		/// <summary>
		/// Rebinding to another thumbnail page resets the document and its pages to Normal and
		/// clears the in-editor flag.
		/// </summary>
		public void UpdateThumbnailPage( ThumbnailPage thumbnailPage )
		{
			Assertions.ArgumentNotNull( thumbnailPage != null );
			_thumbnailPage = thumbnailPage;

			State = TaskElementState.Normal;
			_isInEditor = false;

			foreach( PageControl page in _pages ) {
				page.UpdateThumbnailPage( _thumbnailPage );
				page.State = TaskElementState.Normal;
			}
		}

		#endregion

		#region Properties

		public ThumbnailPage ThumbnailPage
		{
			get { return _thumbnailPage; }
		}

		#endregion

		#region Event handlers

		private void documentControlLoaded( object sender, RoutedEventArgs e )
		{
			App.ControlTreeRoot.MouseLeftButtonDoubleClick += documentDoubleClicked;
			MouseRightButtonDown += rightButtonClicked;
		}

		private void documentControlUnloaded( object sender, RoutedEventArgs e )
		{
			App.ControlTreeRoot.MouseLeftButtonDoubleClick -= documentDoubleClicked;
			MouseRightButtonDown -= rightButtonClicked;
		}

		#endregion

		#region Private stuff

		/// <summary>
		/// The text is rebuilt from scratch on every call. Key-field mismatches alone give the
		/// mismatch message; other assembling errors alone give the expected section order; both
		/// give the order, a line break, then the mismatch message. An unknown error type trips the
		/// assertion.
		/// </summary>
		private void createDocumentErrors()
		{
			AssemblingErrorsTextBlock.Text = String.Empty;
			AssemblingErrorsTextBlock.Visibility = Visibility.Collapsed;
			bool hasErrors = false;

			if( _documentXml.IsUnprocessed == false && _documentXml.AssemblingErrors != null && _documentXml.AssemblingErrors.HasErrors ) {

				bool hasKeyFieldMismatch = false;
				bool hasOtherAssemblingErrors = false;
				foreach( AssemblingError assemblingError in _documentXml.AssemblingErrors ) {

					switch( assemblingError.Type ) {
						case AssemblingErrorType.KeyFieldMismatch:
							hasKeyFieldMismatch = true;
							break;

						case AssemblingErrorType.RequiredItemNotFound:
						case AssemblingErrorType.RubbishItemFound:
						case AssemblingErrorType.RuleError:
							hasOtherAssemblingErrors = true;
							break;

						default:
							Assertions.ArgumentValid( false );
							break;
					}
				}

				if( hasKeyFieldMismatch && hasOtherAssemblingErrors ) {
					AssemblingErrorsTextBlock.Text += createRightPageOrder();
					AssemblingErrorsTextBlock.Text += Environment.NewLine;
					AssemblingErrorsTextBlock.Text += StrRes.KeyFieldMismatch;
				} else if( hasKeyFieldMismatch ) {
					AssemblingErrorsTextBlock.Text += StrRes.KeyFieldMismatch;
				} else {
					AssemblingErrorsTextBlock.Text += createRightPageOrder();
				}

				hasErrors = hasKeyFieldMismatch || hasOtherAssemblingErrors;
			}

			// Processing errors and warnings are each added on a new line. Warnings also make the
			// block visible.
			if( String.IsNullOrEmpty( _documentXml.Header.ProcessingErrors ) == false ) {
				hasErrors = true;
				AssemblingErrorsTextBlock.Text += Environment.NewLine + _documentXml.Header.ProcessingErrors;
			}

			if( String.IsNullOrEmpty( _documentXml.Header.ProcessingWarnings ) == false ) {
				hasErrors = true;
				AssemblingErrorsTextBlock.Text += Environment.NewLine + _documentXml.Header.ProcessingWarnings;
			}

			AssemblingErrorsTextBlock.Visibility = hasErrors ? Visibility.Visible : Visibility.Collapsed;
		}

		/// <summary>
		/// Example: sections A and B with min 0 and max 2 gives the section-order prefix, then A
		/// and B joined by the separator, then the interval text for 0 and 2. A max of 1 always
		/// uses the single-annex text; equal min and max, such as 3 and 3, uses the fixed-count
		/// text.
		/// </summary>
		string createRightPageOrder()
		{
			string errorMessage = StrRes.CorrectSectionOrder;
			errorMessage += String.Join( StrRes.SectionNameSeparator, _documentXml.Template.Sections.Select( section => section.Name ) );

			if( _documentXml.Template.MaxAnnexCount == 1 ) {
				errorMessage += StrRes.OneAnnex;
			} else if( _documentXml.Template.MinAnnexCount == _documentXml.Template.MaxAnnexCount ) {
				errorMessage += String.Format( StrRes.SeveralAnnexes, _documentXml.Template.MinAnnexCount );
			} else {
				errorMessage += String.Format( StrRes.IntervalOfAnnexes, _documentXml.Template.MinAnnexCount, _documentXml.Template.MaxAnnexCount );
			}

			return errorMessage;
		}

		/// <summary>
		/// Refills the panel in list order, regenerates each image, and enables the left insert
		/// point only on the first page.
		/// </summary>
		private void createPageThumbnails()
		{
			PageThumbnailPanel.Children.Clear();

			for( int i = 0; i < _pages.Count; i++ ) {
				_pages[i].IsLeftInsertPointEnabled = ( i == 0 );
				_pages[i].CreateThumbnailImage();
				PageThumbnailPanel.Children.Add( _pages[i] );
			}
		}

		private void documentClicked( object sender, MouseButtonEventArgs e )
		{
			// The checks run in order, and each returns early. A click during splitting only ends
			// splitting mode; Shift extends the selection from the active page to this document's
			// last page; Control toggles the document in the selection.
			if( _thumbnailPage.Presenter.IsSplittingDocuments ) {
				_thumbnailPage.Presenter.IsSplittingDocuments = false;
				return;
			}

			if( Keyboard.Modifiers.HasAllKeys( ModifierKeys.Shift ) ) {
				_thumbnailPage.Presenter.SetSelectionFromActivePageTo( LastPage );
				return;
			}

			if( Keyboard.Modifiers.HasAllKeys( ModifierKeys.Control ) ) {
				if( SelectionCheckBox.IsChecked == false ) {
					_thumbnailPage.Presenter.AddDocumentToSelectionAndMakeActive( this );
					return;
				}
				else {
					if ( _thumbnailPage.Presenter.DeselectDocument( this ) ) {
						return;
					}
					else {
						// The presenter refused the deselection, so the check box is set back to
						// checked.
						SelectionCheckBox.IsChecked = true;
						return;
					}
				}
			}

			// A plain click makes the document's first page active.
			_thumbnailPage.Presenter.MakeFirstPageOfDocumentActive( this );
		}

		private void openThisDocument()
		{
			// The editor does not open while changes are pending; IsChanged also marks the
			// document editor-forbidden. The last document id and focus mode are stored before the
			// editor opens.
			if( !_isChanged ) {
				TemplateToolTip.IsOpen = false;

				_isInEditor = true;
				App.LastDocumentId = _id;
				App.InitialFocusMode = OpenDocumentMode.FocusFirstField;

				App.OpenDocumentEditor( _documentXml.Information.DocumentId );
			}
		}

		private void documentDoubleClicked( object sender, MouseButtonEventArgs e )
		{
			// The handler sits on the app root and fires for double clicks anywhere, so only
			// clicks inside this control open the document.
			if( VisualRootHelper.IsDescendant( this, e.OriginalSource as FrameworkElement ) ) {
				openThisDocument();
			}
		}

		private void editorClicked( object sender, MouseButtonEventArgs e )
		{
			openThisDocument();
		}

		private void templateComboDropDownOpened( object sender, EventArgs e )
		{
			if( _thumbnailPage.Presenter.ActiveDocument != this ) {
				_thumbnailPage.Presenter.MakeFirstPageOfDocumentActive( this );
			}
		}

		/// <summary>
		/// The page must not already be in this document. Insert points are not refreshed here;
		/// callers do that after inserting.
		/// </summary>
		private void insertPage( PageControl page, int index )
		{
			Assertions.ArgumentValid( !_pages.Contains( page ) );

			page.Document = this;
			_thumbnailPage.DeletedPages.Remove( page );
			_pages.Insert( index, page );
			PageThumbnailPanel.Children.Insert( index, page );
		}

		private void updateInsertPoints()
		{
			for( int i = 0; i < _pages.Count; i++ ) {
				_pages[i].IsLeftInsertPointEnabled = ( i == 0 );
			}
		}

		private void fillPageInformations()
		{
			foreach( PageControl page in _pages ) {
				// Each page gets its information by page id. The key-field state is the same for
				// all pages because it comes from the document-level flag, and it is left alone
				// when AssemblingErrors is null.
				page.FillPageInformation( _documentXml.GetPageInformation( page.Id ) );

				if( _documentXml.AssemblingErrors != null ) {
					page.PageKeyFieldState = _documentXml.AssemblingErrors.HasKeyFieldMismatch ?
						PageKeyFieldState.Incorrect : PageKeyFieldState.Correct;
				}
			}
		}

		private void setTemplateNameStyle()
		{
			TemplateNameTextBlock.TextDecorations = _isChanged ? null : TextDecorations.Underline;
			TemplateNameTextBlock.Cursor = _isChanged ? Cursors.Arrow : Cursors.Hand;
		}

		/// <summary>
		/// The error-count text colours and each page's text colours switch together with the title
		/// styles.
		/// </summary>
		private void setTitleStyle( bool isSelected )
		{
			IndexTextBlock.Style = App.GetXamlStyle( isSelected ? "SelectedTitleStyle" : "NormalTitleStyle" );
			TemplateNameTextBlock.Style = App.GetXamlStyle( isSelected ? "SelectedTitleStyle" : "NormalTitleStyle" );
			ChangedTextBlock.Style = App.GetXamlStyle( isSelected ? "SelectedTitleStyle" : "NormalTitleStyle" );

			AssemblingErrorsTextBlock.Foreground = App.GetXamlBrush( isSelected ? "IncorrectSelectedKeyField" : "IncorrectKeyField" );
			AssemblingErrorTextBlock.Foreground = App.GetXamlBrush( isSelected ? "SelectedErrorCount" : "NormalErrorCount" );
			RuleErrorTextBlock.Foreground = App.GetXamlBrush( isSelected ? "SelectedErrorCount" : "NormalErrorCount" );
			FormatErrorTextBlock.Foreground = App.GetXamlBrush( isSelected ? "SelectedErrorCount" : "NormalErrorCount" );
			UncertaintyTextBlock.Foreground = App.GetXamlBrush( isSelected ? "SelectedErrorCount" : "NormalErrorCount" );

			foreach( PageControl page in _pages ) {
				page.SetTextForeground( isSelected );
			}
		}

		private void selectionCheckBoxClicked(object sender, MouseButtonEventArgs e)
		{
			// Checked adds the document to the selection and makes it active. Unchecked asks the
			// presenter to deselect it, and if the presenter refuses, the check box is set back to
			// checked.
			if (this.SelectionCheckBox.IsChecked == true)
			{
				_thumbnailPage.Presenter.AddDocumentToSelectionAndMakeActive(this);
			}
			else
			{
				if (_thumbnailPage.Presenter.DeselectDocument(this))
				{
					return;
				}
				else
				{
					this.SelectionCheckBox.IsChecked = true;
					return;
				}
			}
		}

		private void templateToolTipOpened( object sender, RoutedEventArgs e )
		{
			// No template tooltip is shown while this document is open in the editor.
			if( _isInEditor ) {
				TemplateToolTip.IsOpen = false;
			}
		}

		/// <summary>
		/// First step of the template chain. The waiting window shown here is hidden in
		/// templateLoaded or in the stale-generation branch. A cache hit calls templateLoaded
		/// synchronously with a null sender and no generation check.
		/// </summary>
		private void loadCurrentTemplate()
		{
			if( _changedTemplateId <= 0 )
				return;

			App.ShowWaitingWindow( StrRes.LoadingTemplate );

			XDocument loadedXml = loadTemplateXmlFromIsolatedStorage( NonLocalizedStrings.TemplateDirectory );
			if( loadedXml != null ) {
				templateLoaded( null, new XmlFileLoadedEventArgs( loadedXml, null ) );
			} else {
				FileServiceRequestArguments arguments = FileServiceRequestArguments.CreateForLoadTemplate( App.GeneralInformation.FileServiceUri, App.GeneralInformation.SessionId,
					App.GeneralInformation.ProjectId, App.GeneralInformation.BatchId, _changedTemplateId, _thumbnailPage.Templates.GetTemplateLatestVersion( _changedTemplateId ) );
				FileServiceRequest request = new FileServiceRequest( arguments );
				int generation = _templateLoadGeneration;
				request.TemplateLoaded += ( s, args ) => {
					// The generation was captured at request time; a response after another
					// template change only closes the waiting window.
					if( generation == _templateLoadGeneration )
						templateLoaded( s, args );
					else
						App.HideWaitingWindow();
				};
				request.DoRequest();
			}
		}

		/// <summary>
		/// The path is root, then database guid, then a name built from project, template id and
		/// latest version, so a new version gets a new file. Localization and form layout use the
		/// same name under their own roots. Any exception is logged and returns null, which falls
		/// back to the file service.
		/// </summary>
		private XDocument loadTemplateXmlFromIsolatedStorage( string rootDir )
		{
			try {
				using( var isolatedStorage = IsolatedStorageFile.GetUserStoreForApplication() ) {
					string templateDir = combinePath( rootDir, App.GeneralInformation.DatabaseGuid.ToString(),
						String.Format( NonLocalizedStrings.TemplateNameFormat, App.GeneralInformation.ProjectId, _changedTemplateId, _thumbnailPage.Templates.GetTemplateLatestVersion( _changedTemplateId ) ) );

					if( isolatedStorage.FileExists( templateDir ) == false ) {
						return null;
					}

					using( var fileStream = isolatedStorage.OpenFile( templateDir, FileMode.Open, FileAccess.Read ) ) {
						using( var fileReader = new StreamReader( fileStream ) ) {
							return XDocument.Load( fileReader );
						}
					}
				}
			} catch( Exception ex ) {
				ApplicationLogger.WriteExceptionToLog( ex );
				return null;
			}
		}

		/// <summary>
		/// Path layouts come from NonLocalizedStrings format strings, not from Path.Combine.
		/// </summary>
		private string combinePath( string part1, string part2 )
		{
			return String.Format( NonLocalizedStrings.Path2Format, part1, part2 );
		}

		private string combinePath( string part1, string part2, string part3 )
		{
			return String.Format( NonLocalizedStrings.Path3Format, part1, part2, part3 );
		}

		/// <summary>
		/// The waiting window is hidden first so it also closes on failure. An unsuccessful load
		/// ends the chain here, and no template body is added for this change. The XML is cached
		/// before it is parsed.
		/// </summary>
		private void templateLoaded( object sender, XmlFileLoadedEventArgs e )
		{
			App.HideWaitingWindow();
			if( e.IsSuccessful ) {
				try {
					saveTemplateXmlToIsolatedStorage( e.FileXml, NonLocalizedStrings.TemplateDirectory );

					TemplateXmlParser parser = new TemplateXmlParser( e.FileXml );

					_curTemplate = new DocumentTemplate( _changedTemplateId, _thumbnailPage.Templates.GetTemplateLatestVersion( _changedTemplateId ),
						 parser.GetTemplateName(), parser.GetMinAnnexCount(), parser.GetMaxAnnexCount(), parser.CreateTemplateSections(),
						 parser.CreateTemplateFont( false ), parser.CreateTemplateFont( true ),
						 parser.GetIdForDBCaches(), parser.GetVersionForDBCaches() );

					loadInvoiceSettings();

				} catch( Exception ex ) {
					ApplicationLogger.WriteExceptionToLog( ex );
				}
			}
		}

		/// <summary>
		/// Always requested from the file service, with version 0; nothing is cached. Results from
		/// a superseded generation are dropped.
		/// </summary>
		public void loadInvoiceSettings()
		{
			FileServiceRequestArguments arguments = FileServiceRequestArguments.CreateForLoadInvoiceSettings( App.GeneralInformation.FileServiceUri, App.GeneralInformation.SessionId,
				App.GeneralInformation.ProjectId, _changedTemplateId, 0 );
			FileServiceRequest request = new FileServiceRequest( arguments );
			int generation = _templateLoadGeneration;
			request.InvoiceSettingsLoaded += ( s, args ) => { if( generation == _templateLoadGeneration ) invoiceSettingsLoaded( s, args ); };
			request.DoRequest();
		}

		private void invoiceSettingsLoaded( object sender, XmlFileLoadedEventArgs e )
		{
			// Missing invoice settings do not stop the chain; localization loads next either way.
			if( e.IsSuccessful && e.FileXml != null ) {
				_curTemplate.InvoiceSettings = e.FileXml;
			}

			loadLocalization();
		}

		private void loadLocalization()
		{
			// The cache directory ends with the UI's two-letter language code, so each UI language
			// keeps its own cached localization.
			XDocument loadedXml = loadTemplateXmlFromIsolatedStorage( NonLocalizedStrings.LocalizationDirectory + "_" + Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName );
			if( loadedXml != null ) {
				localizationXmlLoaded( null, new XmlFileLoadedEventArgs( loadedXml, null ) );
			} else {
				FileServiceRequestArguments arguments = FileServiceRequestArguments.CreateForLoadLocalization( App.GeneralInformation.FileServiceUri, App.GeneralInformation.SessionId,
					App.GeneralInformation.ProjectId, _changedTemplateId, _thumbnailPage.Templates.GetTemplateLatestVersion( _changedTemplateId ) );
				FileServiceRequest request = new FileServiceRequest( arguments );
				int generation = _templateLoadGeneration;
				request.TemplateLoaded += ( s, args ) => { if( generation == _templateLoadGeneration ) localizationXmlLoaded( s, args ); };
				request.DoRequest();
			}
		}

		private void localizationXmlLoaded( object sender, XmlFileLoadedEventArgs e )
		{
			if( e.IsSuccessful && e.FileXml != null ) {
				try {
					// Failures here are swallowed so that form layout still loads.
					_curTemplate.SetLocalization( e.FileXml );
					saveTemplateXmlToIsolatedStorage( e.FileXml, NonLocalizedStrings.LocalizationDirectory + "_" + Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName );
				}
				catch( Exception ) { }
			}

			loadFormLayout();
		}

		private void loadFormLayout()
		{
			// When custom layouts are off, completion runs with no XML so the chain still finishes
			// and registers the template.
			if( !App.GeneralInformation.ShouldUseCustomFormLayout ) {
				formLayoutXmlLoaded( null, new XmlFileLoadedEventArgs( null, null ) );
				return;
			}

			XDocument loadedXml = loadTemplateXmlFromIsolatedStorage( NonLocalizedStrings.FormLayoutDirectory );
			if( loadedXml != null ) {
				formLayoutXmlLoaded( null, new XmlFileLoadedEventArgs( loadedXml, null ) );
			} else {
				FileServiceRequestArguments arguments = FileServiceRequestArguments.CreateForLoadFormLayout( App.GeneralInformation.FileServiceUri, App.GeneralInformation.SessionId,
					App.GeneralInformation.ProjectId, _changedTemplateId, _thumbnailPage.Templates.GetTemplateLatestVersion( _changedTemplateId ) );
				FileServiceRequest request = new FileServiceRequest( arguments );
				int generation = _templateLoadGeneration;
				request.TemplateLoaded += ( s, args ) => { if( generation == _templateLoadGeneration ) formLayoutXmlLoaded( s, args ); };
				request.DoRequest();
			}
		}

		private void formLayoutXmlLoaded( object sender, XmlFileLoadedEventArgs e )
		{
			if( e.IsSuccessful && e.FileXml != null ) {
				try {
					_curTemplate.FormLayoutXml = e.FileXml;
					saveTemplateXmlToIsolatedStorage( e.FileXml, NonLocalizedStrings.FormLayoutDirectory );
				} catch( Exception ) {
				}
			}

			// Final step: the assembled template is registered, section buttons are re-evaluated,
			// and _curTemplate is cleared for the next load.
			_thumbnailPage.Templates.AddTemplateBody( _curTemplate );
			_thumbnailPage.SetSectionButtonIsEnabled();
			_curTemplate = null;
		}

		/// <summary>
		/// Order matters: the root must exist before other databases' folders are pruned, and both
		/// happen before the file is written. Errors are only logged.
		/// </summary>
		private void saveTemplateXmlToIsolatedStorage( XDocument templateXml, string rootDir )
		{
			try {
				using( var isolatedStorage = IsolatedStorageFile.GetUserStoreForApplication() ) {
					createRootTemplateDirectory( isolatedStorage, rootDir );
					deleteUnnecessaryTemplates( isolatedStorage, rootDir );
					createTemplateXmlFile( isolatedStorage, templateXml, rootDir );
				}
			}
			catch( Exception ex ) {
				ApplicationLogger.WriteExceptionToLog( ex );
			}
		}

		private void createRootTemplateDirectory( IsolatedStorageFile isolatedStorage, string rootDir )
		{
			if( !isolatedStorage.DirectoryExists( rootDir ) ) {
				isolatedStorage.CreateDirectory( rootDir );
			}
		}

		private void deleteUnnecessaryTemplates( IsolatedStorageFile isolatedStorage, string rootDir  )
		{
			string databaseDir = combinePath( rootDir, App.GeneralInformation.DatabaseGuid.ToString() );
			// Pruning happens only when the current database's folder is missing. Then every
			// folder under the root is emptied of files and deleted, and the current folder is
			// created. Once that folder exists, nothing is deleted.
			if( isolatedStorage.DirectoryExists( databaseDir ) == false ) {
				string[] databaseDirs = isolatedStorage.GetDirectoryNames( combinePath( rootDir, "*" ) );
				foreach( var curDatabaseDir in databaseDirs ) {
					string fullDatabaseDir = combinePath( rootDir, curDatabaseDir );
					string[] templateNames = isolatedStorage.GetFileNames( combinePath( fullDatabaseDir, "*" ) );
					foreach( var curTemplateName in templateNames ) {
						string fullTemplateName = combinePath( fullDatabaseDir, curTemplateName );
						isolatedStorage.DeleteFile( fullTemplateName );
					}
					isolatedStorage.DeleteDirectory( fullDatabaseDir );
				}
				isolatedStorage.CreateDirectory( databaseDir );
			}
		}

		private void createTemplateXmlFile( IsolatedStorageFile isolatedStorage, XDocument templateXml, string rootDir )
		{
			string templateFileName = combinePath( rootDir, App.GeneralInformation.DatabaseGuid.ToString(),
				String.Format( NonLocalizedStrings.TemplateNameFormat, App.GeneralInformation.ProjectId, _changedTemplateId, _thumbnailPage.Templates.GetTemplateLatestVersion( _changedTemplateId ) ) );
			// An existing file is kept rather than overwritten, since its name already includes
			// the template version.
			if( isolatedStorage.FileExists( templateFileName ) == false ) {
				using( var fileStream = isolatedStorage.CreateFile( templateFileName ) ) {
					using( var streamWriter = new StreamWriter( fileStream ) ) {
						templateXml.Save( streamWriter );
					}
				}
			}
		}

		private void updateErrorCount()
		{
			if( _documentXml == null ) {
				return;
			}

			// Errors and warnings are summed into one count per category; uncertainty adds
			// uncertain fields and uncertain characters.
			DocumentErrorCount errorCount = _documentXml.CalculateErrorCount();
			setErrorCount( errorCount.AssemblingErrorCount, AssemblingErrorImage, AssemblingErrorTextBlock );

			// Errors take priority over warnings for the rule icon. When both counts are 0 the
			// icon is left as it was, but setErrorCount hides it.
			if( errorCount.RuleErrorCount > 0 ) {
				RuleErrorImage.Source = new BitmapImage( new Uri( "../Images/RuleError.png", UriKind.Relative ) );
			} else if( errorCount.RuleWarningCount > 0 ) {
				RuleErrorImage.Source = new BitmapImage( new Uri( "../Images/RuleWarning.png", UriKind.Relative ) );
			}

			setErrorCount( errorCount.RuleErrorCount + errorCount.RuleWarningCount, RuleErrorImage, RuleErrorTextBlock );

			setErrorCount( errorCount.FormatErrorCount + errorCount.FormatWarningCount, FormatErrorImage, FormatErrorTextBlock );
			setErrorCount( errorCount.UnmatchedErrorCount, UnmatchedErrorImage, UnmatchedErrorTextBlock );
			setErrorCount( errorCount.UncertainFieldCount + errorCount.UncertainCharacterCount, UncertaintyImage, UncertaintyTextBlock );
		}

		/// <summary>
		/// The text is updated even when the count is 0 and the controls are hidden.
		/// </summary>
		private void setErrorCount( int errorCount, Image errorImage, TextBlock errorTextBlock )
		{
			errorImage.Visibility = errorCount > 0 ? Visibility.Visible : Visibility.Collapsed;
			errorTextBlock.Visibility = errorCount > 0 ? Visibility.Visible : Visibility.Collapsed;

			errorTextBlock.Text = errorCount.ToString();
		}

		/// <summary>
		/// Follows the same cases as IsLastTemplateVersion. The suffix appears only for a known
		/// header template whose latest version differs from the header version.
		/// </summary>
		private string getNewerVersionSuffix()
		{
			if( _changedTemplateId >= 0 )
				return String.Empty;

			if( _documentXml == null || !_thumbnailPage.Templates.TemplateIds.Contains( _documentXml.Header.TemplateId ) )
				return String.Empty;

			if( _thumbnailPage.Templates.GetTemplateLatestVersion( _documentXml.Header.TemplateId ) != _documentXml.Header.TemplateVersion ) {
				return StrRes.NewerVersionSuffix;
			}

			return String.Empty;
		}

		private void rightButtonClicked( object sender, MouseButtonEventArgs e )
		{
			_thumbnailPage.Presenter.MakeFirstPageOfDocumentActive( this );

			// The properties menu appears only for a stored document (nonzero id) without unsaved
			// changes. Handled stops the right-click from bubbling further.
			if( _id != 0 && !IsChanged ) {
				Popup popup = new Popup();
				popup.Child = new PropertiesMenu( _id, 0, true, null );
				App.ControlTreeRoot.ShowPopupMenu( popup, e.GetPosition( App.ControlTreeRoot.CurrentPage ), PopupPlacement.Auto, false );
			}

			e.Handled = true;
		}
		#endregion

		#region Private fields

		private int _id;
		private bool _isChanged;
		/// <summary>
		/// The page-editing methods keep this list in the same order as
		/// PageThumbnailPanel.Children.
		/// </summary>
		private List<PageControl> _pages;
		private TaskElementState _state;
		private ThumbnailPage _thumbnailPage;
		private VerificationDocument _documentXml;
		/// <summary>
		/// Set when the editor is opened from this control; used to keep the template tooltip
		/// closed.
		/// </summary>
		private bool _isInEditor;
		/// <summary>
		/// Built across the asynchronous load chain: created in templateLoaded, completed by later
		/// steps, and cleared in formLayoutXmlLoaded.
		/// </summary>
		private DocumentTemplate _curTemplate;
		/// <summary>
		/// -1 means no pending template change; 0 counts as unprocessed and is never loaded; a
		/// positive id triggers a load.
		/// </summary>
		private int _changedTemplateId = -1;
		/// <summary>
		/// Bumped on each real template change; load callbacks compare it with the value they
		/// captured to drop stale results.
		/// </summary>
		private int _templateLoadGeneration;

		#endregion
	}
}
