/*
 * Exposes one shared StringRes instance through an instance property, so every ResourceStrings
 * object returns the same strings.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;

namespace Torlatix.WelleLia.WebStations.GetTask
{
    public class ResourceStrings
    {
        private static StringRes stringResources = new StringRes();

        public StringRes StringRes { get { return stringResources; } }
    }
}
