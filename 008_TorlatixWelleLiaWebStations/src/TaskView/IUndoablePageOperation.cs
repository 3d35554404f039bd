namespace Torlatix.WelleLia.WebStations.TaskView {

    /// <summary>
    /// Represents an operation that can be undone at document's page. E.g. Rotation, Mirroring, Clusterization, SplitPageAfter, etc.
    /// </summary>
    public interface IUndoablePageOperation {
        /// <summary>
        /// Indicates whether need to update the position of pages of document after operation
        /// </summary>
        bool NeedCompleteViewUpdate {
            // When true, the positions of all pages are rebuilt instead of only the active page
            // being refreshed.
            get;
        }
        /// <summary>
        /// Returns the page, before operation
        /// </summary>
        PageControl OldActivePage {
            // Page to make active again after Undo.
            get;
        }
        /// <summary>
        /// Returns the page, after operation
        /// </summary>
        PageControl NewActivePage {
            // Page to make active after the operation or after Redo.
            get;
        }

        /// <summary>
        /// Cancels this operation. The next call of <see cref="Redo" /> will perform this operation again
        /// </summary>
        void Undo();
        /// <summary>
        /// Repeats this operation after <see cref="Undo" />
        /// </summary>
        void Redo();
    }
}
