/*
 * Records a page deletion so that it can be reversed. The constructor captures the deleted page,
 * its owning document, the index the page held, the page to activate afterwards and the document's
 * changed flag from before the delete. Undo reinserts the page at that index and restores the
 * flag, and Redo deletes the same page again. The stored index must be the page's position at the
 * time of deletion, or Undo puts the page back in the wrong order.
 */
namespace Torlatix.WelleLia.WebStations.TaskView {
	public class DeletePageOperation : IUndoablePageOperation {
		private Torlatix.WelleLia.WebStations.TaskView.PageControl _deletedPage;
		private Torlatix.WelleLia.WebStations.TaskView.DocumentControl _parentDocument;
		private int _pageIndex;
		private Torlatix.WelleLia.WebStations.TaskView.PageControl _newActivePage;
		private bool _documentIsChangedBeforeDelete;

		public DeletePageOperation (Torlatix.WelleLia.WebStations.TaskView.PageControl deletedPage, Torlatix.WelleLia.WebStations.TaskView.DocumentControl parentDocument, int pageIndex, Torlatix.WelleLia.WebStations.TaskView.PageControl newActivePage, bool documentIsChangedBeforeDelete)
		{
			this._pageIndex = pageIndex;
			this._documentIsChangedBeforeDelete = documentIsChangedBeforeDelete;
			this._newActivePage = newActivePage;
			Torlatix.WelleLia.WebStations.Verification.Assertions.ArgumentNotNull((deletedPage != null));
			this._deletedPage = deletedPage;
			Torlatix.WelleLia.WebStations.Verification.Assertions.ArgumentNotNull((parentDocument != null));
			this._parentDocument = parentDocument;
		}

		public bool NeedCompleteViewUpdate {
			get { return false; }
		}

		/// <summary>
		/// The deleted page is reported as the old active page, so the page that was active before
		/// the operation is taken to be the one removed.
		/// </summary>
		public Torlatix.WelleLia.WebStations.TaskView.PageControl OldActivePage {
			get { return this._deletedPage; }
		}

		public Torlatix.WelleLia.WebStations.TaskView.PageControl NewActivePage {
			get { return this._newActivePage; }
		}

		public void Undo ()
		{
			this._parentDocument.InsertPage(this._deletedPage, this._pageIndex);
			// The flag is restored after InsertPage, whatever InsertPage may have set. Undoing a
			// delete on a document that was unchanged therefore leaves it unchanged again.
			this._parentDocument.IsChanged = this._documentIsChangedBeforeDelete;
		}

		public void Redo ()
		{
			// Redo leaves IsChanged to DeletePage, and only Undo restores the saved flag.
			this._parentDocument.DeletePage(this._deletedPage);
		}
	}
}
