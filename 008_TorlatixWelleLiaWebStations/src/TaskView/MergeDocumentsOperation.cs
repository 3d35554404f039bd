using System.Collections.Generic;
using System.Linq;
using System.Net.Browser;
using System.Windows;
using Torlatix.WelleLia.WebStations.Verification;

namespace Torlatix.WelleLia.WebStations.TaskView
{
	/// <summary>
	/// Details of merging documents operation.
	/// </summary>
	public class MergeDocumentsOperation : IUndoablePageOperation
	{
		/// <summary>
		/// Index 0 is the target that receives all pages; each list is matched by index with
		/// _mergedDocumentIndices and _lastPages.
		/// </summary>
		private readonly List<DocumentControl> _mergedDocuments;
		private readonly List<int> _mergedDocumentIndices;
		/// <summary>
		/// Last page of each document before the merge; these mark where pages are split again on
		/// undo.
		/// </summary>
		private readonly List<PageControl> _lastPages;
		private readonly DocumentControl _targetDocument;
		private readonly bool _isTargetDocumentChangedBeforeMerge;
		ThumbnailPresenter _presenter;

		/// <summary>
		/// Initializes the new instance of the MergeDocumentsOperation class
		/// </summary>
		public MergeDocumentsOperation(List<DocumentControl> mergedDocuments, List<int> mergedDocumentIndices,
			List<PageControl> lastPages, bool isTargetDocumentChangedBeforeMerge, ThumbnailPresenter presenter)
		{
			_isTargetDocumentChangedBeforeMerge = isTargetDocumentChangedBeforeMerge;
			Assertions.ArgumentNotNull(presenter != null);
			_presenter = presenter;

			Assertions.ArgumentNotNull(mergedDocuments != null);
			// A merge needs at least two documents.
			Assertions.ArgumentValid(mergedDocuments.Count > 1);
			_mergedDocuments = mergedDocuments;
			_targetDocument = _mergedDocuments[0];

			Assertions.ArgumentNotNull(mergedDocumentIndices != null);
			Assertions.ArgumentValid(mergedDocumentIndices.Count == mergedDocuments.Count);
			_mergedDocumentIndices = mergedDocumentIndices;

			Assertions.ArgumentNotNull(lastPages != null);
			Assertions.ArgumentValid(lastPages.Count == mergedDocuments.Count);
			_lastPages = lastPages;
		}

		/// <summary>
		/// Needed <see cref="IViewUpdatingOperation"/> implementation
		/// </summary>
		public bool NeedCompleteViewUpdate
		{
			get { return true; }
		}

		/// <summary>
		/// Needed <see cref="IPageToPageOperation"/> implementation
		/// </summary>
		public PageControl OldActivePage
		{
			get { return _targetDocument.FirstPage; }
		}

		/// <summary>
		/// Needed <see cref="IPageToPageOperation"/> implementation
		/// </summary>
		public PageControl NewActivePage
		{
			get { return _targetDocument.FirstPage; }
		}

		/// <summary>
		/// Needed <see cref="IUndoableOperation"/> implementation
		/// </summary>
		public void Undo()
		{
			// Delete pages that was added to the first document.
			List<PageControl> pagesDeleted = _targetDocument.DeletePagesAfter(_lastPages[0]);

			// Split pages and set them to corresponding source documents.
			int doc_i = 1;
			foreach (PageControl page in pagesDeleted)
			{
				// Pages are handed to the current source document until its recorded last page is
				// reached, then to the next one. For example, with last pages {A2, B3, C1} the
				// pages B1..B3 go to document 1 and C1 to document 2.
				_mergedDocuments[doc_i].AddPage(page);

				if (page == _lastPages[doc_i])
					doc_i++;
			}

			// Insert source documents on their original places.
			for (int i = 1; i < _mergedDocuments.Count; i++)
					_presenter.InsertDocument(_mergedDocuments[i], _mergedDocumentIndices[i]);
			
			// Clear the target document IsChanged marker if there were no changes before documents merge.
			_targetDocument.IsChanged = _isTargetDocumentChangedBeforeMerge;
		}

		/// <summary>
		/// Needed <see cref="IUndoableOperation"/> implementation
		/// </summary>
		public void Redo()
		{
			// Redo does the merge again through the presenter from the same document list.
			_presenter.MergeDocuments(_mergedDocuments);
		}
	}
}
