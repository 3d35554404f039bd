/*
 * Moves the pages after a break page out of one document into a new document placed right after
 * it, and can reverse that move. Redo and Undo shift the same pages between the two documents and
 * add or remove the new document through the presenter.
 */
using System.Collections.Generic;

using Torlatix.WelleLia.WebStations.Verification;

namespace Torlatix.WelleLia.WebStations.TaskView
{
	public class SplitDocumentOperation : IUndoablePageOperation
	{
		private DocumentControl _splittedDocument;
		private DocumentControl _newDocument;
		private PageControl _breakPage;
		private bool _isDocumentChangedBeforeSplit;
		private int _documentIndex;
		private ThumbnailPresenter _presenter;

		public SplitDocumentOperation(DocumentControl splittedDocument, DocumentControl newDocument, bool isDocumentChangedBeforeSplit, int documentIndex,
			PageControl breakPage, ThumbnailPresenter presenter)
		{
			_isDocumentChangedBeforeSplit = isDocumentChangedBeforeSplit;
			_documentIndex = documentIndex;
			Assertions.ArgumentNotNull(splittedDocument != null);
			_splittedDocument = splittedDocument;
			Assertions.ArgumentNotNull(newDocument != null);
			_newDocument = newDocument;
			Assertions.ArgumentNotNull(breakPage != null);
			_breakPage = breakPage;
			Assertions.ArgumentNotNull(presenter != null);
			_presenter = presenter;
		}

		public bool NeedCompleteViewUpdate
		{
			get
			{
				return true;
			}
		}

		public PageControl OldActivePage
		{
			get
			{
				return _splittedDocument.FirstPage;
			}
		}

		public PageControl NewActivePage
		{
			get
			{
				return _splittedDocument.FirstPage;
			}
		}

		public void Undo()
		{
			// Take a copy of the page list first so the pages can still be handed back after the
			// new document is emptied.
			List<PageControl> pages = new List<PageControl>(_newDocument.Pages);
			_newDocument.DeleteAllPages();
			_presenter.DeleteDocument(_newDocument);
			_splittedDocument.AddPages(pages);
			// Restores the changed flag recorded before the split, so undoing leaves the document
			// marked as it was.
			_splittedDocument.IsChanged = _isDocumentChangedBeforeSplit;
		}

		public void Redo()
		{
			List<PageControl> pages = _splittedDocument.DeletePagesAfter(_breakPage);
			_newDocument.AddPages(pages);
			// Insert just after the split document, e.g. a document at index 2 gets its new part
			// at index 3.
			_presenter.InsertDocument(_newDocument, _documentIndex + 1);
		}
	}
}
