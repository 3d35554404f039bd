namespace Torlatix.WelleLia.WebStations.Verification {
    
    /// <summary>
    /// Represents the action of the document in compliance with The Document Action Log
    /// </summary>
    public enum DocumentAction {
        /// <summary>
        /// The document was created
        /// </summary>
        Creation,
        /// <summary>
        /// The document was exported
        /// </summary>
        Export,
        /// <summary>
        /// The document was modified. The data of the document was changed
        /// </summary>
        Modification,
        /// <summary>
        /// The document was recognized
        /// </summary>
        Recognition,
        /// <summary>
        /// The document was verified
        /// </summary>
        Verification,
        /// <summary>
        /// The number of the document actions
        /// </summary>
        Count,
    }
}
