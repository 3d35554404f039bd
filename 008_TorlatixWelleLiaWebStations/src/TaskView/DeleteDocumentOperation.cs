/*
 * Records the deletion of one document so a ThumbnailPresenter can reverse and repeat it. Undo
 * reinserts the stored document control at its stored index, and Redo deletes that same control
 * again. The constructor requires the document, the previous active page and the presenter to be
 * non-null.
 */
using Torlatix.WelleLia.WebStations.Verification;

namespace Torlatix.WelleLia.WebStations.TaskView
{
	public class DeleteDocumentOperation : IUndoablePageOperation
	{
		private DocumentControl _deletedDocument;
		private int _documentIndex;
		private PageControl _oldActivePage;
		private ThumbnailPresenter _presenter;

		public DeleteDocumentOperation(DocumentControl deletedDocument, int documentIndex, PageControl oldActivePage, ThumbnailPresenter presenter)
		{
			// The index is stored before the assertions and is not range-checked here; Undo hands
			// it unchanged to InsertDocument.
			_documentIndex = documentIndex;

			Assertions.ArgumentNotNull(deletedDocument != null);
			_deletedDocument = deletedDocument;

			Assertions.ArgumentNotNull(oldActivePage != null);
			_oldActivePage = oldActivePage;

			Assertions.ArgumentNotNull(presenter != null);
			_presenter = presenter;
		}

		#region IUndoablePageOperation Members

		public bool NeedCompleteViewUpdate
		{
			get { return true; }
		}

		public PageControl OldActivePage
		{
			get { return _oldActivePage; }
		}

		/// <summary>
		/// There is no page to activate after a deletion, so only OldActivePage is given.
		/// </summary>
		public PageControl NewActivePage
		{
			get { return null; }
		}

		public void Undo()
		{
			_presenter.InsertDocument(_deletedDocument, _documentIndex);
		}

		public void Redo()
		{
			_presenter.DeleteDocument(_deletedDocument);
		}

		#endregion
	}
}
