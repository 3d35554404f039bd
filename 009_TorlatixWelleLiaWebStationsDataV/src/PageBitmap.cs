using System;
using System.IO;
using System.Windows;
using System.Windows.Media.Imaging;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
	/// <summary>
	/// Holds a page image decoded from PNG; Size is the page size (the pixel size unless the page image gives one).
	/// </summary>
	public class PageBitmap : WriteableBitmapWrapper
	{
		private string _pageId;
		private Size _pageSize;

		public PageBitmap( PageImage pageImage )
		{
			Assertions.ArgumentNotNull(pageImage != null);

			_pageId = pageImage.Id;

			ApplicationLogger.WriteMessageToLog("Page bitmap created. Page id = " + _pageId + ".");

			// A 1x1 placeholder is created, then replaced by SetSource with the decoded PNG size.
			this.Bitmap = new WriteableBitmap(1, 1);
			using ( MemoryStream stream = new MemoryStream(pageImage.PngImage) ) {
				this.Bitmap.SetSource(stream);
			}

			// When no size is stored, the pixel size is used and written back to the page image.
			if (pageImage.Size.IsEmpty) {
				_pageSize = new Size(this.Bitmap.PixelWidth, this.Bitmap.PixelHeight);
				pageImage.Size = _pageSize;
			}
			else {
				_pageSize = pageImage.Size;
			}
		}

		public string PageId {
			get { return _pageId; }
		}

		public Size Size {
			get { return _pageSize; }
		}
	}
}
