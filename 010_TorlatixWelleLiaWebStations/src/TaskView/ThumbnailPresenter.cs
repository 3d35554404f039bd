using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using Torlatix.WelleLia.WebStations.Verification;
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.TaskView
{
	/// <summary>
	/// Contains the presentation logic of the Thumbnail Page.
	/// </summary>
	public class ThumbnailPresenter
	{
		#region Constructor

		/// <summary>
		/// ThumbnailPresenter constructor
		/// </summary>
		/// <param name="page">ThumbnailPage reference.</param>
		public ThumbnailPresenter(ThumbnailPage page)
		{
			Verification.Assertions.ArgumentNotNull(page != null);
			_thumbnailPage = page;
			_undoableOperations.OperationUndoOrRedoed += operationUndoOrRedoed;
		}

		#endregion

		#region Properties

		#region State

		/// <summary>
		/// Gets the current active page.
		/// </summary>
		public PageControl ActivePage
		{
			get
			{
				return _activePage;
			}
			private set
			{
				if (_activePage != value)
				{
					var e = new ObjectChangedEventArgs<PageControl>(_activePage, value);
					_activePage = value;
					raiseActivePageChanged(e);
				}
			}
		}

		/// <summary>
		/// Gets the current active document. This is the document of the active page.
		/// </summary>
		public DocumentControl ActiveDocument
		{
			get
			{
				return _activeDocument;
			}
			private set
			{
				if (_activeDocument != value)
				{
					var e = new ObjectChangedEventArgs<DocumentControl>(_activeDocument, value);
					_activeDocument = value;
					// Zero is stored when there is no active document.
					App.LastDocumentId = _activeDocument != null ? _activeDocument.Id : 0;
					raiseActiveDocumentChanged(e);
				}
			}
		}

		/// <summary>
		/// Collection of selected pages.
		/// </summary>
		public ICollection<PageControl> SelectedPages
		{
			get
			{
				return _selectedPages.AsReadOnly();
			}
		}

		/// <summary>
		/// Indicates whether any page is being dragged.
		/// </summary>
		public bool IsDragging
		{
			get
			{
				return _isDragging;
			}

			set
			{
				if (_isDragging != value)
				{
					_isDragging = value;

					if (IsDraggingChanged != null)
					{
						IsDraggingChanged(this, EventArgs.Empty);
					}
				}
			}
		}

		/// <summary>
		/// Active insert point. This is the drawn one before appropriate page that the dragged page will be inserted before.
		/// </summary>
		public InsertPointControl ActiveInsertPoint
		{
			get
			{
				return _activeInsertPoint;
			}
			set
			{
				if (_activeInsertPoint != value)
				{
					var e = new ObjectChangedEventArgs<InsertPointControl>(_activeInsertPoint, value);
					_activeInsertPoint = value;

					if (ActiveInsertPointChanged != null)
					{
						ActiveInsertPointChanged(this, e);
					}
				}
			}
		}

		/// <summary>
		/// Gets a value indicating whether the pages in clipboard can be pasted to our task.
		/// </summary>
		public bool CanPastePagesFromClipboard
		{
			get
			{
				// Pasting needs an active page, because the pages are inserted relative to it.
				return !_pagesInClipboard.IsEmpty() && _activePage != null;
			}
		}

		/// <summary>
		/// Indicates whether document splitting mode is active.
		/// </summary>
		public bool IsSplittingDocuments
		{
			get
			{
				return _isSplittingDocuments;
			}

			set
			{
				if (_isSplittingDocuments != value)
				{
					_isSplittingDocuments = value;

					if (IsSplittingDocumentsChanged != null)
					{
						IsSplittingDocumentsChanged(this, EventArgs.Empty);
					}
				}
			}
		}

		/// <summary>
		/// Indicates whether it is possible to mege currently selected documents.
		/// Documents can be merged only if there are at least two selected documents.
		/// </summary>
		public bool CanMergeDocuments
		{
			get
			{
				// Selected pages from a document other than the active one mean that more than one
				// document is involved.
				foreach (PageControl item in _selectedPages)
				{
					if (item.Document != _activeDocument)
					{
						return true;
					}
				}

				return false;
			}
		}

		/// <summary>
		/// Gets the list of undoable operations
		/// </summary>
		public UndoPageList UndoableOperations
		{
			get
			{
				return _undoableOperations;
			}
		}

		#endregion

		#endregion

		#region Events

		/// <summary>
		/// Fires when the active page is changed.
		/// </summary>
		public event EventHandler<ObjectChangedEventArgs<PageControl>> ActivePageChanged;

		/// <summary>
		/// Fires when the active document is changed.
		/// </summary>
		public event EventHandler<ObjectChangedEventArgs<DocumentControl>> ActiveDocumentChanged;

		/// <summary>
		/// Fires when the selection is changed.
		/// </summary>
		public event EventHandler SelectionChanged;

		/// <summary>
		/// Occurs when CanPastePagesFromClipboard property is changed.
		/// </summary>
		public event EventHandler CanPastePagesFromClipboardChanged;

		/// <summary>
		/// Occurs when IsDragging property is changed.
		/// </summary>
		public event EventHandler IsDraggingChanged;

		/// <summary>
		/// Occurs when currently active insert point is changed.
		/// </summary>
		public event EventHandler<ObjectChangedEventArgs<InsertPointControl>> ActiveInsertPointChanged;

		/// <summary>
		/// Occurs when IsSplittingDocuments property is changed.
		/// </summary>
		public event EventHandler IsSplittingDocumentsChanged;

		#endregion

		#region Page navigation

		/// <summary>
		/// Changes active page and current document in accordance with passed one.
		/// If the page is not selected, cleares selection and selects only page passed as argument.
		/// </summary>
		/// <param name="page">The page to be active. Cannot be null.</param>
		public void MakePageActive(PageControl page)
		{
			Verification.Assertions.ArgumentNotNull(page != null);
			ActivePage = page;
			ActiveDocument = page.Document;

			if (!_selectedPages.Contains(page))
			{
				makeOnePageSelected(page);
			}
		}

		/// <summary>
		/// Changes active page and current document in accordance with passed one.
		/// Also cleares selection and selects only page passed as argument.
		/// </summary>
		/// <param name="page">The page to be active. Cannot be null.</param>
		public void MakePageActiveAndClearSelection(PageControl page)
		{
			Verification.Assertions.ArgumentNotNull(page != null);
			ActivePage = page;
			ActiveDocument = page.Document;
			makeOnePageSelected(page);
		}

		/// <summary>
		/// Makes the first page of the passed document active.
		/// </summary>
		/// <param name="document">The document whose first page becomes active.</param>
		public void MakeFirstPageOfDocumentActive(DocumentControl document)
		{
			Verification.Assertions.ArgumentNotNull(document != null);
			MakePageActiveAndClearSelection(document.FirstPage);
		}

		/// <summary>
		/// Makes the page at left or right of the current active page active.
		/// </summary>
		/// <param name="toRight">true to find right page, false to find left one.</param>
		public void MoveActivePageHorizontally(bool toRight)
		{
			var pageToBeActive = findHorizontallyAdjacentPage(_activePage, toRight);

			if (pageToBeActive != null)
			{
				MakePageActiveAndClearSelection(pageToBeActive);
			}
		}

		/// <summary>
		/// Makes the page at upper or lower row of the current active page active.
		/// </summary>
		/// <param name="toDown">true to find lower page, false to find upper one.</param>
		public void MoveActivePageVertically(bool toDown)
		{
			var pageToBeActive = findVerticallyAdjacentPage(_activePage, toDown);

			if (pageToBeActive != null)
			{
				MakePageActiveAndClearSelection(pageToBeActive);
			}
		}

		#endregion

		#region Selection

		/// <summary>
		/// Adds the passed page to the selection, makes it active, and makes its document active as well.
		/// </summary>
		/// <param name="page">The page to be added, cannot be null.</param>
		public void AddPageToSelectionAndMakeActive(PageControl page)
		{
			Verification.Assertions.ArgumentNotNull(page != null);

			// Adding the page that is already active changes nothing and raises no event.
			if (_activePage == page)
			{
				return;
			}

			//// The active page and its document is the new page and document.
			ActivePage = page;
			ActiveDocument = page.Document;
			addPageToSelection(page);
		}

		/// <summary>
		/// Removes the specified page from the selection.
		/// </summary>
		/// <param name="page">The page to be removed, cannot be null.</param>
		public void RemovePageFromSelection(PageControl page)
		{
			Verification.Assertions.ArgumentNotNull(page != null);

			if (_activePage != page)
			{
				//// Active page was not in the selection. Simply remove the specified one.
				_selectedPages.Remove(page);
				raiseSelectionChanged();
			}
			else
			{
				// The active page cannot be the only selected page. Removing it when others remain
				// moves the active page to the first remaining one.
				if (_selectedPages.Count <= 1)
				{
					//// The specified page is the last page in the selection, therefore it is not possible to remove it.
					return;
				}

				//// The active page has to be updated.
				//// It will be simply the first page in selection.
				_selectedPages.Remove(page);
				ActivePage = _selectedPages[0];
				ActiveDocument = _selectedPages[0].Document;
				raiseSelectionChanged();
			}
		}

		/// <summary>
		/// Selects the pages between two passed ones.
		/// </summary>
		/// <param name="selectionEnd">End of the selection, cannot be null.</param>
		public void SetSelectionFromActivePageTo(PageControl selectionEnd)
		{
			if (_activePage == selectionEnd)
			{
				// Clicking the anchor itself collapses the range to that page.
				MakePageActiveAndClearSelection(_activePage);
				return;
			}

			setRangeAsSelection(_activePage, selectionEnd);
			raiseSelectionChanged();
			// This end is remembered so that keyboard extension continues from it, not from the
			// active page.
			_lastSelectedPage = selectionEnd;
		}

		/// <summary>
		/// Selects page located to the right or to the left of the current page.
		/// </summary>
		/// <param name="toRight">true to use right page, false to use left page.</param>
		public void ExtendSelectionHorizontally(bool toRight)
		{
			// After a single-page selection, the selection grows from the active page. Otherwise
			// it grows from the last range end, which stays the same as the anchor.
			var currentPage = (_lastSelectedPage == null || _selectedPages.Count == 1) ? _activePage : _lastSelectedPage;
			var rightPage = findHorizontallyAdjacentPage(currentPage, toRight);

			if (rightPage != null)
			{
				SetSelectionFromActivePageTo(rightPage);
				_thumbnailPage.PageThumbnails.ScrollToPage(rightPage);
			}
		}

		/// <summary>
		/// Extends the selection.
		/// Selects page located to the upper or to the lower row of the current page.
		/// </summary>
		/// <param name="toDown">true to use column in lower row, false to use column in upper one.</param>
		public void ExtendSelectionVertically(bool toDown)
		{
			var currentPage = (_lastSelectedPage == null || _selectedPages.Count == 1) ? _activePage : _lastSelectedPage;
			var pageBelow = findVerticallyAdjacentPage(currentPage, toDown);

			if (pageBelow != null)
			{
				SetSelectionFromActivePageTo(pageBelow);
				_thumbnailPage.PageThumbnails.ScrollToPage(pageBelow);
			}
		}

		#endregion

		#region Documents

		/// <summary>
		/// Deletes specified document from the task.
		/// </summary>
		/// <param name="document">The document to be deleted.</param>
		public static void DeleteDocument(DocumentControl document)
		{
			// The removal must succeed; deleting a document that is not in App.DocumentControls is
			// rejected.
			Verification.Assertions.ArgumentValid(App.DocumentControls.Remove(document));
			App.DeletedDocuments.Add(document);
		}

		/// <summary>
		/// Inserts the document to the specified index.
		/// </summary>
		/// <param name="documentToInsert">The document to be inserted.</param>
		/// <param name="insertIndex">Insert index.</param>
		public static void InsertDocument(DocumentControl documentToInsert, int insertIndex)
		{
			App.DocumentControls.Insert(insertIndex, documentToInsert);
			// Reinserting a document takes it off the deleted list, so it is not reported as
			// deleted later.
			App.DeletedDocuments.Remove(documentToInsert);
		}

		/// <summary>
		/// Deletes selected pages, and moves them to the clipboard.
		/// </summary>
		public void CutSelectedPagesToClipboard()
		{
			_pagesInClipboard.Clear();
			addSelectedPagesToListInRightOrder(_pagesInClipboard);
			var operations = new List<IUndoablePageOperation>();
			deletePages(_pagesInClipboard, operations);
			// The CutOperation is added after the delete operations so that undo restores pages in
			// reverse of the order they were removed.
			operations.Add(new CutOperation(_pagesInClipboard, _activePage, this));
			_undoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));
			raiseCanPastePagesFromClipboardChanged();
		}

		/// <summary>
		/// Copies pages to the clipboard.
		/// </summary>
		/// <param name="pages">The pages to be copied.</param>
		public void SetClipboard(IEnumerable<PageControl> pages)
		{
			_pagesInClipboard.Clear();
			_pagesInClipboard.AddRange(pages);
			raiseCanPastePagesFromClipboardChanged();
		}

		/// <summary>
		/// Pastes the pages in the clipboard to the current document.
		/// </summary>
		public void PastePagesFromClipboard()
		{
			var operations = new List<IUndoablePageOperation>();
			// The clipboard pages are inserted before the active page, since the last argument is
			// false.
			_activePage.Document.InsertPages(_pagesInClipboard, _activePage, false, operations);
			// The first pasted page becomes active before the PasteOperation is created, so that
			// operation records it as the new active page.
			MakePageActiveAndClearSelection(_pagesInClipboard[0]);
			operations.Add(new PasteOperation(_pagesInClipboard.ToArray(), _activePage, this));
			// A paste empties the clipboard, so the same pages cannot be inserted twice.
			_pagesInClipboard.Clear();
			_undoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));
			raiseCanPastePagesFromClipboardChanged();
		}

		/// <summary>
		/// Deletes selected pages.
		/// The first document gets active after all (with first page active).
		/// </summary>
		public void DeleteSelectedPages()
		{
			if (App.DocumentControls.IsEmpty())
			{
				return;
			}

			var pages = new List<PageControl>();
			addSelectedPagesToListInRightOrder(pages);
			// This is read before deletion, while pages[0].Document still points at the document.
			// It assumes at least one page is selected.
			var documentToGetFocus = pages[0].Document;
			var operations = new List<IUndoablePageOperation>();
			deletePages(pages, operations);

			// The document gets focus only if it survived the deletion. If it became empty and was
			// removed, focus stays where deletePages left it.
			foreach (var document in App.DocumentControls)
			{
				//// Make the active page as the first page of the first document in the task.
				if (document == documentToGetFocus)
				{
					MakeFirstPageOfDocumentActive(document);
					break;
				}
			}

			_undoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));
		}

		/// <summary>
		/// Drops dragged pages (moves them at active insert point).
		/// </summary>
		public void MakeDrop()
		{
			//// Don't do anything if dragging source page should be dropped on one of the dragged pages.
			if (_selectedPages.Contains(_activeInsertPoint.Page))
			{
				return;
			}

			//// Insert point is above one of pages.
			var pages = new List<PageControl>();
			addSelectedPagesToListInRightOrder(pages);
			var operations = new List<IUndoablePageOperation>();

			foreach (var page in pages)
			{
				operations.Add(deletePage(page));
			}

			// Pages are removed before insertion, so documents left empty by the drag are removed
			// and the view is refreshed before InsertPages runs.
			if (deleteEmptyDocuments(operations))
			{
				_thumbnailPage.PageThumbnails.UpdateDocuments();
			}

			// The insert point page is not selected, as checked above, so it and its document
			// survive the deletion step.
			var pageAboveInsertPoint = _activeInsertPoint.Page;
			var targetDocument = pageAboveInsertPoint.Document;
			targetDocument.InsertPages(pages, pageAboveInsertPoint, _activeInsertPoint.IsRight, operations);

			// This checks again after insertion. When a document is removed here, the view is
			// rebuilt and the new active page is not set.
			if (deleteEmptyDocuments(operations))
			{
				_thumbnailPage.PageThumbnails.UpdateDocuments();
			}
			else
			{
				MakePageActiveAndClearSelection(pages[0]);
			}

			_undoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));
		}

		/// <summary>
		/// Determines whether the dragging should be started.
		/// </summary>
		/// <param name="clickCoordinates">Click coordinates.</param>
		/// <param name="mouseCoordinates">Mouse coordinates.</param>
		/// <returns>
		/// True if the dragging should be started, otherwise false.
		/// </returns>
		public static bool ShouldStartDragging(Point clickCoordinates, Point mouseCoordinates)
		{
			// Dragging starts only after the mouse moves more than 5 units on either axis from the
			// click point. For example, a move of (3, 6) starts it, but (5, 5) does not.
			return Math.Abs(clickCoordinates.X - mouseCoordinates.X) > 5 || Math.Abs(clickCoordinates.Y - mouseCoordinates.Y) > 5;
		}

		#endregion

		#region Page operations

		/// <summary>
		/// Rotates the selected pages clockwise.
		/// </summary>
		public void RotateSelectedPagesClockwise()
		{
			var pageOperations = new IUndoablePageOperation[_selectedPages.Count];

			for (int i = 0; i < _selectedPages.Count; i++)
			{
				// The previous IsChanged flags of the page and the document are captured before
				// they are forced to true, so undo can restore the unchanged state.
				pageOperations[i] = new PageRotationOperation(_selectedPages[i], DocumentPageRotation.Degree90, _selectedPages[i].IsChanged, _selectedPages[i].Document.IsChanged);
				_selectedPages[i].RotateClockwise();
				_selectedPages[i].IsChanged = true;
				_selectedPages[i].Document.IsChanged = true;
			}

			_undoableOperations.AddOperation(new UndoableOperationGroup(pageOperations));
		}

		/// <summary>
		/// Rotates the selected pages upside down.
		/// </summary>
		public void RotateSelectedPages180()
		{
			var pageOperations = new IUndoablePageOperation[_selectedPages.Count];

			for (int i = 0; i < _selectedPages.Count; i++)
			{
				pageOperations[i] = new PageRotationOperation(_selectedPages[i], DocumentPageRotation.Degree180, _selectedPages[i].IsChanged, _selectedPages[i].Document.IsChanged);
				_selectedPages[i].Rotate180();
				_selectedPages[i].IsChanged = true;
				_selectedPages[i].Document.IsChanged = true;
			}

			_undoableOperations.AddOperation(new UndoableOperationGroup(pageOperations));
		}

		/// <summary>
		/// Rotates the selected pages counterclockwise.
		/// </summary>
		public void RotateSelectedPagesCounterclockwise()
		{
			var pageOperations = new IUndoablePageOperation[_selectedPages.Count];

			for (int i = 0; i < _selectedPages.Count; i++)
			{
				pageOperations[i] = new PageRotationOperation(_selectedPages[i], DocumentPageRotation.Degree270, _selectedPages[i].IsChanged, _selectedPages[i].Document.IsChanged);
				_selectedPages[i].RotateCounterclockwise();
				_selectedPages[i].IsChanged = true;
				_selectedPages[i].Document.IsChanged = true;
			}

			_undoableOperations.AddOperation(new UndoableOperationGroup(pageOperations));
		}

		#endregion

		#region Routing commands

		/// <summary>
		/// Exports the task.
		/// </summary>
		public void ExportTask()
		{
			var closeTask = new DocumentRouter(_thumbnailPage, 800);
			closeTask.TaskClosed += exportTaskClosed;
			closeTask.CloseTask();
		}

		/// <summary>
		/// Sends the task to recognition.
		/// </summary>
		public void RecognizeTask()
		{
			var closeTask = new DocumentRouter(_thumbnailPage, 200);
			closeTask.TaskClosed += recognizeTaskClosed;
			closeTask.CloseTask();
		}

		#endregion

		#region Document separation

		/// <summary>
		/// Splits the pages of the active page's document after active page.
		/// </summary>
		public void SplitDocument()
		{
			// The page is read before the insert point is cleared. The split happens after this
			// page.
			var splitPage = _activeInsertPoint.Page;
			ActiveInsertPoint = null;
			splitDocument(splitPage);
			_thumbnailPage.PageThumbnails.UpdateDocuments();
			// After the split, splitPage stays in the original document, so that document's first
			// page becomes active.
			MakeFirstPageOfDocumentActive(splitPage.Document);
		}

		#endregion

		#region Document selection

		/// <summary>
		/// Selects specified document, and make it active.
		/// </summary>
		/// <param name="document">The document to be selected and made active.</param>
		public void SelectDocumentAndMakeActive(DocumentControl document)
		{
			Verification.Assertions.ArgumentNotNull(document != null);
			ActivePage = document.FirstPage;
			ActiveDocument = document;
			_selectedPages.Clear();
			_selectedPages.AddRange(document.Pages);
			raiseSelectionChanged();
		}

		/// <summary>
		/// Adds specified document to selection, and make it active.
		/// </summary>
		/// <param name="document">The document to be added to selection and made active.</param>
		public void AddDocumentToSelectionAndMakeActive(DocumentControl document)
		{
			Verification.Assertions.ArgumentNotNull(document != null);
			ActivePage = document.FirstPage;
			ActiveDocument = document;
			_selectedPages.AddRange(document.Pages.Where(page => !_selectedPages.Contains(page)).ToList());
			raiseSelectionChanged();
		}

		/// <summary>
		/// Removes specified document from selection.
		/// </summary>
		/// <param name="document">The document to be removed from selection.</param>
		/// <returns>True if method succeeded, false otherwise.</returns>
		public bool DeselectDocument(DocumentControl document)
		{
			// This counts documents whose State is selected, not the _selectedPages list. One
			// selected document must always remain.
			int selectedDocuments = 0;

			foreach (DocumentControl selectedDocumentControl in App.DocumentControls)
			{
				if (selectedDocumentControl.State.IsSelected())
				{
					selectedDocuments++;
				}
			}

			if (selectedDocuments <= 1)
			{
				//// The document cannot be removed from selection because it is the only document selected.
				return false;
			}

			// The null check runs only after the count, so a single selected document returns
			// false even for null.
			Verification.Assertions.ArgumentNotNull(document != null);
			bool isActiveDocument = false;

			foreach (var page in document.Pages)
			{
				if (page == _activePage)
				{
					isActiveDocument = true;
				}

				_selectedPages.Remove(page);
			}

			if (isActiveDocument)
			{
				// If the active page left the selection, the last selected page takes its place.
				ActivePage = _selectedPages.Last();
				ActiveDocument = _selectedPages.Last().Document;
			}

			raiseSelectionChanged();
			return true;
		}

		#endregion

		#region Merge

		/// <summary>
		/// Merges currently selected documents (if any), and makes active the first selected document.
		/// </summary>
		public void MergeSelectedDocuments()
		{
			// These are the positions in App.DocumentControls of documents whose State is
			// selected, in task order.
			var indexes = new List<int>(App.DocumentControls.Select((document, index) => document.State.IsSelected() ? index : -1).Where(index => index >= 0));
			var documents = new List<DocumentControl>(App.DocumentControls.Where(document => document.State.IsSelected()));
			// Each document's last page is kept so that undo can find where each merged part ends.
			var pages = new List<PageControl>(documents.Select(document => document.LastPage));
			// The undo record is built before MergeDocuments changes the documents. It captures
			// the positions of the selected documents, the original last page of each, and the
			// base document's IsChanged flag.
			_undoableOperations.AddOperation(new MergeDocumentsOperation(documents, indexes, pages, documents[0].IsChanged, this));
			MergeDocuments(documents);
			_thumbnailPage.PageThumbnails.UpdateDocuments();
			MakeFirstPageOfDocumentActive(documents[0]);
		}

		/// <summary>
		/// Merges specified documents.
		/// </summary>
		/// <param name="documents">The documents to be merged, can not be null.</param>
		/// <exception cref="System.ArgumentException">The document list should contain at least two elements.</exception>
		public static void MergeDocuments(List<DocumentControl> documents)
		{
			Verification.Assertions.ArgumentNotNull(documents != null);
			// Merging needs two or more documents. documents[0] stays and the others are removed
			// and recorded as deleted.
			Verification.Assertions.ArgumentValid(documents.Count > 1);
			var baseDocument = documents[0];

			for (int i = 1; i < documents.Count; i++)
			{
				// The pages are copied to a new list before DeleteAllPages empties the source, and
				// then appended to the end of the first document.
				var collectionOfPages = new List<PageControl>(documents[i].Pages);
				documents[i].DeleteAllPages();
				baseDocument.AddPages(collectionOfPages);
				documents[i].State = TaskElementState.Normal;

				//// Remove the document from App.DocumentControls because it has become empty.
				App.DocumentControls.Remove(documents[i]);
				App.DeletedDocuments.Add(documents[i]);
			}

			baseDocument.IsChanged = true;
		}

		#endregion

		#region Active page and selection setting

		/// <summary>
		/// Sets active page and current document to null.
		/// </summary>
		public void SetNoPages()
		{
			ActivePage = null;
			ActiveDocument = null;
		}

		/// <summary>
		/// Selects all pages in all documents.
		/// </summary>
		public void SelectAllPages()
		{
			_selectedPages.Clear();

			foreach (var document in App.DocumentControls)
			{
				foreach (var page in document.Pages)
				{
					_selectedPages.Add(page);
				}
			}

			raiseSelectionChanged();
		}

		/// <summary>
		/// Goes to the previous document wiith error.
		/// </summary>
		public void GoToPreviousError()
		{
			if (ActiveDocument != null)
			{
				goToPreviousError(App.DocumentControls.IndexOf(ActiveDocument));
			}
		}

		/// <summary>
		/// Goes to the next document with error.
		/// </summary>
		public void GoToNextError()
		{
			if (ActiveDocument != null)
			{
				goToNextError(App.DocumentControls.IndexOf(ActiveDocument));
			}
		}

		/// <summary>
		/// Checks the works rules.
		/// </summary>
		public void CheckRules()
		{
			var rulesChecker = new AssemblingErrorChecker(_thumbnailPage);
			rulesChecker.ErrorsChecked += assemblingErrorsChecked;
			rulesChecker.CheckAssemblingErrors();
		}

		/// <summary>
		/// Navigates to data verification page.
		/// </summary>
		public void RunDataVerification()
		{
			// If there are pages which aren't saved or documents which are deleted, show message.
			bool needToShowPrompt = false;
			// Verification runs on saved server data, so it is blocked while any document has
			// unsaved changes or deletions are pending.
			foreach (DocumentControl item in App.DocumentControls)
			{
				if (item.IsChanged)
				{
					needToShowPrompt = true;
					break;
				}
			}

			if (!App.DeletedDocuments.IsEmpty())
			{
				needToShowPrompt = true;
			}

			if (needToShowPrompt)
			{
				var prompt = new InformationChildWindow(StrRes.ApplyChangesBeforeVerificationPrompt);
				prompt.Show();
				return;
			}
			
			// Else send all fields to server
			var documentIds = new List<int>(App.DocumentControls.Select(document => document.State.IsSelected() ? document.Id : -1).Where(id => id >= 0));
			var processor = new DataVerificationProcessor(documentIds, false);
			processor.Successed += dataVerificationPreprocessed;
			processor.Process();
		}
		#endregion

		#region Sections

		/// <summary>
		/// Attaches selected pages to separate section of batch.
		/// </summary>
		/// <param name="newSection">Section to attach pages to.</param>
		public void ChangeSectionsOfSelectedPages(string newSection)
		{
			if (newSection == null)
			{
				return;
			}

			var operations = new List<IUndoablePageOperation>();

			foreach (PageControl page in _selectedPages)
			{
				// Section changes apply only within the active document. A selected page from
				// another document fails this assertion.
				Verification.Assertions.OperationValid(page.Document == _activeDocument);

				if (page.SectionName != newSection)
				{
					var operation = new ChangeSectionOperation(page, page.SectionName, newSection, page.IsChanged, page.Document.IsChanged);
					operations.Add(operation);
					page.SectionName = newSection;
					page.IsChanged = true;
					page.Document.IsChanged = true;
				}
			}

			// When every page already has the section, no empty undo group is recorded.
			if (!operations.IsEmpty())
			{
				UndoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));
			}
		}
		#endregion

		#region Private properties and events

		/// <summary>
		/// Raises the ActivePageChanged event.
		/// </summary>
		/// <param name="e">The args.</param>
		private void raiseActivePageChanged(ObjectChangedEventArgs<PageControl> e)
		{
			if (ActivePageChanged != null)
			{
				ActivePageChanged(this, e);
			}
		}

		/// <summary>
		/// Raises the ActiveDocumentChanged event.
		/// </summary>
		/// <param name="e">The args.</param>
		private void raiseActiveDocumentChanged(ObjectChangedEventArgs<DocumentControl> e)
		{
			if (ActiveDocumentChanged != null)
			{
				ActiveDocumentChanged(this, e);
			}
		}

		/// <summary>
		/// Raises the SelectionChanged event.
		/// </summary>
		private void raiseSelectionChanged()
		{
			if (SelectionChanged != null)
			{
				SelectionChanged(this, EventArgs.Empty);
			}
		}

		/// <summary>
		/// Raises the task's CanPastePagesFromClipboardChanged event.
		/// </summary>
		private void raiseCanPastePagesFromClipboardChanged()
		{
			if (CanPastePagesFromClipboardChanged != null)
			{
				CanPastePagesFromClipboardChanged(this, EventArgs.Empty);
			}
		}

		#endregion

		#region Selection and active page helper methods

		/// <summary>
		/// Makes only specified page as selected and makes its document and itself as current.
		/// </summary>
		/// <param name="page">The page to be selected. Cannot be null.</param>
		private void makeOnePageSelected(PageControl page)
		{
			Verification.Assertions.ArgumentNotNull(page != null);

			//// This condition helps to avoid additional firing of SelectionChanged event in such case:
			//// * In document 1 page A is selected as the only selected and active one.
			//// * In document 2 page B is selected as active one and in the selection list too.

			//// Calling method ThumbnailPresenter.MakePageActivePageAndClearSelection would raise this event twice,
			//// because setter ThumbnailPresenter.ActiveDocument and method ThumbnailPresenter.makeOnePageSelected will be called.
			if (_selectedPages.Count != 1 || _selectedPages[0] != page)
			{
				_selectedPages.Clear();
				_selectedPages.Add(page);
				raiseSelectionChanged();
			}
		}

		/// <summary>
		/// Adds specified page and its document to selection, and make page active.
		/// </summary>
		/// <param name="page">The page to be added to selection and made active. Cannot be null.</param>
		private void addPageToSelection(PageControl page)
		{
			Verification.Assertions.ArgumentNotNull(page != null);

			if (!_selectedPages.Contains(page))
			{
				_selectedPages.Add(page);
				raiseSelectionChanged();
			}
		}

		/// <summary>
		/// Creates a range as a selection.
		/// </summary>
		/// <param name="rangeStart">Start of the range.</param>
		/// <param name="rangeEnd">End of the range.</param>
		private void setRangeAsSelection(PageControl rangeStart, PageControl rangeEnd)
		{
			// If neither page is found in any document, the selection stays empty.
			_selectedPages.Clear();
			bool isSelecting = false;

			foreach (var document in App.DocumentControls)
			{
				foreach (var page in document.Pages)
				{
					// The Add comes before the boundary check, so the second boundary page is
					// added here and the loop then returns. The first boundary page is added
					// below, so each boundary is added exactly once.
					if (isSelecting)
					{
						_selectedPages.Add(page);
					}

					//// isSelecting indicates here that rangeStart is not the last page of the task.
					//// 1. rangeStart is earlier than rangeEnd, so rangeEnd cannot be the first page of the task.
					if (page == rangeStart || page == rangeEnd)
					{
						//// 2. But it can be the last page of the task.
						if (isSelecting)
						{
							return;
						}

						_selectedPages.Add(page);
						isSelecting = true;
					}
				}
			}
		}

		/// <summary>
		/// Finds page located to the left or to the right of current page.
		/// </summary>
		/// <param name="currentPage">Current page.</param>
		/// <param name="toRight">true if right page should be returned; false if left page should be returned.</param>
		/// <returns>Right or left page if it exist in this row, otherwise it is the last or the first page in adjacent row.</returns>
		private static PageControl findHorizontallyAdjacentPage(PageControl currentPage, bool toRight)
		{
			// When there is no neighbour inside the document, the move crosses into the adjacent
			// document. It lands on that document's first page when moving right and on its last
			// page when moving left.
			var pageOnRight = currentPage.Document.FindAdjacentPage(currentPage, toRight);

			if (pageOnRight == null)
			{
				var nextDocIndex = App.DocumentControls.IndexOf(currentPage.Document);
				nextDocIndex += toRight ? 1 : -1;

				if (nextDocIndex < 0 || nextDocIndex >= App.DocumentControls.Count)
				{
					//// It is the last or the first document already - nothing to do.
					return null;
				}

				pageOnRight = toRight ? App.DocumentControls[nextDocIndex].FirstPage : App.DocumentControls[nextDocIndex].LastPage;
			}

			return pageOnRight;
		}

		/// <summary>
		/// Finds page located below or above of current page.
		/// If page located below/above does not exist in the document, the last one in document is used.
		/// </summary>
		/// <param name="currentPage">Current page.</param>
		/// <param name="toDown">true if lower page should be returned; false if upper page should be returned.</param>
		/// <returns>Page below if current page is the last row of the document.</returns>
		private static PageControl findVerticallyAdjacentPage(PageControl currentPage, bool toDown)
		{
			int currentDocIndex = App.DocumentControls.IndexOf(currentPage.Document);
			// Rows and columns come from the WrapPanel layout, so the result depends on the
			// current layout width.
			int pageColumn = WrapPanel.GetChildColumn(currentPage);
			int pageRow = WrapPanel.GetChildRow(currentPage);
			pageRow += toDown ? 1 : -1;

			//// If the page is in the first row then try to find page above in the previous document.
			if (pageRow < 0)
			{
				currentDocIndex -= 1;

				if (currentDocIndex >= 0)
				{
					return App.DocumentControls[currentDocIndex].FindColumnInLastRow(pageColumn);
				}
				else
				{
					//// If row is upper than first one go to the first page in the task.
					return null;
				}
			}

			//// If the page is in the last row then try to find page below in the next document.
			if (pageRow > WrapPanel.GetChildRow(currentPage.Document.LastPage))
			{
				currentDocIndex += 1;

				if (currentDocIndex < App.DocumentControls.Count)
				{
					return App.DocumentControls[currentDocIndex].FindColumnInFirstRow(pageColumn);
				}
				else
				{
					//// If row is lower than last one go to the last page in the task.
					return null;
				}
			}

			//// Pages are in the same document.
			PageControl lastPageInRow = null;

			foreach (var page in currentPage.Document.Pages)
			{
				//// Check if the row is different from current one and if the previous page from current row was in a row above current one.
				if (WrapPanel.GetChildRow(page) == pageRow)
				{
					lastPageInRow = page;

					if (WrapPanel.GetChildColumn(page) == pageColumn)
					{
						break;
					}

					continue;
				}

				// Once the target row has been passed, the search can stop, because rows appear in
				// page order.
				if (lastPageInRow != null)
				{
					break;
				}
			}

			return lastPageInRow;
		}

		#endregion

		#region Delete operations helper methods

		/// <summary>
		/// Delete specified pages.
		/// </summary>
		/// <param name="pages">The pages to be deleted.</param>
		/// <param name="operations">IUndoablePageOperation collection to be added.</param>
		private void deletePages(IEnumerable<PageControl> pages, List<IUndoablePageOperation> operations)
		{
			foreach (var page in pages)
			{
				operations.Add(deletePage(page));
			}

			if (deleteEmptyDocuments(operations))
			{
				_thumbnailPage.PageThumbnails.UpdateDocuments();
			}
			else
			{
				// When no document became empty, focus moves to the first document's first page;
				// this assumes at least one document remains in App.DocumentControls.
				MakeFirstPageOfDocumentActive(App.DocumentControls[0]);
			}
		}

		/// <summary>
		/// Deletes specified page.
		/// </summary>
		/// <param name="page">The page to be deleted.</param>
		/// <returns>DeletePageOperation</returns>
		private DeletePageOperation deletePage(PageControl page)
		{
			DocumentControl document = page.Document;
			int pageIndex = page.IndexInDocument;
			bool isDocumentChanged = document.IsChanged;
			document.DeletePage(page);
			// The page also leaves the selection. Without this, later steps such as pages[0] or
			// SelectedPages would still see pages that are gone.
			_selectedPages.Remove(page);
			page.State = TaskElementState.Normal;
			// The index and the IsChanged flag are read before DeletePage runs, so undo can
			// restore the page at its old position. A null first page means the document became
			// empty.
			return new DeletePageOperation(page, document, pageIndex, document.IsEmpty ? null : document.FirstPage, isDocumentChanged);
		}

		/// <summary>
		/// Deletes all empty documents in task.
		/// </summary>
		/// <param name="operations">Operation to add.</param>
		/// <returns>True if at least one document was deleted, otherwise false.</returns>
		private bool deleteEmptyDocuments(List<IUndoablePageOperation> operations)
		{
			bool result = false;

			// The loop walks backwards so that RemoveAt(i) does not shift the indexes of documents
			// that are still to be checked.
			for (int i = App.DocumentControls.Count - 1; i >= 0; i--)
			{
				if (App.DocumentControls[i].IsEmpty)
				{
					var deletedDoc = App.DocumentControls[i];
					deletedDoc.State = TaskElementState.Normal;

					// This only runs when another document remains. Next(i) gives the neighbour
					// whose Id becomes App.LastDocumentId in place of the removed one.
					if (App.DocumentControls.Count > 1)
					{
						App.LastDocumentId = App.DocumentControls.Next(i).Id;
					}

					App.DocumentControls.RemoveAt(i);
					result = true;
					// The index i is recorded before later removals, so undo can reinsert each
					// document at the position it held when it was removed.
					operations.Add(new DeleteDocumentOperation(deletedDoc, i, _activePage, this));
					App.DeletedDocuments.Add(deletedDoc);
				}
			}

			return result;
		}

		/// <summary>
		/// Adds selected pages to list in right order.
		/// </summary>
		/// <param name="pageList">List to add to.</param>
		private void addSelectedPagesToListInRightOrder(List<PageControl> pageList)
		{
			Verification.Assertions.ArgumentNotNull(pageList != null);

			foreach (var document in App.DocumentControls)
			{
				foreach (var page in document.Pages)
				{
					if (_selectedPages.Contains(page))
					{
						pageList.Add(page);
					}
				}
			}
		}

		/// <summary>
		/// Event handler for the operation undo or redo. For example, it resets the active page if the active page has been deleted.
		/// </summary>
		/// <param name="sender">Sends object, not used.</param>
		/// <param name="e">Event arguments.</param>
		private void operationUndoOrRedoed(object sender, OperationUndoOrRedoedPageEventArgs e)
		{
			if (e.Operation.NeedCompleteViewUpdate)
			{
				//// For some operations. For example, merging two documents to one, less standard methods are required.
				_thumbnailPage.PageThumbnails.UpdateDocuments();
			}
			else
			{
				// After undo/redo always select affected page.
				if (e.IsUndoed)
				{
					MakePageActiveAndClearSelection(e.Operation.OldActivePage);
				}
				else
				{
					MakePageActiveAndClearSelection(e.Operation.NewActivePage);
				}
			}
		}

		#endregion

		/// <summary>
		/// Splits the document of  the specified page after that page.
		/// </summary>
		/// <param name="splitPage">Page after which document should be splitted.</param>
		private void splitDocument(PageControl splitPage)
		{
			//// The document to be splitted.
			var originalDocument = splitPage.Document;
			bool isDocumentChanged = originalDocument.IsChanged;

			//// Delete pages from the original document and create a new document with the deleted pages.
			var pageList = originalDocument.DeletePagesAfter(splitPage);
			var newDocument = DocumentControl.CreateNewDocument(originalDocument.CurrentTemplateId, pageList, _thumbnailPage);

			int originalDocumentIndex = App.DocumentControls.IndexOf(originalDocument);
			// The split document must still be in the task list.
			Verification.Assertions.ArgumentValid(originalDocumentIndex != -1);

			//// Insert the newly created document after the original document.
			App.DocumentControls.Insert(originalDocumentIndex + 1, newDocument);
			_undoableOperations.AddOperation(new SplitDocumentOperation(originalDocument, newDocument, isDocumentChanged, originalDocumentIndex, splitPage, this));
		}

		/// <summary>
		/// Goes to the next error if any.
		/// </summary>
		/// <param name="startIndex">The document start search for error from.</param>
		private void goToNextError(int startIndex)
		{
			// A document waiting for data verification takes priority over assembling errors and
			// opens the document editor instead.
			if (openDocumentNeedVerification(true))
			{
				return;
			}

			//// Search for a document with assembling error,
			//// start from the next to the active one.
			for (int i = startIndex + 1; i < App.DocumentControls.Count; i++)
			{
				if (App.DocumentControls[i].HasAssemblingErrors)
				{
					MakeFirstPageOfDocumentActive(App.DocumentControls[i]);
					return;
				}
			}

			//// The last document is active or no assembling errors have been found.
			if (startIndex == -1 || (startIndex == 0 && !App.DocumentControls[0].HasAssemblingErrors))
			{
				var prompt = new InformationChildWindow(StrRes.NoAssemblingErrors);
				prompt.Show();
			}
			else
			{
				promptCheckAssemblingErrors(false);
			}
		}

		/// <summary>
		/// Goes to the previous error if any.
		/// </summary>
		/// <param name="startIndex">The document start search for error from.</param>
		private void goToPreviousError(int startIndex)
		{
			if (openDocumentNeedVerification(false))
			{
				return;
			}

			//// Search for a document with assembling error,
			//// start from the previous to the active one.
			for (int i = startIndex - 1; i >= 0; i--)
			{
				if (App.DocumentControls[i].HasAssemblingErrors)
				{
					MakeFirstPageOfDocumentActive(App.DocumentControls[i]);
					return;
				}
			}

			// App.DocumentControls.Count is passed only by the declined-prompt path, which is the
			// backward counterpart of -1 in goToNextError.
			if (startIndex == App.DocumentControls.Count)
			{
				var prompt = new InformationChildWindow(StrRes.NoAssemblingErrors);
				prompt.Show();
			}
			else
			{
				promptCheckAssemblingErrors(true);
			}
		}

		/// <summary>
		/// Open document in verify document editor, if some document is marked as "Document" and is waiting for verifing.
		/// Documents are searched beginning with first document if fromFirst is true, else with last one.
		/// </summary>
		/// <param name="fromFirst">Start searching from first or last document.</param>
		/// <returns>True if some document is opened in editor, false otherwise.</returns>
		private static bool openDocumentNeedVerification(bool fromFirst)
		{
			int index = fromFirst ? 0 : App.DocumentControls.Count - 1;

			while (index >= 0 && index < App.DocumentControls.Count)
			{
				DocumentControl document = App.DocumentControls[index];

				if (document.DocumentXml != null)
				{
					// Only documents that need verification and allow the document editor are
					// opened. Forms are skipped.
					if (document.DocumentXml.DocumentXmlNeedsVerification && !document.DocumentXml.IsDocumentEditorForbidden) // it is "Document" and not "Form".
					{
						// The editor is told which end to focus first so that it keeps the
						// direction the search came from.
						App.InitialFocusMode = fromFirst ? OpenDocumentMode.First : OpenDocumentMode.Last;
						App.OpenDocumentEditor(document.Id);
						return true;
					}
				}

				index += fromFirst ? 1 : -1;
			}

			return false;
		}

		/// <summary>
		/// Prompts user to check assembling errors.
		/// </summary>
		/// <param name="isBeginning">Answer is yes -> check errors for the beginning of the task,
		/// answer is no -> check errors at the end of task.</param>
		private void promptCheckAssemblingErrors(bool isBeginning)
		{		
			// The direction is stored in a field because the prompt is modeless.
			// promptCheckErrorsWindowClosed reads it when the window closes.
			_isBeginning = isBeginning;
			var prompt = new YesNoWindow(isBeginning ? StrRes.PromptCheckAssemblingErrorsBeginning : StrRes.PromptCheckAssembilngErrorsEnd, DialogButton.Yes);
			prompt.Closed += promptCheckErrorsWindowClosed;
			prompt.Show();
		}

		/// <summary>
		/// Event handler for promptCheckErrors window, checks the errors if user pressed Yes,
		/// goes to next/prev documents with error based on isBeginning field.
		/// </summary>
		/// <param name="sender">Unused.</param>
		/// <param name="e">Unused.</param>
		private void promptCheckErrorsWindowClosed(object sender, EventArgs e)
		{			
			var promptCheckErrors = (YesNoWindow)sender;

			if (promptCheckErrors.UserChoice == DialogButton.Yes)
			{
				CheckRules();
			}
			else
			{
				//// Reset the active error as goto error has not found any error and user selected not to check for other errors.
				if (_isBeginning)
				{
					// If the user declines, the search restarts from the far end, which wraps it
					// around the whole task.
					goToPreviousError(App.DocumentControls.Count);
				}
				else
				{
					goToNextError(-1);
				}
			}
		}

		/// <summary>
		/// Assembling error checked event handler.
		/// </summary>
		/// <param name="sender">AssemblingErrorChecked.</param>
		/// <param name="e">Empty event.</param>
		private void assemblingErrorsChecked(object sender, EventArgs e)
		{
			// The checker reloads the task, so all cached pages and documents are dropped before
			// the thumbnail view is rebuilt.
			App.PageImages.Clear();
			App.DocumentControls.Clear();
			App.DeletedDocuments.Clear();
			App.HideWaitingWindow();
			App.ShowThumbnailViewAfterErrorCheck();
		}

		private void dataVerificationPreprocessed(object sender, EventArgs e)
		{
			App.HideWaitingWindow();
			// The selected Ids are collected again here rather than reused, because this runs
			// later, in the completion handler.
			var documentIds = new List<int>(App.DocumentControls.Select(document => document.State.IsSelected() ? document.Id : -1).Where(id => id >= 0));
			App.NavigateToDataVerification(App.GeneralInformation.BatchId, string.Join("_", documentIds));
		}

		/// <summary>
		/// Task routed event, handles errors when task routing failed.
		/// </summary>
		/// <param name="sender">The sender, unused.</param>
		/// <param name="e">Route event arguments.</param>
		private void exportTaskClosed(object sender, RequestCompletedEventArgs e)
		{
			if (!e.IsSuccessful)
			{
				closeTaskFailed(e.Error);
			}
			else
			{
				App.NavigateToBatchList(800);
			}
		}

		/// <summary>
		/// Processed failed task routing: handles exception.
		/// </summary>
		/// <param name="error">Exception which has failed the task routing.</param>
		private static void closeTaskFailed(Exception error)
		{
			ApplicationLogger.WriteExceptionToLog(error);
			App.HideWaitingWindow();
			var prompt = new InformationChildWindow(StrRes.ClosingTaskFailed);
			prompt.Show();
		}

		/// <summary>
		/// Task routed event, handles errors when task routing failed.
		/// </summary>
		/// <param name="sender">The sender, unused.</param>
		/// <param name="e">Route event arguments.</param>
		private void recognizeTaskClosed(object sender, RequestCompletedEventArgs e)
		{
			if (!e.IsSuccessful)
			{
				closeTaskFailed(e.Error);
			}
			else
			{
				var recognitionPrompt = new RecognitionChildWindow();
				recognitionPrompt.Show();
			}
		}

		#region Fields

		private ThumbnailPage _thumbnailPage;
		private PageControl _activePage;
		private DocumentControl _activeDocument;
		private PageControl _lastSelectedPage;
		private bool _isDragging;
		private InsertPointControl _activeInsertPoint;
		private bool _isSplittingDocuments;
		private bool _isBeginning;
		private List<PageControl> _selectedPages = new List<PageControl>();
		private List<PageControl> _pagesInClipboard = new List<PageControl>();
		private UndoPageList _undoableOperations = new UndoPageList();

		#endregion
	}
}
