using System.IO;
using System.Windows.Controls;
using System.Windows.Media.Imaging;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Holds a decoded page bitmap and releases its pixel buffer on Clear, by loading a one-pixel image into the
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
			using (var stream = new MemoryStream(OnePixelPngImage))
			{
				Bitmap.SetSource(stream);
			}
			Bitmap = null;
		}
	}
}
