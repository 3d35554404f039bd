namespace Torlatix.WelleLia.WebStations.Verification {

    /// <summary>
    /// Represents the item that receives focus when a document is opened.
    /// </summary>
    public enum OpenDocumentMode {
        /// <summary>
        /// The first field is focused.
        /// </summary>
        FocusFirstField,
        /// <summary>
        /// The first error is focused.
        /// </summary>
        FocusFirstError,
        /// <summary>
        /// The last field is focused.
        /// </summary>
        FocusLastField,
        /// <summary>
        /// The last error is focused.
        /// </summary>
        FocusLastError,
        FocusAsDefault = FocusFirstField,
        Verification = FocusFirstError,
        VerificationFromLast = FocusLastError,
    }
}
