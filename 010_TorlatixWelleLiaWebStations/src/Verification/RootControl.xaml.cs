/*
 * Group control for a document root, built with no parent and all base flags false. Its child grid
 * is the one passed in.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;

namespace Torlatix.WelleLia.WebStations.Verification {
	public class RootControl : GroupControl {
		public RootControl (DocumentRoot root, Grid childGrid) : base(root, null, false, null, false, false, false, null)
		{
			ChildGrid = childGrid;
		}
	}
}
