/*
 * Field region for a table that also stores column bounds and horizontal separator positions. A
 * region created with an empty id gets a generated id of "*" plus a static counter, and
 * IsNewTableRegionId recognises that prefix. MatchRegion builds a matched copy at new rectangles,
 * shifting columns and separators by how far the first rectangle moved. UnmatchRegion builds an
 * unmatched copy with no rectangles, columns or separators.
 */
using System.Collections.Generic;
using System.Linq;
using System.Windows;

namespace Torlatix.WelleLia.WebStations.Verification {
	public class TableFieldRegion : FieldRegion {
		private static readonly string newTableBlockIdPrefix = "*";

		/// <summary>
		/// Counter shared by all instances: the first empty id becomes *0, and the next becomes *1.
		/// </summary>
		private static int newTableBlockIdIndex = 0;

		private List<TableColumn> _columns;

		private List<int> _horzSeparators;

		public TableFieldRegion (string id, int pageId, FieldRegionStatus status, bool isMatched, System.Collections.Generic.IEnumerable<System.Windows.Rect> rectangles, System.Collections.Generic.IEnumerable<TableColumn> columns, System.Collections.Generic.IEnumerable<int> horzSeparators) : base(updateId(id), pageId, status, isMatched, rectangles)
		{
			if (isMatched) {
				Assertions.ArgumentNotNull((columns != null));
				_columns = new List<TableColumn>(columns);
				// A matched region with no columns gets a single column 0 spanning the first
				// rectangle. Left 10.6 and Right 200.2 become 10 and 200 because the cast
				// truncates, and at least one rectangle is needed.
				if ((_columns.Count == 0)) {
					_columns.Add(new TableColumn(0, ((int)(Rectangles[0].Left)), ((int)(Rectangles[0].Right))));
				}
				Assertions.ArgumentNotNull((horzSeparators != null));
				_horzSeparators = new List<int>(horzSeparators);
				return ;
			}
			// Unmatched regions keep empty lists and ignore any columns and separators passed in.
			_columns = new List<TableColumn>();
			_horzSeparators = new List<int>();
		}

		public static bool IsNewTableRegionId (string id)
		{
			return id.StartsWith(newTableBlockIdPrefix);
		}

		public static bool IsNewTableRegion (FieldRegion region)
		{
			Assertions.ArgumentNotNull((region != null));
			return ((region as TableFieldRegion) != null) && IsNewTableRegionId(region.Id);
		}

		private static string updateId (string id)
		{
			if ((id.Length == 0)) {
				id = (newTableBlockIdPrefix + new System.Text.StringBuilder().Append(newTableBlockIdIndex).ToString());
				newTableBlockIdIndex += 1;
			}
			return id;
		}

		public System.Collections.Generic.IList<TableColumn> Columns {
			get { return this._columns; }
		}

		public System.Collections.Generic.IList<int> HorzSeparators {
			get { return this._horzSeparators; }
		}

		public override Torlatix.WelleLia.WebStations.Verification.FieldRegion MatchRegion (System.Collections.Generic.IEnumerable<System.Windows.Rect> newRectangles, int pageID = -1)
		{
			var newHorzSeparators = new List<int>();
			var newColumns = new List<TableColumn>();
			if (IsMatched) {
				int deltaX = 0;
				int deltaY = 0;
				Rect r1 = Rectangles.First();
				Rect r2 = newRectangles.First();
				// The shift applies only when the first rectangle keeps its size. r1 at (100,50)
				// and r2 at (130,40) give deltaX 30 and deltaY -10, while a resized region keeps
				// its positions unchanged.
				if (r1.Width == r2.Width && r1.Height == r2.Height) {
					deltaX = (int)System.Math.Round(r2.X - r1.X);
					deltaY = (int)System.Math.Round(r2.Y - r1.Y);
				}
				for (int i = 0; i < HorzSeparators.Count; i++) {
					newHorzSeparators.Add(HorzSeparators[i] + deltaY);
				}
				foreach (TableColumn column in Columns) {
					newColumns.Add(new TableColumn(column.Id, column.LeftPos + deltaX, column.RightPos + deltaX));
				}
			}
			// Because isMatched is true, an unmatched source, whose lists are empty, gets one
			// column spanning the first new rectangle, so newRectangles must be non-empty. A
			// pageID below 0 keeps the current page.
			return new TableFieldRegion(Id, pageID < 0 ? PageId : pageID, FieldRegionStatus.Matched, true, newRectangles, newColumns, newHorzSeparators);
		}

		public override Torlatix.WelleLia.WebStations.Verification.FieldRegion UnmatchRegion ()
		{
			return new TableFieldRegion(Id, PageId, FieldRegionStatus.Unmatched, false, null, null, null);
		}
	}
}
