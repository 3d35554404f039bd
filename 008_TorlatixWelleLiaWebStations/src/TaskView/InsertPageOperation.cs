/*
 * Records the insertion of a page into a document as an undoable step. Redo inserts the stored
 * page at the stored index and marks both page and document changed. Undo deletes that page and
 * restores the two changed flags saved at construction. The active page moves from the page that
 * was active before to the inserted page.
 */
using Torlatix.WelleLia.WebStations.Verification;

namespace Torlatix.WelleLia.WebStations.TaskView
{
    public class InsertPageOperation : IUndoablePageOperation
    {
        private PageControl _insertedPage;
        private DocumentControl _parentDocument;
        private int _pageIndex;
        private bool _documentIsChangedBeforeInsert;
        private bool _pageIsChangedBeforeInsert;
        private PageControl _oldActivePage;

        public InsertPageOperation(PageControl insertedPage, DocumentControl parentDocument, int pageIndex,
            PageControl oldActivePage, bool documentIsChangedBeforeInsert, bool pageIsChangedBeforeInsert)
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

        public bool NeedCompleteViewUpdate
        {
            get
            {
                return false;
            }
        }

        public PageControl OldActivePage
        {
            get
            {
                return _oldActivePage;
            }
        }

        public PageControl NewActivePage
        {
            get
            {
                return _insertedPage;
            }
        }

        public void Undo()
        {
            // The flags are written after DeletePage, so the saved values are what remain,
            // whatever the delete itself set.
            _parentDocument.DeletePage(_insertedPage);
            _insertedPage.IsChanged = _pageIsChangedBeforeInsert;
            _parentDocument.IsChanged = _documentIsChangedBeforeInsert;
        }

        public void Redo()
        {
            // Relies on the document holding the same pages as when the step was recorded, so that
            // the stored index still points to where the page first went.
            _parentDocument.InsertPage(_insertedPage, _pageIndex);
            _insertedPage.IsChanged = true;
            _parentDocument.IsChanged = true;
        }
    }
}
