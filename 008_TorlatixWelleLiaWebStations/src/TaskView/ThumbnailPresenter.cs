using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;

using Torlatix.WelleLia.WebStations.Verification;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using Torlatix.WelleLia.WebStations.Verification.Resources;

using System.Windows.Controls;


namespace Torlatix.WelleLia.WebStations.TaskView {
	/// <summary>
	/// Содержит логику страницы просмотра страниц.
	/// </summary>
	public class ThumbnailPresenter {
		/// <summary>
		/// Ссылка на страницу просмотра страниц.
		/// </summary>
		ThumbnailPage _thumbnailPage;

		/// <summary>
		/// Страница, выбранная в данный момент.
		/// </summary>
		PageControl _activePage;

		/// <summary>
		/// Документ, выбранный в данный момент.
		/// </summary>
		DocumentControl _activeDocument;

		/// <summary>
		/// Страницы, выбранные в данный момент.
		/// </summary>
		List<PageControl> _selectedPages = new List<PageControl>();

		/// <summary>
		/// Страницы, по которым был сделан щелчок последний раз.
		/// </summary>
		PageControl _lastSelectedPage;

		/// <summary>
		/// Страницы, скопированные в буфер обмена (с помощью Ctrl+C, Ctrl+X).
		/// </summary>
		readonly List<PageControl> _pagesInClipboard = new List<PageControl>();

		/// <summary>
		/// Идёт ли в данный момент перетаскивание страницы с помощью мыши.
		/// </summary>
		bool _isDragging;

		/// <summary>
		/// Точка вставки, в котрую будет вставлена перетаскиваемая страница.
		/// </summary>
		InsertPointControl _activeInsertPoint;

		/// <summary>
		/// Список выполненных операций, которые можно отменить.
		/// </summary>
		readonly UndoPageList _undoableOperations = new UndoPageList();

		/// <summary>
		/// Ставится ли в данный момент режим разбиения документов.
		/// </summary>
		bool _isSplittingDocuments;

		/// <summary>
		/// Идентификаторы документов, отправляемых на стадию обработки
		/// </summary>
		List<int> _sentDocumentIds = new List<int>();

		/// <summary>
		/// Remembers which end the error search wraps from after the operator declines a rule
		/// check: true means the search restarts backward from the last document, false means
		/// forward from the first.
		/// </summary>
		bool _isBeginning;

		/// <summary>
		/// Окно отсылки документов
		/// </summary>
		SendToStageWindow _sendWindow;

		/// <summary>
		/// Создаёт новый экземпляр ThumbnailPresenter.
		/// </summary>
		/// <param name="page">Ссылка на страницу просмотра страниц.</param>
		public ThumbnailPresenter(ThumbnailPage page) {
			Assertions.ArgumentNotNull(page != null);
			_thumbnailPage = page;
			_undoableOperations.OperationUndoOrRedoed += operationUndoOrRedoed;
		}

		/// <summary>
		/// Страница, выбранная в данный момент.
		/// </summary>
		public PageControl ActivePage {
			get { return _activePage; }
			private set {
				if(_activePage != value) {
					ObjectChangedEventArgs<PageControl> eventArgs = new ObjectChangedEventArgs<PageControl>(_activePage, value);
					_activePage = value;
					raiseActivePageChanged(eventArgs);
				}
			}
		}

		/// <summary>
		/// Документ, выбранный в данный момент.
		/// </summary>
		public DocumentControl ActiveDocument {
			get { return _activeDocument; }
			private set {
				if(_activeDocument != value) {
					ObjectChangedEventArgs<DocumentControl> eventArgs =
						new ObjectChangedEventArgs<DocumentControl>(_activeDocument, value);
					_activeDocument = value;
					// Keeps the application-wide last document id in step with the active
					// document. 0 stands for no active document.
					App.LastDocumentId = _activeDocument == null ? 0 : _activeDocument.Id;
					raiseActiveDocumentChanged(eventArgs);
				}
			}
		}

		/// <summary>
		/// Страницы, выбранные в данный момент.
		/// </summary>
		public ICollection<PageControl> SelectedPages {
			// The read-only wrapper stops callers from changing the selection without the
			// SelectionChanged event being raised.
			get { return _selectedPages.AsReadOnly(); }
		}

		/// <summary>
		/// Идёт ли в данный момент перетаскивание страницы с помощью мыши.
		/// </summary>
		public bool IsDragging {
			get { return _isDragging; }
			set {
				if(_isDragging != value) {
					_isDragging = value;
					if(IsDraggingChanged != null)
						IsDraggingChanged(this, EventArgs.Empty);
				}
			}
		}

		/// <summary>
		/// Точка вставки, в котрую будет вставлена перетаскиваемая страница.
		/// </summary>
		public InsertPointControl ActiveInsertPoint {
			get { return _activeInsertPoint; }
			set {
				if(_activeInsertPoint != value) {
					ObjectChangedEventArgs<InsertPointControl> eventArgs = new ObjectChangedEventArgs<InsertPointControl>(_activeInsertPoint, value);
					_activeInsertPoint = value;
					if(ActiveInsertPointChanged != null)
						ActiveInsertPointChanged(this, eventArgs);
				}
			}
		}

		/// <summary>
		/// Можно ли вставить страницы из буфера обмена?
		/// </summary>
		public bool CanPastePagesFromClipboard {
			get {
				return App.CanModifyBatch
					&& !_pagesInClipboard.IsEmpty()
					&& _activePage != null;
			}
		}

		/// <summary>
		/// Ставится ли в данный момент режим разбиения документов.
		/// </summary>
		public bool IsSplittingDocuments {
			get { return _isSplittingDocuments; }
			set {
				if(_isSplittingDocuments != value) {
					_isSplittingDocuments = value;
					if(IsSplittingDocumentsChanged != null)
						IsSplittingDocumentsChanged(this, EventArgs.Empty);
				}
			}
		}

