/*
 * Holds the settings for deciding whether a scanned page is empty: four margins, caps on detected
 * object counts, a blackness limit and a kernel-rectangle autodetect switch.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;

namespace Torlatix.WelleLia.WebStations.Scanning
{
    public class EmptyPageDetectionOptions
    {
        public int LeftMargin;
        public int RightMargin;
        public int TopMargin;
        public int BottomMargin;

        public int MaxTextObjectsCount;
        public int MaxBarcodesCount;
        /// <summary>
        /// Unlike the other caps, which start at zero, this one defaults to 1 and the blackness
        /// limit defaults to -1.
        /// </summary>
        public int MaxBlackSquaresCount = 1;
        public int MaxBlacknessPercentage = -1;

        public bool AutodetectKernelRect = true;
    }
}
