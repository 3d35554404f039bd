namespace Torlatix.WelleLia.WebStations.TaskView {

    /// <summary>
    /// Represents the angle rotation of document's page
    /// </summary>
    public enum DocumentPageRotation {
        /// <summary>
        /// The page is not rotated
        /// </summary>
        None,
        /// <summary>
        /// The page is rotated by 90 degrees clockwise
        /// </summary>
        Degree90,
        /// <summary>
        /// The page is rotated by 180 degrees clockwise
        /// </summary>
        Degree180,
        /// <summary>
        /// The page is rotated by 270 degrees clockwise
        /// </summary>
        Degree270,
        Degree0 = None,
    }
}
