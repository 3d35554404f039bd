/*
 * Undoable removal of one region border. Redo removes the region that FindCurrentFieldRegion
 * returns for the stored border. Undo adds a border back for the stored field at the stored
 * RegionIndex, passing null as the third argument. Both change lists are always empty.
 */
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class RemoveRegionBorderOperation : IUndoableOperation
	{
		private IRegionBorder _regionBorder;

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

		public RemoveRegionBorderOperation(IRegionBorder regionBorder, RegionView regionView)
		{
			Assertions.ArgumentNotNull(regionBorder != null);
			_regionBorder = regionBorder;
			Assertions.ArgumentNotNull(regionView != null);
			_regionView = regionView;
		}

		public void Undo()
		{
			_regionView.RegionBorderPresenter.AddRegionBorder(_regionBorder.Field, _regionBorder.RegionIndex, null);
		}

		public void Redo()
		{
			_regionView.RegionBorderPresenter.RemoveRegionBorder(_regionView.FindCurrentFieldRegion(_regionBorder));
		}
	}
}
