namespace Torlatix.WelleLia.WebStations.Verification {

    /// <summary>
    /// Represents the comment attachment type.
    /// </summary>
    public enum AttachmentType {
        /// <summary>
        /// Illegal value.
        /// </summary>
        None = 0,
        /// <summary>
        /// A comment relative to a batch.
        /// </summary>
        Batch = 11,
        /// <summary>
        /// A comment relative to a document.
        /// </summary>
        Document = 9,
        /// <summary>
        /// A comment relative to a page.
        /// </summary>
        Page = 10,
    }
}
