namespace Torlatix.WelleLia.WebStations.TaskView {

    /// <summary>
    /// Represents the visual state of page key field
    /// </summary>
    public enum PageKeyFieldState {
        /// <summary>
        /// Key field state is not visible, i.e. this page has no key field
        /// </summary>
        Unknown,
        /// <summary>
        /// Key value of this page is correct
        /// </summary>
        Correct,
        /// <summary>
        /// Key value of this page is not correct
        /// </summary>
        Incorrect,
    }
}
