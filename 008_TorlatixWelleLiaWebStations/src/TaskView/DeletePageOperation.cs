/*
 * Records one page deletion so that it can be undone and redone. It keeps the removed page, its
 * document, its former index, the page to activate next, and the document's changed flag from
 * before the delete. Undo puts the page back and restores that flag, and Redo deletes the page
 * again.
 */
using System.Windows;
using System.Windows.Controls;
using Torlatix.WelleLia.WebStations.Verification;

namespace Torlatix.WelleLia.WebStations.TaskView
{
    public class DeletePageOperation : IUndoablePageOperation
    {
        private PageControl _deletedPage;
        private DocumentControl _parentDocument;
        private int _pageIndex;
        private PageControl _newActivePage;
        /// <summary>
        /// Taken before the deletion marked the document as changed, so Undo can return the
        /// document to its earlier clean or dirty state.
        /// </summary>
        private bool _documentIsChangedBeforeDelete;

        public DeletePageOperation( PageControl deletedPage, DocumentControl parentDocument, int pageIndex, PageControl newActivePage, bool documentIsChangedBeforeDelete )
        {
            _pageIndex = pageIndex;
            _documentIsChangedBeforeDelete = documentIsChangedBeforeDelete;
            _newActivePage = newActivePage;
            Assertions.ArgumentNotNull( deletedPage != null );
            _deletedPage = deletedPage;
            Assertions.ArgumentNotNull( parentDocument != null );
            _parentDocument = parentDocument;
        }

        public bool NeedCompleteViewUpdate
        {
            get { return false; }
        }

        public PageControl OldActivePage
        {
            get { return _deletedPage; }
        }

        public PageControl NewActivePage
        {
            get { return _newActivePage; }
        }

        public void Undo()
        {
            // The page goes back at its recorded index, so it reappears in its old position rather
            // than at the end.
            _parentDocument.InsertPage( _deletedPage, _pageIndex );
            _parentDocument.IsChanged = _documentIsChangedBeforeDelete;
        }

        public void Redo()
        {
            _parentDocument.DeletePage( _deletedPage );
        }
    }
}
