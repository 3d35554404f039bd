namespace Torlatix.WelleLia.WebStations.Verification {

    /// <summary>
    /// Represents the type of rule.
    /// </summary>
    public enum RuleType {
        /// <summary>
        /// The rule for unmatched regions.
        /// </summary>
        UnmatchedRegionRule,
        /// <summary>
        /// The rule for key fields.
        /// </summary>
        KeyFieldValueMismatch,
        /// <summary>
        /// User-defined rule
        /// </summary>
        FormatRule,
        /// <summary>
        /// Common welleLia rule
        /// </summary>
        CommonRule,
        /// <summary>
        /// The rule for field changes
        /// </summary>
        MergeChangesRule,
    }
}
