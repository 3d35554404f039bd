namespace Torlatix.WelleLia.WebStations.Verification {

    /// <summary>
    /// Represents the status of region of the field of document.
    /// </summary>
    public enum FieldRegionStatus {
        /// <summary>
        /// Found in the expected position.
        /// </summary>
        Matched,
        /// <summary>
        /// Found not in the expected position.
        /// </summary>
        Unmatched,
        /// <summary>
        /// Not found.
        /// </summary>
        Unrecognized,
    }
}
