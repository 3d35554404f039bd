namespace Torlatix.WelleLia.WebStations.Verification {
    using System.Collections.Generic;
    using System.Windows;
    using System.Windows.Controls;

    /// <summary>
    /// Represents the border that surrounds the field of document.
    /// </summary>
    public interface IRegionBorder {
        /// <summary>
        /// Gets the ID of the corresponding <see cref="FieldRegion"/>
        /// </summary>
        string RegionId {
            get;
        }
        /// <summary>
        /// Gets the index of corresponding <see cref="FieldRegion"/> inside the <see cref="DocumentField"/>
        /// </summary>
        int RegionIndex {
            // Position of the region inside its field's region list, so it is meaningful only
            // together with Field.
            get;
        }
        /// <summary>
        /// Gets the ID of corresponding <see cref="DocumentPage"/>
        /// </summary>
        int PageId {
            get;
        }
        /// <summary>
        /// Indicates whether corresponding region is matched
        /// </summary>
        bool IsMatched {
            get;
        }
        /// <summary>
        /// Gets the common bounds of the corresponding field region
        /// </summary>
        Rect CommonRectangle {
            // Bounds that enclose every rectangle in Rectangles.
            get;
        }
        /// <summary>
        /// Gets the set of the corresponding field region bounds
        /// </summary>
        ICollection<Rect> Rectangles {
            // A single region can span several rectangles, for example across lines of text.
            get;
        }
        /// <summary>
        /// Gets corresponding document field
        /// </summary>
        DocumentField Field {
            get;
        }
        /// <summary>
        /// Gets corresponding document field if located in the another cell
        /// </summary>
        DocumentField FieldInFieldView {
            // Differs from Field when the region is shown in another cell of the field view.
            get;
        }
        /// <summary>
        /// Indicates whether corresponding field region can be deleted
        /// </summary>
        bool CanBeDeleted {
            // Callers check this before removing the region.
            get;
        }
        /// <summary>
        /// Gets the region border, where this border is contained, or <see langword="null" />
        /// when this border is child of document field
        /// </summary>
        IRegionBorder ParentBorder {
            // Null only for top-level borders that belong directly to a document field;
            // FindAncestorRectangle returns Rect.Empty in that case.
            get;
        }
        /// <summary>
        /// Gets the child region borders, e.g. group field region borders, or column region borders for TableData
        /// </summary>
        IList<IRegionBorder> ChildBorders {
            // For a table, these are the column borders; for a group, the borders of its member
            // fields.
            get;
        }

        /// <summary>
        /// Adds all controls associated with this border to specified canvas
        /// </summary>
        /// <param name="canvas">Canvas with document pages</param>
        /// <param name="zIndex">Current Z-index value</param>
        void AddToCanvas(Canvas canvas, int zIndex);
        /// <summary>
        /// Removes all controls associated with this border from specified canvas
        /// </summary>
        /// <param name="canvas">Canvas with document pages</param>
        void RemoveFromCanvas(Canvas canvas);
        /// <summary>
        /// Indicates whether <see cref="DocumentPageTab" /> is allowed to scroll the page to the region associated with this border, and if so, gets the region coordinates.
        /// </summary>
        /// <param name="pageCanvas">Canvas with the page where is contained this border</param>
        /// <param name="coordinates">When this method returns, contains the parameters to scroll to; if scrolling is not allowed returns <see cref="Rect.Empty" />.</param>
        /// <returns><c>true</c> if scrolling is allowed; <c>false</c> if scrolling is not allowed.</returns>
        bool IsScrollingAllowed(Canvas pageCanvas, out Rect coordinates);
        /// <summary>
        /// Sets the border in default appearance and allow resizing
        /// </summary>
        void Deactivate();
        /// <summary>
        /// Reset the border and all associated controls to default appearance
        /// </summary>
        void Activate();

        /// <summary>
        /// Returns the common bounds of the parent region border, or EMPTY if this border is child
        /// of document field or grouped field.
        /// </summary>
        /// <returns>The common bounds of the parent region border.</returns>
        Rect FindAncestorRectangle();
        /// <summary>
        /// Returns the common bounds of the child region borders of corresponding grouped region.
        /// </summary>
        /// <returns>The common bounds of the child region borders,</returns>
        Rect FindDescendantsRectangle();
        /// <summary>
        /// Updates the border coordinates and associated controls according to the corresponding
        /// field region
        /// </summary>
        /// <param name="newRegion">New field region rectangle</param>
        void SetNewRegion(FieldRegion newRegion);
        /// <summary>
        /// Updates this border as matched
        /// </summary>
        /// <param name="newRectangles">The coordinates of new regions, consisted of this border</param>
        /// <param name="operations">The set of undo/redo actions</param>
        /// <param name="pageID">The number of the center page</param>
        void MatchRegion(IEnumerable<Rect> newRectangles, ICollection<IUndoableOperation> operations, int pageID = -1);
        /// <summary>
        /// Updates this border as unmatched
        /// </summary>
        /// <param name="operations">The set of undo/redo actions</param>
        void UnmatchRegion(ICollection<IUndoableOperation> operations);
        /// <summary>
        /// Returns the current points of corresponding field, where region borders are crossed
        /// </summary>
        /// <returns>Collection of the current points</returns>
        IEnumerable<Point> GetBorderPoints();
        /// <summary>
        /// Clears the reference to corresponding field region to avoid memory leak
        /// </summary>
        void Clear();
    }
}
