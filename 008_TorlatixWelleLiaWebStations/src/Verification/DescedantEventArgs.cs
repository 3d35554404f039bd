using System;
using System.Windows.Controls;

namespace Torlatix.WelleLia.WebStations.Verification
{
    /// <summary>
    /// Carries the position of a descendant element to event handlers; the index is fixed at
    /// construction.
    /// </summary>
    public class DescedantEventArgs : EventArgs
    {
        /// <summary>
        /// Position passed in by the creator; not validated.
        /// </summary>
        private int index;
        public DescedantEventArgs(int _index)
        {
            index = _index;
        }
        public int Index { get { return index; } }
    }
}
