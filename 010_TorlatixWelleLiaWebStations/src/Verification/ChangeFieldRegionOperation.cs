/*
 * Records a change of one field's region as an undoable operation, holding the field, its old and
 * new rectangles and a flag passed in by the caller.
 */
using System.Collections.Generic;
using System.Windows;

namespace Torlatix.WelleLia.WebStations.Verification {
    public class ChangeFieldRegionOperation : IUndoableOperation {
        private DocumentField _field;
        private Rect _oldCoordinates;
        private Rect _newCoordinates;
        private bool _isRegionModifiedBeforeOperation;

        public ChangeFieldRegionOperation(DocumentField field, Rect oldCoordinates, Rect newCoordinates,
            bool isRegionModifiedBeforeOperation) {
            _isRegionModifiedBeforeOperation = isRegionModifiedBeforeOperation;

            Assertions.ArgumentNotNull(field != null);
            _field = field;

            Assertions.ArgumentNotNull(oldCoordinates != null);
            _oldCoordinates = oldCoordinates;

            Assertions.ArgumentNotNull(newCoordinates != null);
            _newCoordinates = newCoordinates;
        }

        /// <summary>
        /// Reports only the field passed to the constructor, as a new one-element array on each
        /// read.
        /// </summary>
        public IEnumerable<DocumentField> ChangedFields {
            get { return new DocumentField[] { _field }; }
        }

        /// <summary>
        /// No region border is reported as changed: this is always an empty array.
        /// </summary>
        public IEnumerable<IRegionBorder> ChangedBorders {
            get { return new IRegionBorder[] { }; }
        }

        public void Undo() {
        }

        public void Redo() {
        }
    }
}
