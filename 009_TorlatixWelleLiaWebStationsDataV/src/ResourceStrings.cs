using System.Windows;
using System.Windows.Controls;
using Torlatix.WelleLia.WebStations.DataVerification.Resources;

namespace Torlatix.WelleLia.WebStations.DataVerification {
    /// <summary>
    /// The class provides an UI language possibility override
    /// </summary>
    public class ResourceStrings {
        public ResourceStrings() {
        }

        /// <summary>
        /// Direct access to the resource data variable
        /// </summary>
        public StringRes StringRes {
            // Every instance returns the same static StringRes, so all bindings share one set of
            // strings.
            get { return stringResources; }
        }

        /// <summary>
        /// A static resource data variable
        /// </summary>
        static StringRes stringResources = new StringRes();
    }
}
