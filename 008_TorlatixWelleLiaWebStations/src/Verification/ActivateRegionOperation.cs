/*
 * Undoable step that makes a border's region the view's active region. Redo looks up the region
 * that FindCurrentFieldRegion returns for the stored border and assigns it to ActiveRegion. Undo
 * does nothing, and both change lists are always empty.
 */
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class ActivateRegionOperation : IUndoableOperation
	{
		private RegionView _regionView;

		private IRegionBorder _activeRegion;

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

		public ActivateRegionOperation(RegionView regionView, IRegionBorder activeRegion)
		{
			Assertions.ArgumentNotNull(regionView != null);
			_regionView = regionView;
			Assertions.ArgumentNotNull(activeRegion != null);
			_activeRegion = activeRegion;
		}

		public void Undo()
		{
		}

		public void Redo()
		{
			// The stored border is resolved through FindCurrentFieldRegion rather than assigned
			// directly.
			_regionView.ActiveRegion = _regionView.FindCurrentFieldRegion(_activeRegion);
		}
	}
}
