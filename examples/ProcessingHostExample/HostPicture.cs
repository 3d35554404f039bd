// Stand-in for the host's editable picture object over a System.Drawing bitmap: Width, Height,
// Crop (by a rectangle string from HostTools.Rect) and SaveAs (format from the file extension).
// The other image operations of the host throw NotSupportedException.
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using TORLATIX.WelleLia;

namespace ProcessingHostExample
{
    /// <summary>
    /// Wraps a System.Drawing Bitmap as an IEditablePictureObject so that script code can read the
    /// picture's size, crop it and save it. Crop takes the "left,top,right,bottom" string that
    /// HostTools.Rect builds and replaces the held bitmap with a copy of that region, so Width and
    /// Height report the new size afterwards. SaveAs chooses the image encoder from the file
    /// extension. Every other member of the interface throws NotSupportedException.
    /// </summary>
    public class HostPicture : IEditablePictureObject
    {
        /// <summary>
        /// Not readonly because Crop swaps in a new bitmap. The instance takes over the bitmap
        /// given to the constructor: the first Crop disposes it, so the caller must not keep using
        /// it.
        /// </summary>
        private Bitmap bitmap;

        public HostPicture(Bitmap bitmap)
        {
            this.bitmap = bitmap;
        }

        public int Width { get { return bitmap.Width; } }
        public int Height { get { return bitmap.Height; } }

        public void Crop(string _rectString)
        {
            // Expects exactly the four comma-separated integers of HostTools.Rect. Fewer parts
            // throw IndexOutOfRangeException, and parts beyond the fourth are ignored.
            string[] p = _rectString.Split(',');
            int left = int.Parse(p[0]), top = int.Parse(p[1]), right = int.Parse(p[2]), bottom = int.Parse(p[3]);
            // FromLTRB turns edges into a size. On an 800 x 600 picture, the example program
            // passes "0,0,400,300", which gives a 400 x 300 region at the origin. Clone copies
            // only that region and keeps the source pixel format.
            Bitmap cropped = bitmap.Clone(Rectangle.FromLTRB(left, top, right, bottom), bitmap.PixelFormat);
            // The clone must be taken before the old bitmap is disposed, since Clone reads from
            // it. Disposing releases the old image so that repeated crops do not hold on to
            // earlier bitmaps.
            bitmap.Dispose();
            bitmap = cropped;
        }

        public void SaveAs(string _fileName, object _options)
        {
            // The extension is compared in lower case, so "OUT.PNG" is saved as PNG too.
            string ext = Path.GetExtension(_fileName).ToLowerInvariant();
            // Any extension not listed, such as ".gif", ".jpg" or none at all, falls through to
            // JPEG. For example, "out.gif" receives JPEG data.
            ImageFormat format = ext == ".png" ? ImageFormat.Png : ext == ".bmp" ? ImageFormat.Bmp
                : ext == ".tif" || ext == ".tiff" ? ImageFormat.Tiff : ImageFormat.Jpeg;
            // _options is never read, so encoder settings passed by a script have no effect.
            bitmap.Save(_fileName, format);
        }

        /// <summary>
        /// Getters throw as well, so a script that reads XResolution, for example, fails at that
        /// read rather than receiving a default value.
        /// </summary>
        public int Handle { get { throw new NotSupportedException(); } }
        public int hPal { get { throw new NotSupportedException(); } set { throw new NotSupportedException(); } }
        public short Type { get { throw new NotSupportedException(); } }
        public bool IsBlackWhite { get { throw new NotSupportedException(); } }
        public int XResolution { get { throw new NotSupportedException(); } }
        public int YResolution { get { throw new NotSupportedException(); } }
        public IEditablePictureObject CreateEditableCopy() { throw new NotSupportedException(); }
        public int DetectPageOrientation(object _language) { throw new NotSupportedException(); }
        public IPictureObjectsInfo AnalyzePageOjects(object _reserved) { throw new NotSupportedException(); }
        public IPictureObjectsInfo AnalyzePageObjects(object _reserved) { throw new NotSupportedException(); }
        public void Rotate(int _angle) { throw new NotSupportedException(); }
        public void FlipHorizontal() { throw new NotSupportedException(); }
        public void FlipVertical() { throw new NotSupportedException(); }
        public void Invert(object _rect) { throw new NotSupportedException(); }
        public void ConvertToBW(object _threshold) { throw new NotSupportedException(); }
        public void Deskew(object _byLines, object _byBlackSquares, object _byText) { throw new NotSupportedException(); }
        public void Despeckle(object _garbageSize) { throw new NotSupportedException(); }
        public void Erase(string _rectString, object _rColor, object _gColor, object _bColor) { throw new NotSupportedException(); }
        public IEditablePictureObject CutOut(string _rectString) { throw new NotSupportedException(); }
        public void Scale(int _ratio) { throw new NotSupportedException(); }
        public void FreeScale(int _newWidth, int _newHeight, int _newResolution) { throw new NotSupportedException(); }
        public ILocalContrastParams CreateLocalContrastFilterParams() { throw new NotSupportedException(); }
        public IShadowsHighlightsParams CreateShadowsHighlightsFilterParams() { throw new NotSupportedException(); }
        public IBinarizationParams CreateBinarizationParams() { throw new NotSupportedException(); }
        public IContourSmootherParams CreateContourSmootherParams() { throw new NotSupportedException(); }
        public void ApplyLocalContrastFilter(ILocalContrastParams _params) { throw new NotSupportedException(); }
        public void ApplyShadowsHighlightsFilter(IShadowsHighlightsParams _params) { throw new NotSupportedException(); }
        public void Binarize(IBinarizationParams _params) { throw new NotSupportedException(); }
        public void ApplyContourSmoother(IContourSmootherParams _params) { throw new NotSupportedException(); }
    }
}
