namespace Torlatix.WelleLia.WebStations.Verification {

    /// <summary>
    /// Represents the size of an object of the UI.
    /// </summary>
    public enum ObjectSize {
        /// <summary>
        /// The object has largest size.
        /// </summary>
        Largest,
        /// <summary>
        /// The object has larger size.
        /// </summary>
        Larger,
        /// <summary>
        /// The object has medium size.
        /// </summary>
        Medium,
        /// <summary>
        /// The object has smaller size.
        /// </summary>
        Smaller,
        /// <summary>
        /// The object has smallest size.
        /// </summary>
        Smallest,
    }
}
