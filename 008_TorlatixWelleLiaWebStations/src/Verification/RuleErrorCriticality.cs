namespace Torlatix.WelleLia.WebStations.Verification {

    /// <summary>
    /// Represents the criticality of the error associated with the rule.
    /// </summary>
    public enum RuleErrorCriticality {
        /// <summary>
        /// The error that leads to the warning.
        /// </summary>
        Warning,
        /// <summary>
        /// The error that leads to abort of the rule check and work of the verification station.
        /// </summary>
        Error,
    }
}
