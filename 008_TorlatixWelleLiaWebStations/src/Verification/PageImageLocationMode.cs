namespace Torlatix.WelleLia.WebStations.Verification {
    /// <summary>
    /// Represents the position of page image relative to a text
    /// </summary>
    public enum PageImageLocationMode {
        /// <summary>
        /// The page image is under the text
        /// </summary>
        Bottom,
        /// <summary>
        /// The page image is left of the text
        /// </summary>
        Left,
    }
}
