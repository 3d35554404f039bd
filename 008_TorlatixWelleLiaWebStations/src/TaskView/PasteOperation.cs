/*
 * Records a paste so that undoing and redoing it acts only on the clipboard held by a
 * ThumbnailPresenter. Undo puts the stored pages back on the clipboard, and Redo replaces them
 * with an empty array. The active page is the same before and after.
 */
using Torlatix.WelleLia.WebStations.Verification;

namespace Torlatix.WelleLia.WebStations.TaskView
{
	public class PasteOperation : IUndoablePageOperation
	{
		private PageControl[] _pages;
		private PageControl _activePage;
		private ThumbnailPresenter _presenter;

		public PasteOperation(PageControl[] pages, PageControl activePage, ThumbnailPresenter presenter)
		{
			Assertions.ArgumentNotNull(pages != null);
			_pages = pages;

			Assertions.ArgumentNotNull(activePage != null);
			_activePage = activePage;

			Assertions.ArgumentNotNull(presenter != null);
			_presenter = presenter;
		}

		#region IUndoablePageOperation Members

		/// <summary>
		/// Only the clipboard changes, so no complete view update is requested.
		/// </summary>
		public bool NeedCompleteViewUpdate
		{
			get { return false; }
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
			_presenter.SetClipboard(_pages);
		}

		public void Redo()
		{
			_presenter.SetClipboard(new PageControl[0]);
		}

		#endregion
	}
}
