/*
 * Holds one page's PNG bytes together with its page, template, section and index ids, and decodes
 * them into a WriteableBitmap only when the page is shown or cropped. createBitmap decodes on
 * demand and decodes again when the page's colour mode in App.PageImages has changed. In colour
 * mode it merges a template image, scaled by the page's resolution, into every pixel. Clear drops
 * the decoded bitmap so that the next call decodes again, while LastSize keeps the last known page
 * size.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Imaging;
using System.Threading;
using System.IO;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class PageImage
    {
        #region Constructors.

        /// <summary>
        /// The template, section and index ids default to -1 when not given; they are only used to
        /// look up the template image in colour mode.
        /// </summary>
        public PageImage(int pageId, System.IO.Stream stream, int templateId = -1,
            int sectionId = -1, int pageIndex = -1)
        {
            _pageId = pageId;
            _templateId = templateId;
            _sectionId = sectionId;
            _pageIndex = pageIndex;

            Assertions.ArgumentNotNull(stream != null);
            // Stream.Length needs a seekable stream and is truncated to int; the whole stream must
            // fit in one byte array.
            int length = (int)stream.Length;
            Assertions.ArgumentValid(length > 0);

            _pngImage = new Byte[length];
            int remaining = length;
            int position = 0;
            // Read may return fewer bytes than asked, so the loop keeps reading. For example, a
            // 10-byte stream read as 6 then 4 bytes fills the array. A read of 0 ends the loop
            // early and leaves the remaining bytes as zero.
            while (remaining > 0)
            {
                var count = stream.Read(_pngImage, position, remaining);
                if (count == 0)
                {
                    return;
                }
                position += count;
                remaining -= count;
            }
        }

        #endregion

        #region Getters.

        public int Id
        {
            get { return _pageId; }
        }

        public int TemplateId
        {
            get { return _templateId; }
        }

        public int SectionId
        {
            get { return _sectionId; }
        }

        public int PageIndex
        {
            get { return _pageIndex; }
        }

        public byte[] PngImage
        {
            get { return _pngImage; }
        }

        /// <summary>
        /// Setting Size updates both the current and the last size; Clear resets only the current
        /// one, so LastSize survives it.
        /// </summary>
        public Size Size
        {
            get { return _pageSize; }
            set
            {
                _pageSize = value;
                _lastSize = value;
            }
        }

        public Size LastSize
        {
            get { return _lastSize; }
        }

        #endregion

        #region Modifiers.

        /// <summary>
        /// createBitmap runs first so the image gets the decoded page, with the template merged in
        /// colour mode. On any exception the error is logged, a garbage collection is forced and
        /// the calling thread pauses for three seconds; the image keeps its previous source.
        /// </summary>
        public void SetAsSourceForImage(System.Windows.Controls.Image image)
        {
            Assertions.ArgumentNotNull(image != null);
            try
            {
                createBitmap();
                image.Source = bitmapImage;
            }
            catch (Exception exc)
            {
                ApplicationLogger.WriteExceptionToLog(exc);
                GC.Collect();
                Thread.Sleep(3000);
            }
        }

        /// <summary>
        /// The rectangle is truncated to whole pixels and copied one row at a time. Offsets are
        /// counted in bytes because Buffer.BlockCopy works on bytes, not on int pixels. For
        /// example, with a page 1000 pixels wide and a rect at left 10, top 20, width 100, row 0
        /// starts at byte 4*(1000*20+10)=80040 and copies 400 bytes. A rectangle reaching outside
        /// the page makes the copy throw; the error is logged and the image keeps its source.
        /// </summary>
        public void Crop(Rect rectToCrop, System.Windows.Controls.Image image)
        {
            Assertions.ArgumentNotNull(image != null);
            try
            {
                createBitmap();
                int left = (int)rectToCrop.Left;
                int top = (int)rectToCrop.Top;
                int width = (int)rectToCrop.Width;
                int height = (int)rectToCrop.Height;
                var areaBitmap = new WriteableBitmap(width, height);
                for (int j = 0; j < height; j++)
                {
                    int sourceStartIndex = PixelSizeInBytes * (bitmapImage.PixelWidth * (top + j) + left);
                    int targetStartIndex = PixelSizeInBytes * j * width;
                    Buffer.BlockCopy(bitmapImage.Pixels, sourceStartIndex, areaBitmap.Pixels, targetStartIndex,
                        PixelSizeInBytes * width);
                }
                image.Source = areaBitmap;
            }
            catch (Exception exc)
            {
                ApplicationLogger.WriteExceptionToLog(exc);
                GC.Collect();
            }
        }

        /// <summary>
        /// The bitmap is first given a one-pixel image, so any Image still showing it no longer
        /// holds the full page pixels. Emptying _pageSize makes the next decode take the size from
        /// the image again.
        /// </summary>
        public void Clear()
        {
            if (bitmapImage != null)
            {
                using (var stream = new MemoryStream(WriteableBitmapWrapper.OnePixelPngImage))
                {
                    bitmapImage.SetSource(stream);
                }
                bitmapImage = null;
                _pageSize = Size.Empty;
            }
        }

        #endregion

        #region Private stuff.

        /// <summary>
        /// Resolution the template images are scaled from: page resolution divided by this gives
        /// the template-to-page scale. It is also the fallback when no page information is found.
        /// </summary>
        private const int templateResolution = 300;

        private void createBitmap()
        {
            // If the mode has changed, we will have to re-read the image.
            bool showInColor = App.PageImages.GetShowInColorForPage(_pageId);
            // A bitmap decoded in the other colour mode is discarded so that it is decoded again
            // with or without the template.
            if (bitmapImage != null && showInColor != isColorBitmapImage)
            {
                Clear();
            }

            isColorBitmapImage = showInColor;
            if (bitmapImage == null)
            {
                // The 1x1 bitmap is only a holder; SetSource replaces it with the decoded PNG at
                // its real size.
                var decodedBitmap = new WriteableBitmap(1, 1);
                using (var stream = new MemoryStream(_pngImage))
                {
                    decodedBitmap.SetSource(stream);
                }
                bitmapImage = decodedBitmap;
                // The size is taken from the image only while unknown, so a size set through the
                // Size property is kept.
                if (_pageSize.IsEmpty)
                {
                    _pageSize = new Size(bitmapImage.PixelWidth, bitmapImage.PixelHeight);
                    _lastSize = _pageSize;
                }

                // The template is only fetched in colour mode, so in the other mode the page is
                // shown as decoded.
                var templateImage = showInColor
                    ? App.PageImages.GetTemplateImage(_templateId, _sectionId, _pageIndex)
                    : null;
                if (templateImage != null)
                {
                    int resolution = templateResolution;
                    if (App.DocumentEditor != null && App.DocumentEditor.Document != null)
                    {
                        var pageInformation = App.DocumentEditor.Document.GetPageInformation(_pageId);
                        if (pageInformation != null)
                        {
                            resolution = pageInformation.Resolution;
                        }
                    }
                    var templBitmap = new WriteableBitmap(1, 1);
                    using (var stream = new MemoryStream(templateImage.PngImage))
                    {
                        templBitmap.SetSource(stream);
                    }
                    // Example: page resolution 200 gives a ratio of about 0.667. A template 2480
                    // pixels wide then gives floor(1653.3)-1 = 1652, capped by the page width. The
                    // page pixels at x below that bound are merged.
                    double ratio = (double)resolution / (double)templateResolution;
                    int xBound = Math.Min(bitmapImage.PixelWidth, (int)Math.Floor(templBitmap.PixelWidth * ratio) - 1);
                    int yBound = Math.Min(bitmapImage.PixelHeight, (int)Math.Floor(templBitmap.PixelHeight * ratio) - 1);
                    for (int y = 0; y < yBound; y++)
                    {
                        for (int x = 0; x < xBound; x++)
                        {
                            // The page pixel is ANDed with the template pixel bit by bit, so a
                            // white template pixel (all bits set) leaves the page pixel unchanged
                            // and darker template bits clear page bits.
                            bitmapImage.Pixels[x + y * bitmapImage.PixelWidth] =
                                bitmapImage.Pixels[x + y * bitmapImage.PixelWidth] &
                                interpolateTemplatePixel(templBitmap, x, y, resolution);
                        }
                    }
                }
            }
        }

        // Bilinear interpolation
        private int interpolateTemplatePixel(WriteableBitmap templBitmap, int x, int y, int resolution)
        {
            // When the resolutions match, template and page pixels line up, so the pixel is read
            // directly without scaling.
            if (resolution == templateResolution)
                return templBitmap.Pixels[x + y * templBitmap.PixelWidth];
            // Each page pixel is mapped back to template coordinates and blended from its four
            // template neighbours. For example, with ratio 0.5 and x=3, actualX is 6 and x0=x1=6.
            // With ratio 2 and x=3, actualX is 1.5, x0=1, x1=2, and each neighbour weighs 0.5.
            double ratio = (double)resolution / templateResolution;
            double actualX = (double)x / ratio;
            double actualY = (double)y / ratio;
            int x0 = (int)Math.Floor(actualX);
            int x1 = (int)Math.Ceiling(actualX);
            int y0 = (int)Math.Floor(actualY);
            int y1 = (int)Math.Ceiling(actualY);
            // Each channel is taken from its own byte (bits 16-23, 8-15 and 0-7), blended along x
            // for the top and bottom rows and then along y, and truncated with Math.Floor.
            byte b0 = (byte)(templBitmap.Pixels[x0 + y0 * templBitmap.PixelWidth] >> 16);
            byte b1 = (byte)(templBitmap.Pixels[x1 + y0 * templBitmap.PixelWidth] >> 16);
            byte b2 = (byte)(templBitmap.Pixels[x0 + y1 * templBitmap.PixelWidth] >> 16);
            byte b3 = (byte)(templBitmap.Pixels[x1 + y1 * templBitmap.PixelWidth] >> 16);
            double c0 = (double)b0 + ((double)b1 - (double)b0) * (actualX - (double)x0);
            double c1 = (double)b2 + ((double)b3 - (double)b2) * (actualX - (double)x0);
            byte b = (byte)Math.Floor(c0 + (c1 - c0) * (actualY - (double)y0));
            byte g0 = (byte)(templBitmap.Pixels[x0 + y0 * templBitmap.PixelWidth] >> 8);
            byte g1 = (byte)(templBitmap.Pixels[x1 + y0 * templBitmap.PixelWidth] >> 8);
            byte g2 = (byte)(templBitmap.Pixels[x0 + y1 * templBitmap.PixelWidth] >> 8);
            byte g3 = (byte)(templBitmap.Pixels[x1 + y1 * templBitmap.PixelWidth] >> 8);
            double c2 = (double)g0 + ((double)g1 - (double)g0) * (actualX - (double)x0);
            double c3 = (double)g2 + ((double)g3 - (double)g2) * (actualX - (double)x0);
            byte g = (byte)Math.Floor(c2 + (c3 - c2) * (actualY - (double)y0));
            byte r0 = (byte)templBitmap.Pixels[x0 + y0 * templBitmap.PixelWidth];
            byte r1 = (byte)templBitmap.Pixels[x1 + y0 * templBitmap.PixelWidth];
            byte r2 = (byte)templBitmap.Pixels[x0 + y1 * templBitmap.PixelWidth];
            byte r3 = (byte)templBitmap.Pixels[x1 + y1 * templBitmap.PixelWidth];
            double c4 = (double)r0 + ((double)r1 - (double)r0) * (actualX - (double)x0);
            double c5 = (double)r2 + ((double)r3 - (double)r2) * (actualX - (double)x0);
            byte r = (byte)Math.Floor(c4 + (c5 - c4) * (actualY - (double)y0));
            byte a = 255;
            // Channels are packed back into the same byte positions they were read from, with
            // alpha forced to 255; with all channels at 255 the result is 0xFFFFFFFF.
            return (((((a << 8)+ b) << 8) + g) << 8) + r;
        }

        /// <summary>
        /// Each pixel in Pixels is one 4-byte int; this turns pixel indices into the byte offsets
        /// used by Buffer.BlockCopy.
        /// </summary>
        protected const int PixelSizeInBytes = 4;

        /// <summary>
        /// Decoded page shown in images: null until createBitmap runs and again after Clear.
        /// </summary>
        private WriteableBitmap bitmapImage;
        /// <summary>
        /// Colour mode the current bitmap was decoded in; compared by createBitmap to detect a mode
        /// change.
        /// </summary>
        private bool isColorBitmapImage;

        private int _pageId;
        private int _templateId;
        private int _sectionId;
        private int _pageIndex;
        private byte[] _pngImage;

        /// <summary>
        /// Size.Empty marks a size not yet known; the first decode fills it in.
        /// </summary>
        private Size _pageSize = Size.Empty;
        private Size _lastSize = Size.Empty;

        #endregion
    }
}
