// Compile-level stand-in, linked into each Silverlight app project (not compiled into the stand-in assembly):
// Silverlight's WriteableBitmap (new WriteableBitmap(w, h), Pixels, Invalidate, Render, SetSource), with its body in
// the stand-in's WriteableBitmapBase. It shadows WPF's sealed WriteableBitmap inside the app (warning CS0436).
using System.Windows.Media;

namespace System.Windows.Media.Imaging
{
    public sealed class WriteableBitmap : WriteableBitmapBase
    {
        public WriteableBitmap(int pixelWidth, int pixelHeight) : base(pixelWidth, pixelHeight)
        {
        }

        public WriteableBitmap(BitmapSource source) : base(source)
        {
        }

        public WriteableBitmap(UIElement element, Transform transform)
            : base(System.Math.Max(1, (int)element.RenderSize.Width), System.Math.Max(1, (int)element.RenderSize.Height))
        {
            Render(element, transform);
        }

        protected override Freezable CreateInstanceCore()
        {
            return new WriteableBitmap(PixelWidth, PixelHeight);
        }
    }
}
