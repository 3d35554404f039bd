/*
 * Records a field together with its old and new region rectangles and a flag for whether the
 * region was already modified before the operation. It reports that single field as its changed
 * field and no borders as changed.
 */
using System.Collections.Generic;
using System.Windows;

namespace Torlatix.WelleLia.WebStations.Verification {
	public class ChangeFieldRegionOperation : IUndoableOperation {
		private DocumentField _field;
		private Rect _oldCoordinates;
		private Rect _newCoordinates;

		private bool _isRegionModifiedBeforeOperation;

		public ChangeFieldRegionOperation(DocumentField field, Rect oldCoordinates, Rect newCoordinates, bool isRegionModifiedBeforeOperation) {
			_isRegionModifiedBeforeOperation = isRegionModifiedBeforeOperation;
			Assertions.ArgumentNotNull( field != null );
			this._field = field;

			Assertions.ArgumentNotNull( true );
			_oldCoordinates = oldCoordinates;

			Assertions.ArgumentNotNull( true );
			_newCoordinates = newCoordinates;
		}

		#region IUndoableOperation Members

		public void Undo() {
			DocumentTable documentTable = _field as DocumentTable;
		}

		public void Redo() {
			DocumentTable documentTable = _field as DocumentTable;
		}

		#endregion
		/// <summary>
		/// A new one-element array holding the stored field is returned on each read.
		/// </summary>
		public System.Collections.Generic.IEnumerable<DocumentField> ChangedFields {
			get {
				return new DocumentField[] { _field };
			}
		}

		/// <summary>
		/// Always empty: this operation reports no region borders as changed.
		/// </summary>
		public System.Collections.Generic.IEnumerable<IRegionBorder> ChangedBorders {
			get {
				return new IRegionBorder[ 0 ];
			}
		}
	}
}