		/// <summary>
		/// Можно ли в данный момент объединить документы.
		/// </summary>
		public bool CanMergeDocuments {
			get {
				// Merging is possible only when the selection reaches past the active document,
				// that is, when at least one selected page belongs to another document.
				if(!App.CanModifyBatch)
					return false;
				foreach(PageControl page in _selectedPages)
					if(page.Document != _activeDocument)
						return true;
				return false;
			}
		}

		/// <summary>
		/// Список выполненных операций, которые можно отменить.
		/// </summary>
		public UndoPageList UndoableOperations {
			get { return _undoableOperations; }
		}

		/// <summary>
		/// После того, как изменится активная страница, вызывается данное событие.
		/// </summary>
		public event EventHandler<ObjectChangedEventArgs<PageControl>> ActivePageChanged;

		/// <summary>
		/// После того, как изменится активный документ, вызывается данное событие.
		/// </summary>
		public event EventHandler<ObjectChangedEventArgs<DocumentControl>> ActiveDocumentChanged;

		/// <summary>
		/// После того, как изменится набор выделенных страниц, вызывается данное событие.
		/// </summary>
		public event EventHandler SelectionChanged;

		/// <summary>
		/// После того, как изменится CanPastePagesFromClipboard, вызывается данное событие.
		/// </summary>
		public event EventHandler CanPastePagesFromClipboardChanged;

		/// <summary>
		/// После того, как изменилось значение IsDragging, вызывается данное событие.
		/// </summary>
		public event EventHandler IsDraggingChanged;

		/// <summary>
		/// После того, как поменялось ActiveInsertPoint, вызывается данное событие.
		/// </summary>
		public event EventHandler<ObjectChangedEventArgs<InsertPointControl>> ActiveInsertPointChanged;

		/// <summary>
		/// После того, как поменялось ставится режим разбиения документов, вызывается данное событие.
		/// </summary>
		public event EventHandler IsSplittingDocumentsChanged;

		#region Работа с выбранными страницами
			
		/// <summary>
		/// Делает странице page активной. Если страница page ранее не была выделена,
		/// выделяет её и снимает выделение с других страниц.
		/// </summary>
		/// <param name="page">Страница page, которую нужно сделать активной.</param>
		public void MakePageActive(PageControl page) {
			Assertions.ArgumentNotNull(page != null);
			ActivePage = page;
			ActiveDocument = page.Document;
			// Clicking a page that is already in a multi-page selection keeps the selection, so it
			// can still be dragged as a group.
			if(!_selectedPages.Contains(page))
				makeOnePageSelected(page);
		}

		/// <summary>
		/// Делает странице page активной.
		/// Снимает выделение со всех страниц, кроме странице page.
		/// </summary>
		/// <param name="page">Страница page, которую нужно сделать активной.</param>
		public void MakePageActiveAndClearSelection(PageControl page) {
			Assertions.ArgumentNotNull(page != null);
			ActivePage = page;
			ActiveDocument = page.Document;
			makeOnePageSelected(page);
		}

		/// <summary>
		/// Делает первую страницу документа document активной.
		/// </summary>
		/// <param name="document">Документ, первую страницу которого нужно сделать активной.</param>
		public void MakeFirstPageOfDocumentActive(DocumentControl document) {
			Assertions.ArgumentNotNull(document != null);
			MakePageActiveAndClearSelection(document.FirstPage);
		}

		/// <summary>
		/// Делает активной страницу, стоящую рядом с текущей активной (горизонтально).
		/// </summary>
		/// <param name="toRight">true - следующая по порядку, false - предыдущая</param>
		public void MoveActivePageHorizontally(bool toRight) {
			PageControl page = findHorizontallyAdjacentPage(_activePage, toRight);
			if(page != null)
				MakePageActiveAndClearSelection(page);
		}

		/// <summary>
		/// Делает активной страницу, стоящую рядом с текущей активной (вертикально).
		/// </summary>
		/// <param name="toDown">true - вниз, false - вверх.</param>
		public void MoveActivePageVertically(bool toDown) {
			PageControl page = findVerticallyAdjacentPage(_activePage, toDown);
			if(page != null)
				MakePageActiveAndClearSelection(page);

		}

		/// <summary>
		/// Выделяет к имеющемуся набору выделенных страниц ещё одну. Новая страница становится активной.
		/// </summary>
		/// <param name="page">Страница, которую нужно выделить.</param>
		public void AddPageToSelectionAndMakeActive(PageControl page) {
			Assertions.ArgumentNotNull(page != null);
			// Clicking the active page again does nothing. The active page must not be removed
			// from or re-added to the selection.
			if(_activePage == page)
				return;
			ActivePage = page;
			ActiveDocument = page.Document;
			addPageToSelection(page);
		}

		/// <summary>
		/// Снимает выделение со страницы page (если она выделена).
		/// Если страница page была активной, то активной становится одна из невыделенных страниц.
		/// </summary>
		/// <param name="page">Страница, выделение с которой нужно снять.</param>
		public void RemovePageFromSelection(PageControl page) {
			Assertions.ArgumentNotNull(page != null);
			if(_activePage != page) {
				_selectedPages.Remove(page);
				raiseSelectionChanged();
				return;
			}
			// The active page is the only selected page and stays selected, because the selection
			// is never left empty.
			if(_selectedPages.Count <= 1)
				return;
			_selectedPages.Remove(page);
			// After the active page is deselected, the earliest remaining selected page becomes
			// active.
			ActivePage = _selectedPages[0];
			ActiveDocument = _selectedPages[0].Document;
			raiseSelectionChanged();
		}

		/// <summary>
		/// Устанавливает набор выделенных страниц таким образом,
		/// чтобы в него входили все страницы от текущей активной страницы
		/// до заданной страницы selectionEnd. Ставит выделение на selectionEnd.
		/// </summary>
		/// <param name="selectionEnd"></param>
		public void SetSelectionFromActivePageTo(PageControl selectionEnd) {
			// Shift-clicking the active page itself collapses the selection to that one page.
			if(_activePage == selectionEnd) {
				MakePageActiveAndClearSelection(_activePage);
				return;
			}
			setRangeAsSelection(_activePage, selectionEnd);
			raiseSelectionChanged();
			// Remembers the moving end of the range so that later keyboard extension continues
			// from it instead of from the anchor.
			_lastSelectedPage = selectionEnd;
		}

