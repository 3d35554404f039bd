/*
 * Records a document deletion so it can be reversed and repeated. The constructor keeps the
 * removed document, the index it had and the page that was active before deletion. Undo passes
 * that document and index to ThumbnailPresenter.InsertDocument, and Redo passes the same document
 * to ThumbnailPresenter.DeleteDocument. The properties report that no page is active after
 * deletion and that the view needs a full update.
 */
using Torlatix.WelleLia.WebStations.Verification;

namespace Torlatix.WelleLia.WebStations.TaskView
{
    /// <summary>
    /// Операция по удалению документа.
    /// </summary>
    public class DeleteDocumentOperation : IUndoablePageOperation
    {
        /// <summary>
        /// Undo reinserts this same control reference, so the removed document keeps its pages and
        /// state.
        /// </summary>
        private DocumentControl _deletedDocument;
        /// <summary>
        /// Position to reinsert at on Undo; it is stored without a range check.
        /// </summary>
        private int _documentIndex;

        private PageControl _oldActivePage;
        private ThumbnailPresenter _presenter;

        /// <summary>
        /// Конструктор.
        /// </summary>
        /// <param name="deletedDocument">Удаленный документ.</param>
        /// <param name="documentIndex">Номер удаленного документа.</param>
        /// <param name="oldActivePage">Старая активная страница.</param>
        public DeleteDocumentOperation(DocumentControl deletedDocument, int documentIndex, PageControl oldActivePage, ThumbnailPresenter presenter)
        {
            _documentIndex = documentIndex;
            
            // The assertion receives the already evaluated condition, so each reference argument
            // must be non-null.
            Assertions.ArgumentNotNull(deletedDocument != null);
            _deletedDocument = deletedDocument;

            Assertions.ArgumentNotNull(oldActivePage != null);
            _oldActivePage = oldActivePage;

            Assertions.ArgumentNotNull(presenter != null);
            _presenter = presenter;
        }

        /// <summary>
        /// Always true: deleting a document requests a full view update rather than a partial one.
        /// </summary>
        public bool NeedCompleteViewUpdate
        {
            get { return true; }
        }

        public PageControl OldActivePage
        {
            get { return _oldActivePage; }
        }
        /// <summary>
        /// После удаления страницы не остается активных страниц.
        /// </summary>
        public PageControl NewActivePage
        {
            get { return null; }
        }

        public void Undo()
        {
            ThumbnailPresenter.InsertDocument(_deletedDocument, _documentIndex);
        }

        public void Redo()
        {
            // Redo removes by reference, not by the stored index.
            ThumbnailPresenter.DeleteDocument(_deletedDocument);
        }
    }
}
