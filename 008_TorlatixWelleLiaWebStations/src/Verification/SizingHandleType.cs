namespace Torlatix.WelleLia.WebStations.Verification {

    /// <summary>
    /// Represents the placement and type of sizing handle of a border that surrounds the
    /// corresponding field region.
    /// </summary>
    public enum SizingHandleType {
        /// <summary>
        /// The handle at left top corner of a rectangle
        /// </summary>
        LeftTopCorner,
        /// <summary>
        /// The handle at top side of a rectangle
        /// </summary>
        TopSide,
        /// <summary>
        /// The handle at right top corner of a rectangle
        /// </summary>
        RightTopCorner,
        /// <summary>
        /// The handle at right side of a rectangle
        /// </summary>
        RightSide,
        /// <summary>
        /// The handle at right bottom corner of a rectangle
        /// </summary>
        RightBottomCorner,
        /// <summary>
        /// The handle at bottom side of a rectangle
        /// </summary>
        BottomSide,
        /// <summary>
        /// The handle at left bottom corner of a rectangle
        /// </summary>
        LeftBottomCorner,
        /// <summary>
        /// The handle at left side of a rectangle
        /// </summary>
        LeftSide,
    }
}