		/// <summary>
		/// Добавляет к набору выделенных страниц страницу, стоящую слева или справа от выделенной.
		/// </summary>
		/// <param name="toRight">True - добавить страницу, стоящую справа, false - стоящую слева.</param>
		public void ExtendSelectionHorizontally(bool toRight) {
			// With one page selected, or no range yet, extension starts at the active page.
			// Otherwise it continues from the last range end, while the active page stays as the
			// anchor.
			PageControl fromPage = (_lastSelectedPage == null || _selectedPages.Count == 1) ? _activePage : _lastSelectedPage;
			PageControl toPage = findHorizontallyAdjacentPage(fromPage, toRight);
			if(toPage != null) {
				SetSelectionFromActivePageTo(toPage);
				_thumbnailPage.PageThumbnails.ScrollToPage(toPage);
			}
		}

		/// <summary>
		/// Добавляет к набору выделенных страниц страницу, стоящую выше или ниже выделенной.
		/// </summary>
		/// <param name="toDown">True - добавить страницу, стоящую ниже, false - стоящую выше.</param>
		public void ExtendSelectionVertically(bool toDown) {
			PageControl fromPage = (_lastSelectedPage == null || _selectedPages.Count == 1) ? _activePage : _lastSelectedPage;
			PageControl toPage = findVerticallyAdjacentPage(fromPage, toDown);
			if(toPage != null) {
				SetSelectionFromActivePageTo(toPage);
				_thumbnailPage.PageThumbnails.ScrollToPage(toPage);
			}
		}

		/// <summary>
		/// Удаляет заданный документ
		/// </summary>
		/// <param name="document"></param>
		public void DeleteDocument(DocumentControl document) {
			// The document has to be in the list. If Remove returns false, the argument check
			// fails.
			Assertions.ArgumentValid(_thumbnailPage.DocumentControls.Remove(document));
			_thumbnailPage.DeletedDocuments.Add(document);
		}

		/// <summary>
		/// Вставляет документ в заданную позицию
		/// </summary>
		/// <param name="documentToInsert"></param>
		/// <param name="insertIndex"></param>
		public void InsertDocument(DocumentControl documentToInsert, int insertIndex) {
			_thumbnailPage.DocumentControls.Insert(insertIndex, documentToInsert);
			_thumbnailPage.DeletedDocuments.Remove(documentToInsert);
		}

