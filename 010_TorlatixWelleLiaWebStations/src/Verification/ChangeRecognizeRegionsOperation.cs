/*
 * Records one change to a data field's RerecognizeRegions flag as an undoable step: Redo applies
 * the stored value and Undo applies its negation. It reports no changed fields or borders.
 */
using System.Collections.Generic;


namespace Torlatix.WelleLia.WebStations.Verification
{
	public class ChangeRecognizeRegionsOperation : IUndoableOperation
	{
		private DocumentDataField _dataField;
		private bool _newValue;


		public IEnumerable<DocumentField> ChangedFields
		{
			get { return new DocumentField[0]; }
		}

		public IEnumerable<IRegionBorder> ChangedBorders
		{
			get { return new IRegionBorder[0]; }
		}


		public ChangeRecognizeRegionsOperation( DocumentDataField dataField, bool newValue )
		{
			_newValue = newValue;
			Assertions.ArgumentNotNull( dataField != null );

			_dataField = dataField;
		}


		public void Undo()
		{
			_dataField.RerecognizeRegions = !_newValue;
		}

		public void Redo()
		{
			_dataField.RerecognizeRegions = _newValue;
		}
	}
}
