/*
 * Undoable switch of a border's region between two stored FieldRegion values. Undo applies the old
 * value and Redo the new one to the region that FindCurrentFieldRegion returns for the stored
 * border, then moves the handles to the active border. All four constructor arguments are asserted
 * to be non-null, and both change lists stay empty.
 */
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class ChangeRegionOperation : IUndoableOperation
	{
		private IRegionBorder _regionBorder;

		private FieldRegion _oldRegion;

		private FieldRegion _newRegion;

		private RegionView _regionView;

		public IEnumerable<DocumentField> ChangedFields
		{
			get 
			{
				return new DocumentField[0];
			}
		}

		public IEnumerable<IRegionBorder> ChangedBorders
		{
			get 
			{
				return new IRegionBorder[0];
			}
		}

		public ChangeRegionOperation(IRegionBorder regionBorder, FieldRegion oldRegion, FieldRegion newRegion, RegionView regionView)
		{
			Assertions.ArgumentNotNull(regionBorder != null);
			_regionBorder = regionBorder;
			Assertions.ArgumentNotNull(oldRegion != null);
			_oldRegion = oldRegion;
			Assertions.ArgumentNotNull(newRegion != null);
			_newRegion = newRegion;
			Assertions.ArgumentNotNull(regionView != null);
			_regionView = regionView;
		}

		public void Undo()
		{
			_regionView.FindCurrentFieldRegion(_regionBorder).SetNewRegion(_oldRegion);
			// Repositions the handles after the region changes so they match the active border.
			_regionView.HandlePresenter.MoveHandlesToActiveBorder();
		}

		public void Redo()
		{
			_regionView.FindCurrentFieldRegion(_regionBorder).SetNewRegion(_newRegion);
			_regionView.HandlePresenter.MoveHandlesToActiveBorder();
		}
	}
}
