/*
 * Records a section rename on one page as an undoable step. The constructor changes nothing on the
 * page: it only stores the old name, the new name and the page's and document's changed flags as
 * they were before the rename. Redo writes the new name and marks both page and document changed.
 * Undo writes the old name and restores both saved flags.
 */
using Torlatix.WelleLia.WebStations.Verification;

namespace Torlatix.WelleLia.WebStations.TaskView
{
    public class ChangeSectionOperation : IUndoablePageOperation
    {
        private PageControl _page;
        private string _oldSectionName;
        private string _newSectionName;
        /// <summary>
        /// Saved before the rename so that Undo returns an unchanged page to unchanged, and does
        /// not only restore its old name.
        /// </summary>
        private bool _isPageChangedBeforeOperation;
        private bool _isDocumentChangedBeforeOperation;

        public ChangeSectionOperation(PageControl page, string oldSectionName, string newSectionName,
            bool isPageChangedBeforeOperation, bool isDocumentChangedBeforeOperation)
        {
            _oldSectionName = oldSectionName;
            _newSectionName = newSectionName;
            _isPageChangedBeforeOperation = isPageChangedBeforeOperation;
            _isDocumentChangedBeforeOperation = isDocumentChangedBeforeOperation;

            Assertions.ArgumentNotNull(page != null);
            _page = page;
        }

        public bool NeedCompleteViewUpdate
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// The rename stays on one page, so the old and new active page are both that page.
        /// </summary>
        public PageControl OldActivePage
        {
            get
            {
                return _page;
            }
        }

        public PageControl NewActivePage
        {
            get
            {
                return _page;
            }
        }

        public void Undo()
        {
            _page.SectionName = _oldSectionName;
            _page.IsChanged = _isPageChangedBeforeOperation;
            _page.Document.IsChanged = _isDocumentChangedBeforeOperation;
        }

        public void Redo()
        {
            _page.SectionName = _newSectionName;
            _page.IsChanged = true;
            _page.Document.IsChanged = true;
        }
    }
}
