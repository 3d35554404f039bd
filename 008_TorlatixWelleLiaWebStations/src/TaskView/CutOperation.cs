/*
 * Makes a page cut undoable through the clipboard of a ThumbnailPresenter. Redo puts the stored
 * pages on the clipboard, and Undo replaces them with an empty array. The active page is the same
 * before and after the operation, and a null active page requests a complete view update instead.
 */
using System.Collections.Generic;
using Torlatix.WelleLia.WebStations.Verification;

namespace Torlatix.WelleLia.WebStations.TaskView
{
    public class CutOperation : IUndoablePageOperation
    {
        private IEnumerable<PageControl> _pages;
        private PageControl _activePage;
        private ThumbnailPresenter _presenter;

        public CutOperation(IEnumerable<PageControl> pages, PageControl activePage, ThumbnailPresenter presenter)
        {
            Assertions.ArgumentNotNull(pages != null);
            _pages = pages;
            _activePage = activePage;
            Assertions.ArgumentNotNull(presenter != null);
            _presenter = presenter;
        }

        public bool NeedCompleteViewUpdate
        {
            get { return _activePage == null; }
        }

        public PageControl OldActivePage
        {
            get { return _activePage; }
        }

        public PageControl NewActivePage
        {
            get { return _activePage; }
        }

        public void Undo()
        {
            _presenter.SetClipboard(new PageControl[] { });
        }

        public void Redo()
        {
            _presenter.SetClipboard(_pages);
        }
    }
}
