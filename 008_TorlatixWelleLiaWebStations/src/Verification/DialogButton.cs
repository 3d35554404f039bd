namespace Torlatix.WelleLia.WebStations.Verification {

    /// <summary>
    /// Represents the dialog button.
    /// </summary>
    public enum DialogButton {
        /// <summary>
        /// Displays an OK button.
        /// </summary>
        Ok,
        /// <summary>
        /// Displays a Cancel button.
        /// </summary>
        Cancel,
        /// <summary>
        /// Displays a Yes button.
        /// </summary>
        Yes,
        /// <summary>
        /// Displays a No button.
        /// </summary>
        No
    }
}
