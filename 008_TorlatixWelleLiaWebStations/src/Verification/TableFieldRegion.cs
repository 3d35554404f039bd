/*
 * Describes a table's region on a page: columns as left and right x positions, and horizontal
 * separators as y positions. Matched regions keep these lists; unmatched regions keep empty ones.
 * MatchRegion builds a new matched region for new rectangles and shifts the grid with the table.
 * An empty id is replaced with a prefixed generated id that IsNewTableRegionId recognises.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;

using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class TableColumn
	{
		public TableColumn(int id, int leftPos, int rightPos)
		{
			_id = id;
			_leftPos = leftPos;
			_rightPos = rightPos;
		}

		public int Id
		{
			get { return _id; }
			set { _id = value; }
		}

		public int LeftPos
		{
			get { return _leftPos; }
			set { _leftPos = value; }
		}

		public int RightPos
		{
			get { return _rightPos; }
			set { _rightPos = value; }
		}

		private int _id;
		private int _leftPos;
		private int _rightPos;
	}

	public class TableFieldRegion : FieldRegion
	{
		public TableFieldRegion(string id, int pageId, FieldRegionStatus status, bool isMatched, IEnumerable<Rect> rectangles,
			IEnumerable<TableColumn> columns, IEnumerable<int> horzSeparators) : base(updateId(id), pageId, status, isMatched, rectangles)
		{
			if (isMatched)
			{
				Assertions.ArgumentNotNull(columns != null);
				_columns = new List<TableColumn>(columns);
				if (_columns.Count == 0)
				{
					// A matched region always ends up with at least one column. With none given,
					// one column spanning the first rectangle is added, so this path reads
					// Rectangles[0].
					_columns.Add(new TableColumn(0, (int)Rectangles[0].Left, (int)Rectangles[0].Right));
				}
				Assertions.ArgumentNotNull(horzSeparators != null);
				_horzSeparators = new List<int>(horzSeparators);
			}
			else
			{
				_columns = new List<TableColumn>();
				_horzSeparators = new List<int>();
			}
		}

		public IList<TableColumn> Columns
		{
			get { return _columns; }
		}

		public IList<int> HorzSeparators
		{
			get { return _horzSeparators; }
		}

		public static bool IsNewTableRegionId(string id)
		{
			return id.StartsWith(newTableBlockIdPrefix);
		}

		public static bool IsNewTableRegion(FieldRegion region)
		{
			Assertions.ArgumentNotNull(region != null);
			return region is TableFieldRegion && IsNewTableRegionId(region.Id);
		}

		public override FieldRegion MatchRegion(IEnumerable<Rect> newRectangles, int pageID = -1)
		{
			List<int> separators = new List<int>();
			List<TableColumn> columns = new List<TableColumn>();

			if (IsMatched)
			{
				int xDiff = 0;
				int yDiff = 0;
				Rect rect = Rectangles.First();
				Rect newRect = newRectangles.First();
				// The grid moves only when the new first rectangle has the old one's size. For
				// example, an old X of 100 and a new X of 130 shifts every column by 30. A resized
				// rectangle keeps the old positions.
				if (rect.Width == newRect.Width && rect.Height == newRect.Height)
				{
					xDiff = (int)Math.Round(newRect.X - rect.X);
					yDiff = (int)Math.Round(newRect.Y - rect.Y);
				}
				for (int i = 0; i < HorzSeparators.Count; i++)
				{
					separators.Add(HorzSeparators[i] + yDiff);
				}

				foreach (TableColumn column in Columns)
				{
					columns.Add(new TableColumn(column.Id, column.LeftPos + xDiff, column.RightPos + xDiff));
				}
			}

			// A negative pageID, the default, keeps the current page.
			return new TableFieldRegion(Id, pageID < 0 ? PageId : pageID, FieldRegionStatus.Matched, true, newRectangles, columns, separators);
		}

		public override FieldRegion UnmatchRegion()
		{
			return new TableFieldRegion(Id, PageId, FieldRegionStatus.Unmatched, false, null, null, null);
		}

		private static int newTableBlockIdIndex = 0;
		private static readonly string newTableBlockIdPrefix = "*";

		private static string updateId(string id)
		{
			if (id.Length == 0)
			{
				id = newTableBlockIdPrefix + newTableBlockIdIndex.ToString();
				newTableBlockIdIndex++;
			}
			return id;
		}

		private List<TableColumn> _columns;
		private List<int> _horzSeparators;
	}
}
