namespace Torlatix.WelleLia.WebStations.Verification {

    /// <summary>
    /// Represents the type of the text conversion
    /// </summary>
    public enum TextConversionType {
        /// <summary>
        /// Converts to uppercase
        /// </summary>
        ToUpperCase,
        /// <summary>
        /// Converts to lowercase
        /// </summary>
        ToLowerCase,
        /// <summary>
        /// Removes superfluous spaces
        /// </summary>
        RemoveSuperfluousSpaces,
    }
}
