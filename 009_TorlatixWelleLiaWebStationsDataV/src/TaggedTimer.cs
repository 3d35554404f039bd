/*
 * Dispatcher timer with a read-only tag fixed at construction; the table uses it to pass the
 * previously drawn page id between ticks.
 */
#region Using

using System.Windows.Threading;

#endregion

namespace Torlatix.WelleLia.WebStations.DataVerification
{
    public class TaggedTimer : DispatcherTimer
    {
        public TaggedTimer(object tag)
        {
            _tag = tag;
        }

        public object Tag
        {
            get { return _tag; }
        }

        object _tag;
    }
}
