using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Windows;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Where a field lies on a page image: the page, the rectangles (in page-image pixels), the recognition status
	/// and whether the region counts as matched (found by recognition or placed by the operator). A region is not
	/// changed in place: MatchRegion and UnmatchRegion give the new region that the field's SetRegion takes.
	/// </summary>
	public class FieldRegion : IEnumerable<Rect>
	{
		private readonly string _id;
		private int _pageId;
		private readonly FieldRegionStatus _status;
		private readonly bool _isMatched;
		private readonly List<Rect> _rectangles;

		public FieldRegion(string id, int pageId, FieldRegionStatus status, bool isManuallyMatched, IEnumerable<Rect> rectangles)
		{
			Assertions.ArgumentNotNull(id != null);
			_id = id;
			_pageId = pageId;
			_status = status;
			_isMatched = isManuallyMatched;
			_rectangles = rectangles == null ? new List<Rect>() : new List<Rect>(rectangles);
		}

		public FieldRegion(string id, int pageId, FieldRegionStatus status, bool isManuallyMatched, params Rect[] rectangles)
			: this(id, pageId, status, isManuallyMatched, (IEnumerable<Rect>)rectangles)
		{
		}

		public string Id
		{
			get { return _id; }
		}

		public int PageId
		{
			get { return _pageId; }
		}

		public FieldRegionStatus Status
		{
			get { return _status; }
		}

		public bool IsMatched
		{
			get { return _isMatched; }
		}

		public IList<Rect> Rectangles
		{
			get { return _rectangles; }
		}

		public IEnumerator<Rect> GetEnumerator()
		{
			return _rectangles.GetEnumerator();
		}

		IEnumerator IEnumerable.GetEnumerator()
		{
			return _rectangles.GetEnumerator();
		}

		/// <summary>
		/// A region read with no page (negative id) is placed on the first page of the field's section.
		/// </summary>
		public void UpdatePageId(DocumentField field)
		{
			if (_pageId >= 0 || field == null)
				return;
			DocumentSection section = field.Section;
			if (section != null && section.HasPages)
				_pageId = section.FirstPageId;
		}

		/// <summary>
		/// The same region matched to new rectangles, on pageId or, when it is negative, on the same page.
		/// </summary>
		public virtual FieldRegion MatchRegion(IEnumerable<Rect> newRectangles, int pageId = -1)
		{
			return new FieldRegion(_id, pageId < 0 ? _pageId : pageId, FieldRegionStatus.Matched, true, newRectangles.ToList());
		}

		/// <summary>
		/// The same region without rectangles and marked unmatched.
		/// </summary>
		public virtual FieldRegion UnmatchRegion()
		{
			return new FieldRegion(_id, _pageId, FieldRegionStatus.Unmatched, false, new Rect[0]);
		}
	}
}
