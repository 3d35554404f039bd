// Compile-level stand-in: the body of Silverlight's WriteableBitmap (a bitmap held as an int[] of premultiplied
// ARGB pixels, Pixels/Invalidate/Render/SetSource). WPF's own WriteableBitmap is sealed and shaped differently, so
// each Silverlight app project links Shadows/WriteableBitmap.cs, which names this class WriteableBitmap.
using System;
using System.IO;
using System.Windows;
using System.Windows.Media;
using System.Windows.Media.Imaging;

namespace System.Windows.Media.Imaging
{
    public abstract class WriteableBitmapBase : BitmapSource
    {
        private int _width;
        private int _height;
        private int[] _pixels;

        protected WriteableBitmapBase(int pixelWidth, int pixelHeight)
        {
            if (pixelWidth < 0 || pixelHeight < 0)
                throw new ArgumentOutOfRangeException(pixelWidth < 0 ? "pixelWidth" : "pixelHeight");
            _width = pixelWidth;
            _height = pixelHeight;
            _pixels = new int[pixelWidth * pixelHeight];
        }

        protected WriteableBitmapBase(BitmapSource source)
        {
            if (source == null)
                throw new ArgumentNullException("source");
            LoadFrom(source);
        }

        /// <summary>The pixels, row by row, each a premultiplied ARGB value.</summary>
        public int[] Pixels
        {
            get { return _pixels; }
        }

        public override int PixelWidth
        {
            get { return _width; }
        }

        public override int PixelHeight
        {
            get { return _height; }
        }

        public override double DpiX
        {
            get { return 96; }
        }

        public override double DpiY
        {
            get { return 96; }
        }

        public override double Width
        {
            get { return _width; }
        }

        public override double Height
        {
            get { return _height; }
        }

        public override PixelFormat Format
        {
            get { return PixelFormats.Pbgra32; }
        }

        public override BitmapPalette Palette
        {
            get { return null; }
        }

        public override void CopyPixels(Int32Rect sourceRect, Array pixels, int stride, int offset)
        {
            if (sourceRect.IsEmpty)
                sourceRect = new Int32Rect(0, 0, _width, _height);
            // This stub takes only int[] and byte[] buffers, whereas WPF's BitmapSource also
            // copies into other primitive arrays, such as uint[].
            if (pixels is int[])
            {
                int[] target = (int[])pixels;
                for (int y = 0; y < sourceRect.Height; y++)
                    Array.Copy(_pixels, (sourceRect.Y + y) * _width + sourceRect.X, target, offset / 4 + y * stride / 4, sourceRect.Width);
                return;
            }
            byte[] bytes = pixels as byte[];
            if (bytes == null)
                throw new ArgumentException("Only int[] and byte[] buffers are taken.", "pixels");
            for (int y = 0; y < sourceRect.Height; y++)
                Buffer.BlockCopy(_pixels, ((sourceRect.Y + y) * _width + sourceRect.X) * 4, bytes, offset + y * stride, sourceRect.Width * 4);
        }

        public override void CopyPixels(Array pixels, int stride, int offset)
        {
            CopyPixels(Int32Rect.Empty, pixels, stride, offset);
        }

        public override void CopyPixels(Int32Rect sourceRect, IntPtr buffer, int bufferSize, int stride)
        {
            if (sourceRect.IsEmpty)
                sourceRect = new Int32Rect(0, 0, _width, _height);
            for (int y = 0; y < sourceRect.Height; y++)
                System.Runtime.InteropServices.Marshal.Copy(_pixels, (sourceRect.Y + y) * _width + sourceRect.X, buffer + y * stride, sourceRect.Width);
        }

        /// <summary>Tells the bitmap's users that Pixels changed.</summary>
        public void Invalidate()
        {
            WritePreamble();
            WritePostscript();
        }

        /// <summary>Decodes an image stream (PNG, JPEG, BMP, TIFF, GIF) into the pixels.</summary>
        public void SetSource(Stream streamSource)
        {
            if (streamSource == null)
                throw new ArgumentNullException("streamSource");
            // BMP, TIFF and GIF decode here through WPF's BitmapDecoder, whereas Silverlight
            // decodes only PNG and JPEG, so such a stream loads in this stub but fails in
            // Silverlight.
            BitmapDecoder decoder = BitmapDecoder.Create(streamSource, BitmapCreateOptions.PreservePixelFormat, BitmapCacheOption.OnLoad);
            LoadFrom(decoder.Frames[0]);
            Invalidate();
        }

        /// <summary>Draws an element, moved by the transform, over the pixels.</summary>
        public void Render(UIElement element, Transform transform)
        {
            if (element == null)
                throw new ArgumentNullException("element");
            RenderTargetBitmap target = new RenderTargetBitmap(_width, _height, 96, 96, PixelFormats.Pbgra32);
            DrawingVisual visual = new DrawingVisual();
            using (DrawingContext context = visual.RenderOpen())
            {
                context.DrawImage(this, new Rect(0, 0, _width, _height));
                if (transform != null)
                    context.PushTransform(transform);
                Size size = element.RenderSize;
                context.DrawRectangle(new VisualBrush(element), null, new Rect(0, 0, size.Width, size.Height));
            }
            // Pixels hold the drawn result as soon as Render returns, but Invalidate is not called
            // here, so the bitmap's users learn of the change only when the caller invokes
            // Invalidate, as Silverlight also asks after Render.
            target.Render(visual);
            int[] rendered = new int[_width * _height];
            target.CopyPixels(rendered, _width * 4, 0);
            Array.Copy(rendered, _pixels, rendered.Length);
        }

        private void LoadFrom(BitmapSource source)
        {
            BitmapSource converted = source.Format == PixelFormats.Pbgra32 ? source : new FormatConvertedBitmap(source, PixelFormats.Pbgra32, null, 0);
            _width = converted.PixelWidth;
            _height = converted.PixelHeight;
            _pixels = new int[_width * _height];
            converted.CopyPixels(_pixels, _width * 4, 0);
        }
    }
}
