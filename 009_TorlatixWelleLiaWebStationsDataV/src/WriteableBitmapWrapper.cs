using System;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Imaging;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
	/// <summary>
	/// Holds a decoded bitmap and releases its pixel buffer on Clear, by loading a one-pixel image into the
	/// bitmap before dropping it (the plug-in keeps a bitmap's buffer while the bitmap is referenced anywhere).
	/// </summary>
	public class WriteableBitmapWrapper
	{
		/// <summary>
		/// A 1x1 transparent PNG image.
		/// </summary>
		public static readonly byte[] OnePixelPngImage = new byte[] {
			0x89, 0x50, 0x4E, 0x47, 0x0D, 0x0A, 0x1A, 0x0A, 0x00, 0x00, 0x00, 0x0D, 0x49, 0x48, 0x44, 0x52,
			0x00, 0x00, 0x00, 0x01, 0x00, 0x00, 0x00, 0x01, 0x08, 0x06, 0x00, 0x00, 0x00, 0x1F, 0x15, 0xC4,
			0x89, 0x00, 0x00, 0x00, 0x0B, 0x49, 0x44, 0x41, 0x54, 0x78, 0x9C, 0x63, 0x60, 0x00, 0x02, 0x00,
			0x00, 0x05, 0x00, 0x01, 0x7A, 0x5E, 0xAB, 0x3F, 0x00, 0x00, 0x00, 0x00, 0x49, 0x45, 0x4E, 0x44,
			0xAE, 0x42, 0x60, 0x82
		};

		protected WriteableBitmapWrapper()
		{
		}

		public WriteableBitmapWrapper(WriteableBitmap bitmap)
		{
			Assertions.ArgumentNotNull(bitmap != null);
			Bitmap = bitmap;
		}

		public WriteableBitmap Bitmap { get; protected set; }

		public void SetAsSourceForImage(Image image)
		{
			Assertions.ArgumentNotNull(image != null);
			image.Source = Bitmap;
		}

		public void Clear()
		{
			if (Bitmap == null)
				return;
			releasePixels(Bitmap);
			Bitmap = null;
		}

		/// <summary>
		/// Releases the bitmap an image shows and leaves the image without a source.
		/// </summary>
		public static void ClearImageSource(Image image)
		{
			Assertions.ArgumentNotNull(image != null);
			WriteableBitmap bitmap = image.Source as WriteableBitmap;
			image.Source = null;
			if (bitmap != null)
				releasePixels(bitmap);
		}

		/// <summary>
		/// Copies the part of the bitmap under the rectangle (in pixels, clipped to the bitmap) into a new bitmap.
		/// An empty intersection gives a one-pixel transparent bitmap.
		/// </summary>
		public WriteableBitmapWrapper CreateCroppedBitmap(Rect rect)
		{
			Assertions.OperationValid(Bitmap != null);
			int width = Bitmap.PixelWidth;
			int height = Bitmap.PixelHeight;
			int left = Math.Max(0, (int)Math.Floor(rect.Left));
			int top = Math.Max(0, (int)Math.Floor(rect.Top));
			int right = Math.Min(width, (int)Math.Ceiling(rect.Right));
			int bottom = Math.Min(height, (int)Math.Ceiling(rect.Bottom));
			if (rect.IsEmpty || right <= left || bottom <= top)
				return new WriteableBitmapWrapper(new WriteableBitmap(1, 1));

			WriteableBitmap cropped = new WriteableBitmap(right - left, bottom - top);
			for (int y = top; y < bottom; y++)
				Array.Copy(Bitmap.Pixels, y * width + left, cropped.Pixels, (y - top) * cropped.PixelWidth, right - left);
			cropped.Invalidate();
			return new WriteableBitmapWrapper(cropped);
		}

		private static void releasePixels(WriteableBitmap bitmap)
		{
			using (var stream = new MemoryStream(OnePixelPngImage))
			{
				bitmap.SetSource(stream);
			}
		}
	}
}
