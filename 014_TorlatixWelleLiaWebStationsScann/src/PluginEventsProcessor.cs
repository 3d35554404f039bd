/*
 * Receives scan-plugin events from page script and passes them on to the main page's thumbnail
 * view.
 */
using System.Windows;
using System.Windows.Browser;

namespace Torlatix.WelleLia.WebStations.Scanning
{
	public class PluginEventsProcessor
	{
		/// <summary>
		/// Each item handler looks up MainPage.Thumbnails again on every call. If there is no view
		/// yet, the event is dropped.
		/// </summary>
		[ScriptableMemberAttribute]
		public void OnItemAdded(int id)
		{
			PageVerification.ThumbnailView thumbnailView
				= (Application.Current.RootVisual as MainPage).Thumbnails;
			if (thumbnailView != null) thumbnailView.OnItemAdded(id);
		}

		[ScriptableMemberAttribute]
		public void OnItemDeleting(int id)
		{
			PageVerification.ThumbnailView thumbnailView
				= (Application.Current.RootVisual as MainPage).Thumbnails;
			if (thumbnailView != null) thumbnailView.OnItemDeleting(id);
		}

		[ScriptableMemberAttribute]
		public void OnItemChanged(int id)
		{
			PageVerification.ThumbnailView thumbnailView
				= (Application.Current.RootVisual as MainPage).Thumbnails;
			if (thumbnailView != null) thumbnailView.OnItemChanged(id);
		}

		[ScriptableMemberAttribute]
		public void OnItemMoved(int id)
		{
			PageVerification.ThumbnailView thumbnailView
				= (Application.Current.RootVisual as MainPage).Thumbnails;
			if (thumbnailView != null) thumbnailView.OnItemMoved(id);
		}

		//============================================================================================
		//
		// ON SCAN COMPLETE
		//
		//============================================================================================
		public delegate void ScanCompleteEventHandler();

		/// <summary>
		/// While ScanComplete has subscribers, they alone receive scan completion. Otherwise the
		/// thumbnail view is notified.
		/// </summary>
		public event ScanCompleteEventHandler ScanComplete;

		[ScriptableMemberAttribute]
		public void OnScanComplete()
		{
			if (ScanComplete != null)
				ScanComplete();
			else
			{
				PageVerification.ThumbnailView thumbnailView
					= (Application.Current.RootVisual as MainPage).Thumbnails;
				if (thumbnailView != null) thumbnailView.OnScanComplete();
			}
		}
	} // class PluginEventsProcessor
} // namespace Torlatix.WelleLia.WebStations.Scanning
