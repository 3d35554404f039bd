namespace Torlatix.WelleLia.WebStations.Verification {

    /// <summary>
    /// Represents the type of the server action request.
    /// </summary>
    public enum ServerActionType {
        /// <summary>
        /// The rule check.
        /// </summary>
        CheckRulesForDocument,
        /// <summary>
        /// The completion of rule check.
        /// </summary>
        FinishRuleCheck,
        /// <summary>
        /// The document errors check.
        /// </summary>
        CheckErrorsForBatch,
        /// <summary>
        /// The completion of document errors check.
        /// </summary>
        FinishBatchErrorCheck,
    }
}
