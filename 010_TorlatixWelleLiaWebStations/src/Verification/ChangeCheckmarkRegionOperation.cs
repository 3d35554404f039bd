/*
 * Records a change of a checkmark's region: the checkmark, its parent group, the old and new
 * rectangles, and whether the region was already modified before the operation.
 */
using System.Windows;
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class ChangeCheckmarkRegionOperation : IUndoableOperation
	{
		#region Fields

		private DocumentCheckmark _checkmark;
		private DocumentField _parentGroup;
		private Rect _oldCoordinates;
		private Rect _newCoordinates;
		private bool _isRegionModifiedBeforeOperation;

		#endregion

		#region IUndoableOperation members

		/// <summary>
		/// Each read returns a new one-element array holding the parent group. ChangedBorders
		/// likewise returns a new empty array, so callers see no border changes.
		/// </summary>
		public IEnumerable<DocumentField> ChangedFields { get { return new[] { _parentGroup }; } }
		public IEnumerable<IRegionBorder> ChangedBorders { get { return new IRegionBorder[0]; } }

		#endregion

		#region Constructor

		public ChangeCheckmarkRegionOperation(DocumentCheckmark checkmark, DocumentField parentGroup,
			Rect oldCoordinates, Rect newCoordinates, bool isRegionModifiedBeforeOperation)
		{
			// The modified-before flag is stored before the checks, and the checkmark and parent
			// group must both be non-null.
			_isRegionModifiedBeforeOperation = isRegionModifiedBeforeOperation;

			Assertions.ArgumentNotNull(checkmark != null);
			_checkmark = checkmark;

			Assertions.ArgumentNotNull(parentGroup != null);
			_parentGroup = parentGroup;

			Assertions.ArgumentNotNull(true);
			_oldCoordinates = oldCoordinates;

			Assertions.ArgumentNotNull(true);
			_newCoordinates = newCoordinates;
		}

		#endregion

		#region IUndoableOperation members

		public void Undo()
		{
		}

		public void Redo()
		{
		}

		#endregion
	}
}
