/*
 * Undoable step that adds a field's border to the view. Redo hands the stored border's field to
 * the border presenter, and Undo removes the region that FindCurrentFieldRegion returns for the
 * stored border. Both change lists are always empty.
 */
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class AddRegionOperation : IUndoableOperation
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

		public AddRegionOperation(IRegionBorder regionBorder, RegionView regionView)
		{
			Assertions.ArgumentNotNull(regionBorder != null);
			_regionBorder = regionBorder;
			Assertions.ArgumentNotNull(regionView != null);
			_regionView = regionView;
		}

		public void Undo()
		{
			// Redo passes only the field to the presenter, so the border to remove is resolved
			// through FindCurrentFieldRegion rather than taken to be _regionBorder itself.
			_regionView.RegionBorderPresenter.RemoveFieldBorder(_regionView.FindCurrentFieldRegion(_regionBorder));
		}

		public void Redo()
		{
			_regionView.RegionBorderPresenter.AddFieldBorder(_regionBorder.Field);
		}
	}
}
