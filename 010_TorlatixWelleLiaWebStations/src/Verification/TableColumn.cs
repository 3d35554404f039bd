/*
 * Mutable table column record: an id plus left and right x positions, in the same coordinates as
 * the region rectangles that columns are built from.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
	public class TableColumn {
		private int _id;
		private int _leftPos;
		private int _rightPos;

		public TableColumn (int id, int leftPos, int rightPos)
		{
			this._id = id;
			this._leftPos = leftPos;
			this._rightPos = rightPos;
		}

		public int Id {
			get { return this._id; }
			set { this._id = value; }
		}

		public int LeftPos {
			get { return this._leftPos; }
			set { this._leftPos = value; }
		}

		public int RightPos {
			get { return this._rightPos; }
			set { this._rightPos = value; }
		}
	}
}
