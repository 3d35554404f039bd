/*
 * Decodes a page's PNG bytes into a writeable bitmap, records the page id and size, and rotates
 * the pixels in quarter turns. The size recorded by the constructor, not the bitmap's own
 * dimensions, drives every rotation. The 90 and 270 degree turns swap that size and replace the
 * bitmap.
 */
using System;
using System.IO;
using System.Windows;
using System.Windows.Media.Imaging;
using Torlatix.WelleLia.WebStations.TaskView;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class PageBitmap : WriteableBitmapWrapper
	{
		private int _pageId;
		private Size _pageSize;

		public PageBitmap( PageImage pageImage )
		{
			Assertions.ArgumentNotNull(pageImage != null);

			_pageId = pageImage.Id;

			ApplicationLogger.WriteMessageToLog("Page bitmap created. Page id = " + _pageId + ".");

			this.Bitmap = new WriteableBitmap(1, 1);
			// The 1x1 bitmap only holds the place until SetSource loads the decoded PNG.
			using ( MemoryStream stream = new MemoryStream(pageImage.PngImage) ) {
				this.Bitmap.SetSource(stream);
			}

			// An empty size is filled in from the decoded pixels and also written back into the
			// caller's pageImage.
			if (pageImage.Size.IsEmpty) {
				_pageSize = new Size(this.Bitmap.PixelWidth, this.Bitmap.PixelHeight);
				pageImage.Size = _pageSize;
			}
			else {
				_pageSize = pageImage.Size;
			}
		}

		public int PageId {
			get { return _pageId; }
		}

		public Size Size {
			get { return _pageSize; }
		}

		/// <summary>
		/// Each call turns the current pixels, so two Degree90 calls give a half turn.
		/// </summary>
		public void Rotate( DocumentPageRotation rotation )
		{
			switch ( rotation ) {
				case DocumentPageRotation.Degree90:
					rotate90();
					break;
				case DocumentPageRotation.Degree180:
					rotate180();
					break;
				case DocumentPageRotation.Degree270:
					rotate270();
					break;
				case DocumentPageRotation.None:
					break;
				default:
					Assertions.ArgumentValid(false);
					break;
			}
		}

		/// <summary>
		/// Moves pixel (x, y) to row x, column height-1-y, which is a clockwise quarter turn. In a
		/// 3x2 image the top-left pixel at offset 0 lands at offset 1, the top-right corner of the
		/// 2x3 result. The pixel count must match _pageSize.
		/// </summary>
		private void rotate90()
		{
			Int32 width = (int)_pageSize.Width;
			Int32 height = (int)_pageSize.Height;
			Int32[] result = new Int32[width * height];

			for ( Int32 i = 0; i < height * width; i++ ) {
				Int32 x = i % width;
				Int32 y = i / width;
				Int32 targetOffset = height * (x + 1) - y - 1;

				System.Buffer.BlockCopy(this.Bitmap.Pixels, sizeof(Int32) * i, result, sizeof(Int32) * targetOffset, sizeof(Int32));
			}

			this.Clear();
			this.Bitmap = new WriteableBitmap(height, width);
			System.Buffer.BlockCopy(result, 0, this.Bitmap.Pixels, 0, sizeof(Int32) * width * height);
			_pageSize = new Size(height, width);
		}

		/// <summary>
		/// Sends (x, y) to (width-1-x, height-1-y) in the same bitmap, since the size does not
		/// change.
		/// </summary>
		private void rotate180()
		{
			Int32 width = (int)_pageSize.Width;
			Int32 height = (int)_pageSize.Height;
			Int32[] result = new Int32[width * height];

			for ( Int32 i = 0; i < height * width; i++ ) {
				Int32 x = i % width;
				Int32 y = i / width;
				Int32 targetOffset = width * (height - y) - x - 1;

				System.Buffer.BlockCopy(this.Bitmap.Pixels, sizeof(Int32) * i, result, sizeof(Int32) * targetOffset, sizeof(Int32));
			}

			System.Buffer.BlockCopy(result, 0, this.Bitmap.Pixels, 0, sizeof(Int32) * width * height);
		}

		/// <summary>
		/// Sends (x, y) to row width-1-x, column y, which is a counter-clockwise quarter turn.
		/// </summary>
		private void rotate270()
		{
			Int32 width = (int)_pageSize.Width;
			Int32 height = (int)_pageSize.Height;
			Int32[] result = new Int32[width * height];

			for ( Int32 i = 0; i < height * width; i++ ) {
				Int32 x = i % width;
				Int32 y = i / width;
				Int32 targetOffset = (width - x - 1) * height + y;

				System.Buffer.BlockCopy(this.Bitmap.Pixels, sizeof(Int32) * i, result, sizeof(Int32) * targetOffset, sizeof(Int32));
			}

			this.Clear();
			this.Bitmap = new WriteableBitmap(height, width);
			System.Buffer.BlockCopy(result, 0, this.Bitmap.Pixels, 0, sizeof(Int32) * width * height);
			_pageSize = new Size(height, width);
		}
	}
}