		/// <summary>
		/// Вырезает выделенные страницы в буфер обмена
		/// </summary>
		public void CutSelectedPagesToClipboard() {
			// Cut replaces whatever the clipboard held. Pages are stored in on-screen order so
			// that a paste keeps that order.
			_pagesInClipboard.Clear();
			addSelectedPagesToListInRightOrder(_pagesInClipboard);
			List<IUndoablePageOperation> operations = new List<IUndoablePageOperation>();
			deletePages(_pagesInClipboard, operations);
			// The cut operation is added after the delete operations so that the group records
			// both the removal and the clipboard contents.
			operations.Add(new CutOperation(_pagesInClipboard, _activePage, this));
			_undoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));
			raiseCanPastePagesFromClipboardChanged();
		}

		/// <summary>
		/// Задаёт содержимое буфера обмена.
		/// </summary>
		/// <param name="pages"></param>
		public void SetClipboard(IEnumerable<PageControl> pages) {
			_pagesInClipboard.Clear();
			_pagesInClipboard.AddRange(pages);
			raiseCanPastePagesFromClipboardChanged();
		}

		/// <summary>
		/// Вставляет страницы из буфера обмена.
		/// </summary>
		public void PastePagesFromClipboard() {
			List<IUndoablePageOperation> operations = new List<IUndoablePageOperation>();
			_activePage.Document.InsertPages(_pagesInClipboard, _activePage, false, operations);
			// The first pasted page becomes active. This happens before PasteOperation is created,
			// so the operation records it as the new active page.
			MakePageActiveAndClearSelection(_pagesInClipboard[0]);
			operations.Add(new PasteOperation(_pagesInClipboard.ToArray(), _activePage, this));
			// A paste empties the clipboard, so the same pages cannot be pasted twice.
			_pagesInClipboard.Clear();
			_undoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));
			raiseCanPastePagesFromClipboardChanged();
		}

		/// <summary>
		/// Удаляет выделенные в данный момент страницы.
		/// </summary>
		public void DeleteSelectedPages() {
			if(_thumbnailPage.DocumentControls.IsEmpty())
				return;
			List<PageControl> pageList = new List<PageControl>();
			addSelectedPagesToListInRightOrder(pageList);
			// Taken before deletion, while pages still know their document. If the document is
			// still present afterwards, its first page becomes active.
			DocumentControl firstDocument = pageList[0].Document;
			List<IUndoablePageOperation> operations = new List<IUndoablePageOperation>();
			deletePages(pageList, operations);
			foreach(DocumentControl document in _thumbnailPage.DocumentControls)
				if(document == firstDocument) {
					MakeFirstPageOfDocumentActive(document);
					break;
				}
			_undoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));
		}

		/// <summary>
		/// Перетаскивает выделенные страницы в точку, выбранную на активной точке вставки.
		/// </summary>
		public void MakeDrop() {
			// Dropping onto a page that is itself being dragged does nothing.
			if(_selectedPages.Contains(_activeInsertPoint.Page))
				return;
			List<PageControl> pagesToMove = new List<PageControl>();
			addSelectedPagesToListInRightOrder(pagesToMove);
			List<IUndoablePageOperation> operations = new List<IUndoablePageOperation>();
			foreach(PageControl page in pagesToMove)
				operations.Add(deletePage(page));
			// Empty documents are removed before the insert, so that a source emptied by the move
			// is gone before the target is changed.
			if(deleteEmptyDocuments(operations))
				_thumbnailPage.PageThumbnails.UpdateDocuments();

			DocumentControl pasteDocument = _activeInsertPoint.Page.Document;
			pasteDocument.InsertPages(pagesToMove, _activeInsertPoint.Page, _activeInsertPoint.IsRight, operations);
			// A second pass catches documents left empty by the insert.
			if(deleteEmptyDocuments(operations))
				_thumbnailPage.PageThumbnails.UpdateDocuments();
			else
				MakePageActiveAndClearSelection(pagesToMove[0]);
			_undoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));
		}

		/// <summary>
		/// Нужно ли начать перетаскивание страниц, если щелкнули по точке clickCoordinates,
		/// а теперь мышь находится в точке mouseCoordinates?
		/// </summary>
		/// <param name="clickCoordinates"></param>
		/// <param name="mouseCoordinates"></param>
		public static bool ShouldStartDragging(Point clickCoordinates, Point mouseCoordinates) {
			if(!App.CanModifyBatch)
				return false;
			// The pointer has to move more than 5 units on either axis before a drag starts, so
			// that small jitter during a click is not taken for a drag. Dragging is never started
			// when the batch cannot be modified.
			return Math.Abs(clickCoordinates.X - mouseCoordinates.X) > 5 || Math.Abs(clickCoordinates.Y - mouseCoordinates.Y) > 5;
		}

		/// <summary>
		/// Поворачивает выделенные страницы на 90 градусов по часовой стрелке.
		/// </summary>
		public void RotateSelectedPagesClockwise() {
			IUndoablePageOperation[] operations = new IUndoablePageOperation[_selectedPages.Count];
			for(int i = 0; i < _selectedPages.Count; i++) {
				// The page's and document's changed flags are captured before they are set, so
				// that undo can restore them.
				operations[i] = new PageRotationOperation(_selectedPages[i], DocumentPageRotation.Degree90,
					_selectedPages[i].IsChanged, _selectedPages[i].Document.IsChanged);
				_selectedPages[i].RotateClockwise();
				_selectedPages[i].IsChanged = true;
				_selectedPages[i].Document.IsChanged = true;
			}
			_undoableOperations.AddOperation(new UndoableOperationGroup(operations));
		}

		/// <summary>
		/// Поворачивает выделенные страницы на 180 градусов.
		/// </summary>
		public void RotateSelectedPages180() {
			IUndoablePageOperation[] operations = new IUndoablePageOperation[_selectedPages.Count];
			for(int i = 0; i < _selectedPages.Count; i++) {
				operations[i] = new PageRotationOperation(_selectedPages[i], DocumentPageRotation.Degree180,
					_selectedPages[i].IsChanged, _selectedPages[i].Document.IsChanged);
				_selectedPages[i].Rotate180();
				_selectedPages[i].IsChanged = true;
				_selectedPages[i].Document.IsChanged = true;
			}
			_undoableOperations.AddOperation(new UndoableOperationGroup(operations));
		}

		/// <summary>
		/// Поворачивает выделенные страницы на 90 градусов против часовой стрелки.
		/// </summary>
		public void RotateSelectedPagesCounterclockwise() {
			IUndoablePageOperation[] operations = new IUndoablePageOperation[_selectedPages.Count];
			for(int i = 0; i < _selectedPages.Count; i++) {
				operations[i] = new PageRotationOperation(_selectedPages[i], DocumentPageRotation.Degree270,
					_selectedPages[i].IsChanged, _selectedPages[i].Document.IsChanged);
				_selectedPages[i].RotateCounterclockwise();
				_selectedPages[i].IsChanged = true;
				_selectedPages[i].Document.IsChanged = true;
			}
			_undoableOperations.AddOperation(new UndoableOperationGroup(operations));
		}

		/// <summary>
		/// Выгружает задание.
		/// </summary>
		public void ExportTask() {
			// Export and recognition close the task through DocumentRouter with different
			// arguments. Export then returns to the batch list.
			DocumentRouter documentRouter = new DocumentRouter(_thumbnailPage, 800, true);
			documentRouter.TaskClosed += exportTaskClosed;
			documentRouter.CloseTask();
		}

		/// <summary>
		/// Распознаёт задание
		/// </summary>
		public void RecognizeTask() {
			DocumentRouter documentRouter = new DocumentRouter(_thumbnailPage, 200, false);
			documentRouter.TaskClosed += recognizeTaskClosed;
			documentRouter.CloseTask();
		}

		#endregion

		#region Работа с документами

		/// <summary>
		/// Разбивает документ после страницы активной точки вставки.
		/// </summary>
		public void SplitDocument() {
			PageControl page = _activeInsertPoint.Page;
			// The insert point is cleared before splitting, because the split changes the page
			// layout it belongs to.
			ActiveInsertPoint = null;
			splitDocument(page);
			_thumbnailPage.PageThumbnails.UpdateDocuments();
			// The split page stays in the original document, so the focus lands on the first half.
			MakeFirstPageOfDocumentActive(page.Document);
		}

		/// <summary>
		/// Выделяет и делает активным документ document.
		/// </summary>
		/// <param name="document"></param>
		public void SelectDocumentAndMakeActive(DocumentControl document) {
			Assertions.ArgumentNotNull(document != null);
			ActivePage = document.FirstPage;
			ActiveDocument = document;
			_selectedPages.Clear();
			_selectedPages.AddRange(document.Pages);
			raiseSelectionChanged();
		}

		/// <summary>
		/// Выделяет к имеющемуся набору выделенных страниц ещё один документ.
		/// </summary>
		/// <param name="document"></param>
		public void AddDocumentToSelectionAndMakeActive(DocumentControl document) {
			Assertions.ArgumentNotNull(document != null);
			ActivePage = document.FirstPage;
			ActiveDocument = document;
			_selectedPages.AddRange(document.Pages.Where(page => !_selectedPages.Contains(page)).ToList());
			raiseSelectionChanged();
		}

		/// <summary>
		/// Снимает выделение со страниц документа document (если он выделен).
		/// Если документ document был активным, то активным становится другой выделенный документ.
		/// </summary>
		/// <param name="document">Страница, выделение с которой нужно снять.</param>
		public bool DeselectDocument(DocumentControl document) {
			// Deselecting is refused when at most one document is selected, so that some document
			// always stays selected. Returns false in that case.
			int selectedDocumentsCount = 0;
			foreach(DocumentControl doc in _thumbnailPage.DocumentControls)
				if(doc.State.IsSelected())
					selectedDocumentsCount++;
			if(selectedDocumentsCount <= 1)
				return false;

			Assertions.ArgumentNotNull(document != null);
			bool isActiveDocumentDeleting = false;
			foreach(PageControl page in document.Pages) {
				if(page == _activePage)
					isActiveDocumentDeleting = true;
				_selectedPages.Remove(page);
			}

			if(isActiveDocumentDeleting) {
				// The last remaining selected page becomes the active one.
				ActivePage = _selectedPages.Last();
				ActiveDocument = _selectedPages.Last().Document;
			}
			raiseSelectionChanged();
			return true;
		}

		/// <summary>
		/// Объединяет выделенные документы с имеющимся активным.
		/// </summary>
		public void MergeSelectedDocuments() {
			// The indexes are paired with selectedDocuments in the same order, so that undo can
			// put each merged document back in its position.
			List<int> selectedDocumentIndexes =
				new List<int>(_thumbnailPage.DocumentControls.Select(
					(document, index) => document.State.IsSelected() ? index : -1).Where(index => index >= 0));
			List<DocumentControl> selectedDocuments =
				new List<DocumentControl>(_thumbnailPage.DocumentControls.Where(document => document.State.IsSelected()));
			List<PageControl> lastPages =
				new List<PageControl>(selectedDocuments.Select(document => document.LastPage));
			// The undo operation is recorded before the merge, while every document still has its
			// own pages and last page.
			_undoableOperations.AddOperation(new MergeDocumentsOperation(selectedDocuments, selectedDocumentIndexes,
				 lastPages, selectedDocuments[0].IsChanged, this));
			MergeDocuments(selectedDocuments);
			_thumbnailPage.PageThumbnails.UpdateDocuments();
			MakeFirstPageOfDocumentActive(selectedDocuments[0]);
		}

		/// <summary>
		/// Объединить список документов с имеющимся активным.
		/// </summary>
		public void MergeDocuments(List<DocumentControl> documents) {
			Assertions.ArgumentNotNull(documents != null);
			Assertions.ArgumentValid(documents.Count > 1);
			// The first document absorbs the pages of the others, in order. Each absorbed document
			// is moved to the deleted list, and its state is reset.
			DocumentControl activeDocument = documents[0];
			for(int i = 1; i < documents.Count; i++) {
				// Добавляем страницы
				List<PageControl> pages = new List<PageControl>(documents[i].Pages);
				// Pages are detached from their source before they are added to the target, so
				// that no page belongs to two documents.
				documents[i].DeleteAllPages();
				activeDocument.AddPages(pages);
				documents[i].State = TaskElementState.Normal;
				// Удаляем документы
				_thumbnailPage.DocumentControls.Remove(documents[i]);
				_thumbnailPage.DeletedDocuments.Add(documents[i]);
			}
			activeDocument.IsChanged = true;
		}

		public void SetNoPages() {
			ActivePage = null;
			ActiveDocument = null;
		}

		public void SelectAllPages() {
			_selectedPages.Clear();
			foreach(DocumentControl document in _thumbnailPage.DocumentControls)
				foreach(PageControl page in document.Pages)
					_selectedPages.Add(page);
			raiseSelectionChanged();
		}

		/// <summary>
		/// Переходит к предыдущей странице с ошибкой
		/// </summary>
		public void GoToPreviousError() {
			if(ActiveDocument != null)
				goToPreviousError(_thumbnailPage.DocumentControls.IndexOf(ActiveDocument));
		}

		/// <summary>
		/// Переходит к следующей странице с ошибкой
		/// </summary>
		public void GoToNextError() {
			if(ActiveDocument != null)
				goToNextError(_thumbnailPage.DocumentControls.IndexOf(ActiveDocument));
		}
		#endregion

		#region Проверка ошибок сшивки
		/// <summary>
		/// Проверяет правила сшивки и выводит сообщения об ошибках
		/// </summary>
		public void CheckRules() {
			AssemblingErrorChecker checker = new AssemblingErrorChecker(_thumbnailPage);
			checker.ErrorsChecked += assemblingErrorsChecked;
			checker.CheckAssemblingErrors();
		}
		#endregion

		/// <summary>
		/// Изменяет название раздела у выбранных страниц
		/// </summary>
		/// <param name="newSection">Новое название раздела</param>

		public void ChangeSectionsOfSelectedPages(string newSection) {
			if(newSection == null)
				return;
			List<IUndoablePageOperation> operationList = new List<IUndoablePageOperation>();
			foreach(PageControl page in _selectedPages) {
				Assertions.OperationValid(page.Document == _activeDocument);
				if(page.SectionName != newSection) {
					ChangeSectionOperation operation = new ChangeSectionOperation(page, page.SectionName, newSection,
						page.IsChanged, page.Document.IsChanged);
					operationList.Add(operation);
					page.SectionName = newSection;
					page.IsChanged = true;
					page.Document.IsChanged = true;
				}
			}
			if(!operationList.IsEmpty())
				UndoableOperations.AddOperation(new UndoableOperationGroup(operationList.ToArray()));
		}

		#region Methods and properties for event raising
		void raiseActivePageChanged(ObjectChangedEventArgs<PageControl> e) {
			if(ActivePageChanged != null)
				ActivePageChanged(this, e);
		}

		void raiseActiveDocumentChanged(ObjectChangedEventArgs<DocumentControl> e) {
			if(ActiveDocumentChanged != null)
				ActiveDocumentChanged(this, e);
		}

		void raiseSelectionChanged() {
			if(SelectionChanged != null)
				SelectionChanged(this, EventArgs.Empty);
		}

		void raiseCanPastePagesFromClipboardChanged() {
			if(CanPastePagesFromClipboardChanged != null)
				CanPastePagesFromClipboardChanged(this, EventArgs.Empty);
		}
		#endregion

		#region Methods for working with selected pages
		/// <summary>
		/// Выделяет страницу page и снимает выделение со всех остальных страниц.
		/// </summary>
		/// <param name="page">Страница, выбор которой нужно сделать единственным.</param>
		void makeOnePageSelected(PageControl page) {
			Assertions.ArgumentNotNull(page != null);
			// SelectionChanged is raised only when the selection actually changes.
			if(_selectedPages.Count != 1 || _selectedPages[0] != page) {
				_selectedPages.Clear();
				_selectedPages.Add(page);
				raiseSelectionChanged();
			}
		}

		/// <summary>
		/// Выделяет страницу page, не снимая выделения с остальных.
		/// </summary>
		/// <param name="page">Страница, которую нужно выделить.</param>
		void addPageToSelection(PageControl page) {
			Assertions.ArgumentNotNull(page != null);
			if(!_selectedPages.Contains(page)) {
				_selectedPages.Add(page);
				raiseSelectionChanged();
			}
		}

		/// <summary>
		/// Устанавливает набор выделенных страниц таким образом,
		/// чтобы в него входили страницы от rangeStart до rangeEnd включительно.
		/// </summary>
		/// <param name="rangeStart"></param>
		/// <param name="rangeEnd"></param>
		void setRangeAsSelection(PageControl rangeStart, PageControl rangeEnd) {
			// Walks every page in display order. The first of the two ends found starts the range,
			// whichever it is, and the range stops at the other. Example: with pages A, B, C, D,
			// both (B,D) and (D,B) select B, C, D. When the ends are the same page, selection is
			// never closed and runs to the last page.
			_selectedPages.Clear();
			bool isPageSelected = false;
			foreach(DocumentControl document in _thumbnailPage.DocumentControls) {
				foreach(PageControl page in document.Pages) {
					if(isPageSelected)
						_selectedPages.Add(page);
					if(page == rangeStart || page == rangeEnd) {
						if(isPageSelected)
							return;
						_selectedPages.Add(page);
						isPageSelected = true;
					}
				}
			}
			return;
		}
		#endregion

		#region Methods for finding adjacent pages
		/// <summary>
		/// Находит страницу, стоящую рядом с текущей.
		/// </summary>
		/// <param name="currentPage">Текущая страница.</param>
		/// <param name="toRight">true - найти страницу, стоящую правее, false - стоящую левее.</param>
		/// <returns>Найденная страница.</returns>
		PageControl findHorizontallyAdjacentPage(PageControl currentPage, bool toRight) {
			// Moving past a document's edge continues into the neighbouring document: its first
			// page when moving right, its last page when moving left. Returns null at either end
			// of the list.
			PageControl resultPage = currentPage.Document.FindAdjacentPage(currentPage, toRight);
			if(resultPage == null) {	// Страницу нужно искать в других документах
				int documentIndex = _thumbnailPage.DocumentControls.IndexOf(currentPage.Document);
				documentIndex += toRight ? 1 : -1;
				if(documentIndex < 0 || documentIndex >= _thumbnailPage.DocumentControls.Count)
					return null;
				resultPage = toRight ? _thumbnailPage.DocumentControls[documentIndex].FirstPage : _thumbnailPage.DocumentControls[documentIndex].LastPage;
			}
			return resultPage;
		}

		/// <summary>
		/// Находит страницу, стоящую рядом с текущей.
		/// </summary>
		/// <param name="currentPage">Текущая страница.</param>
		/// <param name="toDown">true - найти страницу, стоящую ниже, false - стоящую выше.</param>
		/// <returns>Найденная страница.</returns>
		PageControl findVerticallyAdjacentPage(PageControl currentPage, bool toDown) {
			int currentDocumentIndex = _thumbnailPage.DocumentControls.IndexOf(currentPage.Document);
			// The rows and columns come from the WrapPanel layout, so the result depends on the
			// current arrangement of the thumbnails.
			int currentColumn = WrapPanel.GetChildColumn(currentPage);
			int currentRow = WrapPanel.GetChildRow(currentPage);
			int newRow = currentRow + (toDown ? 1 : -1);
			// Если currentPage в первом ряду и toDown == false, ищем в предыдущем документе
			if(newRow < 0) {
				currentDocumentIndex--;
				if(currentDocumentIndex >= 0)
					return _thumbnailPage.DocumentControls[currentDocumentIndex].FindColumnInLastRow(currentColumn);
				return null;
			}
			// Если страница в последнем ряду и toDown == true, ищем в следующем документе
			if(newRow > WrapPanel.GetChildRow(currentPage.Document.LastPage)) {
				currentDocumentIndex++;
				if(currentDocumentIndex < _thumbnailPage.DocumentControls.Count)
					return _thumbnailPage.DocumentControls[currentDocumentIndex].FindColumnInFirstRow(currentColumn);
				return null;
			}
			// Находим страницу в том же документе
			PageControl nearestPage = null;
			// Picks the page in the target row with the same column. When that row is shorter, it
			// takes the row's last page. Example: moving down from column 3 into a two-page row
			// lands on column 2.
			foreach(PageControl page in currentPage.Document.Pages) {
				if(WrapPanel.GetChildRow(page) == newRow) {
					nearestPage = page;
					if(WrapPanel.GetChildColumn(page) == currentColumn)
						break;
				} else if(nearestPage != null)
					break;
			}
			return nearestPage;
		}
		#endregion

		#region Methods for deleting pages
		void deletePages(IEnumerable<PageControl> pages, List<IUndoablePageOperation> operations) {
			foreach(PageControl page in pages)
				operations.Add(deletePage(page));
			// When no document was removed, the first document's first page becomes active. This
			// needs at least one document to remain.
			if(deleteEmptyDocuments(operations))
				_thumbnailPage.PageThumbnails.UpdateDocuments();
			else
				MakeFirstPageOfDocumentActive(_thumbnailPage.DocumentControls[0]);
		}

		/// <summary>
		/// Удаляет страницу page и снимает её выделение.
		/// Не добавляет операцию в список выполненных.
		/// Не меняет свойство IsChanged у оставшихся документов.
		/// </summary>
		/// <param name="page">Страница, которую нужно удалить.</param>
		/// <returns></returns>
		DeletePageOperation deletePage(PageControl page) {
			DocumentControl document = page.Document;
			// The index and the changed flag are captured before deletion so that undo can put the
			// page back in the same place.
			int pageIndex = page.IndexInDocument;
			bool documentIsChanged = document.IsChanged;
			document.DeletePage(page);
			_selectedPages.Remove(page);
			page.State = TaskElementState.Normal;
			return new DeletePageOperation(page, document, pageIndex, document.IsEmpty ? null : document.FirstPage, documentIsChanged);
		}

		/// <summary>
		/// Удаляет все пустые документы, находящиеся на странице, и добавляет операции в список operations.
		/// </summary>
		/// <returns>Были ли удалены документы.</returns>
		bool deleteEmptyDocuments(List<IUndoablePageOperation> operations) {
			bool wereDocumentsDeleted = false;
			// Walks backwards, so that RemoveAt does not shift the indexes still to be visited.
			// The index recorded for each operation is the position it is restored to.
			for(int i = _thumbnailPage.DocumentControls.Count - 1; i >= 0; i--) {
				if(_thumbnailPage.DocumentControls[i].IsEmpty) {
					DocumentControl document = _thumbnailPage.DocumentControls[i];
					document.State = TaskElementState.Normal;
					if(_thumbnailPage.DocumentControls.Count > 1)
						App.LastDocumentId = _thumbnailPage.DocumentControls.Next(i).Id;
					_thumbnailPage.DocumentControls.RemoveAt(i);
					wereDocumentsDeleted = true;
					operations.Add(new DeleteDocumentOperation(document, i, _activePage, this));
					_thumbnailPage.DeletedDocuments.Add(document);
				}
			}
			return wereDocumentsDeleted;
		}
		#endregion

		#region Other methods
		/// <summary>
		/// Добавляет выделенные страницы к списку переданных страниц в том же порядке, что и на странице.
		/// </summary>
		/// <param name="pageList"></param>
		void addSelectedPagesToListInRightOrder(List<PageControl> pageList) {
			Assertions.ArgumentNotNull(pageList != null);
			foreach(DocumentControl document in _thumbnailPage.DocumentControls)
				foreach(PageControl page in document.Pages)
					if(_selectedPages.Contains(page))
						pageList.Add(page);
		}

		/// <summary>
		/// Обновляет весь экран после отмены или повторного выполнения операции, если требуется.
		/// </summary>
		void operationUndoOrRedoed(object sender, OperationUndoOrRedoedPageEventArgs e) {
			// Operations that change document structure rebuild the whole view. Otherwise only the
			// active page is restored: the one before the operation on undo, the one after it on
			// redo.
			if(e.Operation.NeedCompleteViewUpdate)
				_thumbnailPage.PageThumbnails.UpdateDocuments();
			else if(e.IsUndoed) {
				MakePageActiveAndClearSelection(e.Operation.OldActivePage);
			} else {
				MakePageActiveAndClearSelection(e.Operation.NewActivePage);
			}
		}

		/// <summary>
		/// Разбивает документ splitDocument после страницы splitPage.
		/// Вызывать эту функцию можно только если splitPage не последняя на документе.
		/// </summary>
		/// <param name="splitPage"></param>
		void splitDocument(PageControl splitPage) {
			DocumentControl document = splitPage.Document;
			bool oldIsChanged = document.IsChanged;
			// The pages after splitPage move into a new document that uses the same template and
			// is placed directly after the original.
			List<PageControl> newDocumentPages = document.DeletePagesAfter(splitPage);
			DocumentControl newDocument = DocumentControl.CreateNewDocument(document.CurrentTemplateId, newDocumentPages, _thumbnailPage);
			int newDocumentIndex = _thumbnailPage.DocumentControls.IndexOf(document);
			Assertions.ArgumentValid(newDocumentIndex != -1);
			_thumbnailPage.DocumentControls.Insert(newDocumentIndex + 1, newDocument);
			_undoableOperations.AddOperation(new SplitDocumentOperation(document, newDocument, oldIsChanged, newDocumentIndex, splitPage, this));
		}
		#endregion

		#region Error navigation methods
		void goToNextError(int startIndex) {
			// A document that still needs field verification takes priority over assembly errors.
			// The document editor is opened for it and the assembly-error search is skipped.
			if(openDocumentNeedVerification(true))
				return;
			for(int i = startIndex + 1; i < _thumbnailPage.DocumentControls.Count; i++) {
				if(_thumbnailPage.DocumentControls[i].HasAssemblingErrors) {
					MakeFirstPageOfDocumentActive(_thumbnailPage.DocumentControls[i]);
					return;
				}
			}
			// The start is -1 only on a full forward pass that has already wrapped. A start of 0
			// whose first document has no errors has also covered every document, so the operator
			// is told there are none instead of being asked to recheck.
			if(startIndex == -1 || (startIndex == 0 && !_thumbnailPage.DocumentControls[0].HasAssemblingErrors)) {
				InformationChildWindow errorWindow = new InformationChildWindow(StrRes.NoAssemblingErrors);
				errorWindow.Show();
			} else
				promptCheckAssemblingErrors(false);
		}

		void goToPreviousError(int startIndex) {
			if(openDocumentNeedVerification(false)) {
				return;
			}
			for(int i = startIndex - 1; i >= 0; i--) {
				if(_thumbnailPage.DocumentControls[i].HasAssemblingErrors) {
					MakeFirstPageOfDocumentActive(_thumbnailPage.DocumentControls[i]);
					return;
				}
			}
			// The start equals Count only on a full backward pass that has already wrapped, so the
			// operator is told there are no errors instead of being asked again.
			if(startIndex == _thumbnailPage.DocumentControls.Count) {
				InformationChildWindow errorWindow = new InformationChildWindow(StrRes.NoAssemblingErrors);
				errorWindow.Show();
			} else
				promptCheckAssemblingErrors(true);
		}

		/// <summary>
		/// Scans documents from the first (fromFirst) or from the last. It opens the editor on the
		/// first one whose XML needs verification and whose editor is not forbidden. Returns true
		/// once the editor has been opened. A document with null DocumentXml is passed over.
		/// </summary>
		bool openDocumentNeedVerification(bool fromFirst) {
			int i = fromFirst ? 0 : _thumbnailPage.DocumentControls.Count - 1;
			while(i >= 0 && i < _thumbnailPage.DocumentControls.Count) {
				DocumentControl document = _thumbnailPage.DocumentControls[i];
				if(document.DocumentXml != null
					&& document.DocumentXml.DocumentXmlNeedsVerification
					&& !document.DocumentXml.IsDocumentEditorForbidden) {
					App.InitialFocusMode = fromFirst ? OpenDocumentMode.Verification : OpenDocumentMode.VerificationFromLast;
					App.OpenDocumentEditor(document.Id);
					return true;
				}
				i += fromFirst ? 1 : -1;
			}
			return false;
		}

		void promptCheckAssemblingErrors(bool isBeginning) {
			_isBeginning = isBeginning;
			YesNoWindow question = new YesNoWindow(isBeginning ? StrRes.PromptCheckAssemblingErrorsBeginning :
				StrRes.PromptCheckAssembilngErrorsEnd, DialogButton.Yes);
			question.Closed += promptCheckErrorsWindowClosed;
			question.Show();
		}

		void promptCheckErrorsWindowClosed(object sender, EventArgs e) {
			YesNoWindow question = (YesNoWindow)sender;
			if(question.UserChoice == DialogButton.Yes)
				CheckRules();
			else {
				// The out-of-range start indexes make the search cover every document: Count for a
				// backward pass, -1 for a forward pass. They are also the values that make the
				// navigator show "no errors" instead of asking again, so the prompt cannot repeat
				// endlessly.
				if(_isBeginning)
					goToPreviousError(_thumbnailPage.DocumentControls.Count);
				else
					goToNextError(-1);
			}
		}

		/// <summary>
		/// Runs after a full rule check. The cached images and document lists are dropped so that
		/// the thumbnail view is rebuilt from fresh data.
		/// </summary>
		void assemblingErrorsChecked(object sender, EventArgs e) {
			App.PageImages.Clear();
			App.DocumentControls.Clear();
			App.DeletedDocuments.Clear();
			App.HideWaitingWindow();
			App.ShowThumbnailViewAfterErrorCheck();
		}
		#endregion

		#region Task exporting methods
		void exportTaskClosed(object sender, RequestCompletedEventArgs e) {
			if(!e.IsSuccessful) {
				closeTaskFailed(e.Error);
				return;
			}
			App.NavigateToBatchList(800);
		}

		void closeTaskFailed(Exception error) {
			ApplicationLogger.WriteExceptionToLog(error);
			App.HideWaitingWindow();
			InformationChildWindow errorWindow = new InformationChildWindow(StrRes.ClosingTaskFailed);
			errorWindow.Show();
		}

		void recognizeTaskClosed(object sender, RequestCompletedEventArgs e) {
			if(!e.IsSuccessful) {
				closeTaskFailed(e.Error);
				return;
			}
			RecognitionChildWindow recognitionWindow = new RecognitionChildWindow();
			recognitionWindow.Show();
		}
		#endregion
		#region Sending documents methods
		/// <summary>
		/// Отсылает выделенные документы на стадию
		/// </summary>
		/// <param name="window">Параметры отсылки документов</param>
		public void SendDocumentsToStage(SendToStageWindow window) {
			// Only documents whose state is selected are sent. With none selected nothing happens
			// and no check is started.
			_sentDocumentIds.Clear();
			foreach(DocumentControl document in _thumbnailPage.DocumentControls) {
				if(document.State.IsSelected())
					_sentDocumentIds.Add(document.Id);
			}
			if(_sentDocumentIds.Count == 0)
				return;
			_sendWindow = window;
			AssemblingErrorChecker checker = new AssemblingErrorChecker(_thumbnailPage);
			checker.ErrorsChecked += errorsChecked;
			checker.CheckAssemblingErrors();
		}

		/// <summary>
		/// Sending goes ahead whatever the check found. The check runs first so that errors are
		/// evaluated before the task is created. _sendWindow and _sentDocumentIds hold the
		/// parameters captured when SendDocumentsToStage was called.
		/// </summary>
		void errorsChecked(object sender, EventArgs e) {
			App.ShowWaitingWindow(StrRes.SendingDocuments);
			AsyncApplicationServer applicationServer = new AsyncApplicationServer();
			applicationServer.TaskCreated += taskCreated;
			applicationServer.ExecuteCreateTask(App.GeneralInformation.SessionId,
				_sendWindow.ExternalStageId, _sendWindow.TaskPriority, _sendWindow.Comment,
				_sendWindow.UserId, _sentDocumentIds.ToArray());
		}

		void taskCreated(object sender, RequestCompletedEventArgs e) {
			if(e.IsSuccessful) {
				App.PageImages.Clear();
				App.DocumentControls.Clear();
				App.DeletedDocuments.Clear();
				App.HideWaitingWindow();
				App.ShowThumbnailViewAfterErrorCheck();
			} else {
				ApplicationLogger.WriteExceptionToLog(e.Error);
				App.HideWaitingWindow();
				InformationChildWindow errorWindow = new InformationChildWindow(StrRes.SendDocumentsFailed);
				errorWindow.Show();
			}
		}
		#endregion
	}
}
