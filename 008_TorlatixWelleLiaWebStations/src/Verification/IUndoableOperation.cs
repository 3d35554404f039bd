namespace Torlatix.WelleLia.WebStations.Verification {
    using System.Collections.Generic;

    /// <summary>
    /// Represents the operation to undo/redo
    /// </summary>
    public interface IUndoableOperation {
        /// <summary>
        /// Gets an enumerator to iterate over the changed fields
        /// </summary>
        IEnumerable<DocumentField> ChangedFields {
            // Fields whose values or regions this operation touched; views refresh these after
            // Undo or Redo.
            get;
        }
        /// <summary>
        /// Gets an enumerator to iterate over the changed borders
        /// </summary>
        IEnumerable<IRegionBorder> ChangedBorders {
            // Borders to redraw after Undo or Redo.
            get;
        }
        /// <summary>
        /// Cancels this operation. The next call of operation <see cref="Redo" /> will return the document to previous state.
        /// </summary>
        void Undo();
        /// <summary>
        /// Repeats this operation. The next call of <see cref="Undo" /> will return the document to previous state.
        /// </summary>
        void Redo();
    }
}
