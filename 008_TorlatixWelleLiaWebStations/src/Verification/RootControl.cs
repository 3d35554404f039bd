/*
 * Wraps a document root in a group control with fixed base arguments and uses the given grid as
 * ChildGrid.
 */
using System.Windows.Controls;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class RootControl : GroupControl
    {
        public RootControl(DocumentRoot root, Grid childGrid)
            : base(root, null, false, null, false, false, false, null)
        {
            ChildGrid = childGrid;
        }
    }
}
