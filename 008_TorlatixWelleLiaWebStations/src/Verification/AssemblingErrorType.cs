namespace Torlatix.WelleLia.WebStations.Verification {

    /// <summary>
    /// Represents the type of the batch error
    /// </summary>
    public enum AssemblingErrorType {
        /// <summary>
        /// The value of the field is not equal to the value of the key field
        /// </summary>
        KeyFieldMismatch,
        /// <summary>
        /// The required item is not found
        /// </summary>
        RequiredItemNotFound,
        /// <summary>
        /// The rubbish item is found
        /// </summary>
        RubbishItemFound,
        /// <summary>
        /// The error associated with rule
        /// </summary>
        RuleError,
    }
}
