/*
 * Records one page insertion so it can be undone and redone: Undo deletes the page and restores
 * the page and document change flags saved at construction, while Redo reinserts the page at the
 * saved index and marks both as changed.
 */
using Torlatix.WelleLia.WebStations.Verification;

namespace Torlatix.WelleLia.WebStations.TaskView
{
	public class InsertPageOperation : IUndoablePageOperation
	{
		PageControl _insertedPage;
		DocumentControl _parentDocument;
		int _pageIndex;
		PageControl _oldActivePage;
		/// <summary>
		/// Together with the page flag below, this is what Undo writes back, so a document that was
		/// unchanged before the insert reads as unchanged again after undo.
		/// </summary>
		bool _documentIsChangedBeforeInsert;
		bool _pageIsChangedBeforeInsert;
		public InsertPageOperation(PageControl insertedPage, DocumentControl parentDocument, int pageIndex, PageControl oldActivePage, bool documentIsChangedBeforeInsert, bool pageIsChangedBeforeInsert)
		{
			_pageIndex = pageIndex;
			_documentIsChangedBeforeInsert = documentIsChangedBeforeInsert;
			_pageIsChangedBeforeInsert = pageIsChangedBeforeInsert;

			Assertions.ArgumentNotNull(insertedPage != null);
			_insertedPage = insertedPage;

			Assertions.ArgumentNotNull(parentDocument != null);
			_parentDocument = parentDocument;

			Assertions.ArgumentNotNull(oldActivePage != null);
			_oldActivePage = oldActivePage;
		}

		#region IUndoablePageOperation Members

		public bool NeedCompleteViewUpdate
		{
			get { return false; }
		}

		public PageControl OldActivePage
		{
			get { return _oldActivePage; }
		}

		public PageControl NewActivePage
		{
			get { return _insertedPage; }
		}

		public void Undo()
		{
			_parentDocument.DeletePage(_insertedPage);
			// These flags are set after DeletePage, so the saved values are the ones left in
			// place.
			_insertedPage.IsChanged = _pageIsChangedBeforeInsert;
			_parentDocument.IsChanged = _documentIsChangedBeforeInsert;
		}

		public void Redo()
		{
			// This reuses the index saved at construction, so the page goes back to the position
			// it was first inserted at.
			_parentDocument.InsertPage(_insertedPage, _pageIndex);
			_insertedPage.IsChanged = true;
			_parentDocument.IsChanged = true;
		}

		#endregion
	}
}
