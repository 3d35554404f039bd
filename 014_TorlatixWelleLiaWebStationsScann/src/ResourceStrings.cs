namespace Torlatix.WelleLia.WebStations.Scanning
{
    /// <summary>
    /// Provides access to the string resources.
    /// </summary>
    public class ResourceStrings
    {
        #region Properties
        /// <summary>
        /// Instance wrapper so XAML bindings can reach the shared string resources.
        /// </summary>
        public StringRes StringRes
        {
            get { return stringResources; }
        }
        #endregion

        #region Fields
        private static StringRes stringResources = new StringRes();
        #endregion
    }
}
