/*
 * Shows one page thumbnail; the second constructor binds that page's info as data context before
 * loading the markup.
 */
using System.Windows;
using System.Windows.Controls;

namespace Torlatix.WelleLia.WebStations.Scanning.PageVerification {
	public partial class PageThumbnail : UserControl {
		public PageThumbnail() {
			InitializeComponent();
		}
		public PageThumbnail(BatchPages.PageInfo pageInfo) {
			DataContext = pageInfo;
			InitializeComponent();
		}
	}
}
