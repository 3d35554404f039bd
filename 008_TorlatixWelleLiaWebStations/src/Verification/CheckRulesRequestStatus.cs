namespace Torlatix.WelleLia.WebStations.Verification {

    /// <summary>
    /// Represents the status of the rule check request.
    /// </summary>
    public enum CheckRulesRequestStatus {
        /// <summary>
        /// Unknown value.
        /// </summary>
        Unknown = -1,
        /// <summary>
        /// The rule check are not started yet.
        /// </summary>
        Pending = 0,
        /// <summary>
        /// The rule check are performed now.
        /// </summary>
        InProcess = 1,
        /// <summary>
        /// The rule check are completed without errors.
        /// </summary>
        Completed = 2,
        /// <summary>
        /// The rule check are aborted because of the critical error.
        /// </summary>
        Failed = 3,
    }
}
