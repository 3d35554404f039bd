/*
 * Shows one page's thumbnail in a canvas that can be zoomed with the wheel, panned by dragging and
 * reset to fit by double-clicking. The scale is either fit-to-canvas, when currentScale is
 * negative, or a percentage of the page's size at screen resolution. That scale is kept in site
 * isolated storage across sessions. Three values drive the display: currentScale,
 * zoomImageScaleRatio (display pixels per thumbnail pixel) and zoomImageCenterPoint (the thumbnail
 * pixel shown at the canvas centre). Each refresh recomputes the centre, then the ratio, then the
 * on-canvas rectangle, in that order. A new page gets its thumbnail through a polling timer that
 * waits until the thumbnail list is idle.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Media.Imaging;
using System.Windows.Interop;
using System.Windows.Threading;
using System.ComponentModel;
using System.IO;
using Torlatix.WelleLia.WebStations.Scanning;
using System.IO.IsolatedStorage;
using System.Windows.Browser;

namespace Torlatix.WelleLia.WebStations.Scanning.PageVerification
{
    public partial class ThumbnailZoom : UserControl
    {
        /// <summary>
        /// One-shot 50 ms timer that loads the zoomed thumbnail; it restarts itself while the
        /// thumbnail list is busy.
        /// </summary>
        private DispatcherTimer zoomLoadingTimer = new DispatcherTimer();

        /// <summary>
        /// A private copy of the shown page, so that thumbnail loading and PropertyChanged events
        /// go to this instance rather than to the caller's object.
        /// </summary>
        private BatchPages.PageInfo zoomedPage = null;
        private bool isZoomImageDragged = false;
        private DispatcherTimer doubleClickTimer = new DispatcherTimer();
        private Point doubleClickPoint = new Point();
        /// <summary>
        /// Multiplier from thumbnail pixels to displayed pixels; 0.5 shows a 1000-pixel-wide
        /// thumbnail 500 pixels wide.
        /// </summary>
        private double zoomImageScaleRatio = 1.0;
        /// <summary>
        /// Point in thumbnail pixel coordinates that sits at the canvas centre; drag and wheel code
        /// clamp it to the thumbnail bounds.
        /// </summary>
        private Point zoomImageCenterPoint = new Point(0, 0);
        /// <summary>
        /// Drag anchor in thumbnail pixels, so it stays valid while the ratio is unchanged during
        /// the drag.
        /// </summary>
        private Point zoomImageStartDragPt = new Point(0, 0);
        /// <summary>
        /// Negative means fit-to-canvas; otherwise a percentage where 100 is the page at its
        /// physical size on this screen.
        /// </summary>
        private double currentScale = -1.0;
        /// <summary>
        /// Screen DPI used to turn page size and resolution into screen pixels; stays 96 if the
        /// browser query fails.
        /// </summary>
        private double deviceDPI = 96;

        private const double zoomInCoeff = 1.25;
        private const double defaultWidthInches = 8.3;
        private const double defaultHeightInches = 11.7;
        private const string currentZoomScaleFileName = "CurrentZoomScale";

        public BatchPages.PageInfo ZoomedPage
        {
            get
            {
                return zoomedPage;
            }
        }

        /// <summary>
        /// A null page hides the view. The page is rebuilt only when ID or ModificationNumber
        /// differs, so passing the same unchanged page again keeps the current pan and zoom.
        /// </summary>
        public void SetZoomedPage(BatchPages.PageInfo pageInfo)
        {
            if (pageInfo == null)
            {
                ZoomBorder.Visibility = Visibility.Collapsed;
                zoomedPage = null;
                return;
            }

            ZoomBorder.Visibility = Visibility.Visible;

            if (zoomedPage == null ||
                zoomedPage.ID != pageInfo.ID ||
                zoomedPage.ModificationNumber != pageInfo.ModificationNumber)
            {
                zoomedPage = new BatchPages.PageInfo(pageInfo.ID, pageInfo.ModificationNumber);

                zoomedPage.Width = pageInfo.Width;
                zoomedPage.Height = pageInfo.Height;
                zoomedPage.XResolution = pageInfo.XResolution;
                zoomedPage.YResolution = pageInfo.YResolution;

                ZoomImage.Source = zoomedPage.Thumbnail;
                updateZoomImageCenter();
                updatZoomImageScaleRatio();
                updateZoomImageRect();

                zoomedPage.PropertyChanged += new PropertyChangedEventHandler(zoomedPage_PropertyChanged);

                // The full-size thumbnail is loaded later by the timer tick; until then the copied
                // page's current Thumbnail is shown.
                zoomLoadingTimer.Start();
            }
        }

        public ThumbnailZoom()
        {
            InitializeComponent();

            zoomLoadingTimer.Interval = new TimeSpan(0, 0, 0, 0, 50);
            zoomLoadingTimer.Tick += new EventHandler(zoomLoadingTimer_Tick);

            doubleClickTimer.Interval = new TimeSpan(0, 0, 0, 0, 500);
            doubleClickTimer.Tick += new EventHandler(doubleClickTimer_Tick);

            try
            {
                // Asks the hosting browser through JavaScript; any failure, including a non-double
                // result, leaves 96.
                deviceDPI = (double)(HtmlPage.Window.Eval("screen.deviceXDPI"));
            }
            catch (Exception) { }

            try
            {
                // Restores the last saved scale; a missing file or an unparsable line leaves -1,
                // which means fit mode.
                using (IsolatedStorageFile isolatedStorage = IsolatedStorageFile.GetUserStoreForSite())
                    if (isolatedStorage.FileExists(currentZoomScaleFileName))
                        using (IsolatedStorageFileStream fileStream = isolatedStorage.OpenFile(currentZoomScaleFileName, FileMode.Open))
                            using (StreamReader reader = new StreamReader(fileStream))
                            {
                                string line = reader.ReadLine();
                                reader.Close();
                                currentScale = Double.Parse(line);
                            }
            }
            catch (Exception) { }
        }


        /// <summary>
        /// Ends a drag in progress and releases mouse capture; does nothing when no drag is active.
        /// </summary>
        public void ResetMouseOperations()
        {
            if (isZoomImageDragged)
            {
                ZoomCanvas.ReleaseMouseCapture();
                isZoomImageDragged = false;
            }
        }

        /// <summary>
        /// FileMode.Create overwrites the single stored line each time; storage errors are
        /// swallowed, so the scale simply is not persisted.
        /// </summary>
        private void storeCurrentScale()
        {
            try
            {
                using (IsolatedStorageFile isolatedStorage = IsolatedStorageFile.GetUserStoreForSite())
                    using (IsolatedStorageFileStream fileStream = isolatedStorage.OpenFile(currentZoomScaleFileName, FileMode.Create, FileAccess.Write))
                        using (StreamWriter writer = new StreamWriter(fileStream))
                            writer.WriteLine(currentScale.ToString());
            }
            catch (Exception) { }
        }


        /// <summary>
        /// The argument must be a boxed double or the cast throws. A negative value switches to fit
        /// mode. The centre is kept rather than reset, so a fixed scale zooms about the current
        /// view centre.
        /// </summary>
        public void SetScale(object scaleObject)
        {
            double scale = (double)(scaleObject);
            currentScale = scale;
            storeCurrentScale();
            updateZoomImageCenter(false);
            updatZoomImageScaleRatio();
            updateZoomImageRect();

            // Fit mode has no fixed percentage to report, so the thumbnail list is told only about
            // explicit scales.
            if (scale >= 0.0)
                ((MainPage)Application.Current.RootVisual).Thumbnails.ShowScale(currentScale);
        }

        public double GetScale()
        {
            return currentScale;
        }

        /// <summary>
        /// In fit mode this derives the effective percentage. Example: a page 2480 wide at
        /// XResolution 300 on a 96 DPI screen spans 793.6 screen pixels; a 1000-pixel thumbnail at
        /// ratio 0.5 gives 100*0.5*1000/793.6 ≈ 63%.
        /// </summary>
        public double CalcCurScaleValue()
        {
            if (currentScale < 0.0)
            {
                // Despite the name, this is the page width in screen pixels. A zero resolution
                // falls back to the default width times DPI.
                double zoomedPageWidthInches =
                    zoomedPage.XResolution == 0 ?
                    defaultWidthInches * deviceDPI :
                    (double)zoomedPage.Width * deviceDPI / zoomedPage.XResolution;

                return
                    100.0 * zoomImageScaleRatio * ((BitmapSource)zoomedPage.Thumbnail).PixelWidth / zoomedPageWidthInches;
            }
            else
                return currentScale;
        }

        private void zoomLoadingTimer_Tick(object sender, EventArgs e)
        {
            // Stopped first so each tick runs once unless it restarts the timer below.
            zoomLoadingTimer.Stop();

            // With no thumbnail list the load is dropped, with no retry.
            if ((Application.Current.RootVisual as MainPage).Thumbnails == null)
                return;

            if ((Application.Current.RootVisual as MainPage).Thumbnails.IsBusy())
            {
                zoomLoadingTimer.Start();
                return;
            }

            if (zoomedPage != null)
                BatchPages.LoadZoomedThumbnail(zoomedPage);
        }


        /// <summary>
        /// When the loaded thumbnail arrives, its pixel size may differ from the placeholder, so
        /// the centre, ratio and rectangle are all recomputed.
        /// </summary>
        void zoomedPage_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            if (e.PropertyName == "Thumbnail" && zoomedPage != null)
            {
                ZoomImage.Source = zoomedPage.Thumbnail;
                updateZoomImageCenter();
                updatZoomImageScaleRatio();
                updateZoomImageRect();
            }
        }

        /// <summary>
        /// In fit mode the centre is always the thumbnail middle. With a fixed scale and
        /// resetCenter false, the existing centre is kept.
        /// </summary>
        private void updateZoomImageCenter(bool resetCenter = true)
        {
            if (currentScale < 0.0)
            {
                zoomImageCenterPoint.X = ((BitmapSource)zoomedPage.Thumbnail).PixelWidth / 2;
                zoomImageCenterPoint.Y = ((BitmapSource)zoomedPage.Thumbnail).PixelHeight / 2;
                return;
            }

            if (resetCenter)
            {
                double zoomedPageWidthInches =
                    zoomedPage.XResolution == 0 ?
                    defaultWidthInches * deviceDPI :
                    (double)zoomedPage.Width * deviceDPI / zoomedPage.XResolution;

                double imageWidth = zoomedPageWidthInches * currentScale / 100.0;
                // When the scaled image is wider than the canvas, the centre is chosen so the
                // image's left edge lands 1 pixel inside the canvas, showing the top-left corner.
                // Otherwise the image is centred.
                if (imageWidth > ZoomCanvas.ActualWidth - 2.0)
                    zoomImageCenterPoint.X = (ZoomCanvas.ActualWidth / 2.0 - 1.0) * ((BitmapSource)zoomedPage.Thumbnail).PixelWidth / imageWidth;
                else
                    zoomImageCenterPoint.X = ((BitmapSource)zoomedPage.Thumbnail).PixelWidth / 2;

                double zoomedPageHeightInches =
                    zoomedPage.YResolution == 0 ?
                    defaultHeightInches * deviceDPI :
                    (double)zoomedPage.Height * deviceDPI / zoomedPage.YResolution;

                double imageHeight = zoomedPageHeightInches * currentScale / 100.0;
                if (imageHeight > ZoomCanvas.ActualHeight - 2.0)
                    zoomImageCenterPoint.Y = (ZoomCanvas.ActualHeight / 2.0 - 1.0) * ((BitmapSource)zoomedPage.Thumbnail).PixelHeight / imageHeight;
                else
                    zoomImageCenterPoint.Y = ((BitmapSource)zoomedPage.Thumbnail).PixelHeight / 2;
            }
        }

        /// <summary>
        /// Sizes the image and places its border so zoomImageCenterPoint falls at the canvas
        /// centre. Example: canvas 600 wide, ratio 0.5, centre X 500 gives left 50, so the border
        /// is set at 49.
        /// </summary>
        private void updateZoomImageRect()
        {
            // A canvas of 2 pixels or less leaves no room inside the 1-pixel frame, so the view is
            // hidden instead.
            if (ZoomCanvas.ActualWidth <= 2.0 || ZoomCanvas.ActualHeight <= 2.0)
            {
                ZoomBorder.Visibility = Visibility.Collapsed;
                return;
            }

            ZoomBorder.Visibility = Visibility.Visible;

            ZoomImage.Width = zoomImageScaleRatio * ((BitmapSource)zoomedPage.Thumbnail).PixelWidth;
            ZoomImage.Height = zoomImageScaleRatio * ((BitmapSource)zoomedPage.Thumbnail).PixelHeight;

            double curX = zoomImageScaleRatio * zoomImageCenterPoint.X;
            double curY = zoomImageScaleRatio * zoomImageCenterPoint.Y;

            double left = ZoomCanvas.ActualWidth / 2.0 - curX;
            Canvas.SetLeft(ZoomBorder, left - 1.0);

            double top = ZoomCanvas.ActualHeight / 2.0 - curY;
            Canvas.SetTop(ZoomBorder, top - 1.0);

            RectangleGeometry rg = new RectangleGeometry();
            // The clip is in border coordinates; offsetting by 1-left and 1-top limits the visible
            // part to the canvas area, however large the image is.
            rg.Rect = new Rect(1 - left, 1 - top, ZoomCanvas.ActualWidth, ZoomCanvas.ActualHeight);
            ZoomBorder.Clip = rg;
        }

        /// <summary>
        /// Must run after the thumbnail is set, and uses canvas size only in fit mode. Non-positive
        /// pixel sizes fall back to 90 by 128.
        /// </summary>
        private void updatZoomImageScaleRatio()
        {
            int w = (((BitmapSource)zoomedPage.Thumbnail).PixelWidth <= 0) ? 90 : ((BitmapSource)zoomedPage.Thumbnail).PixelWidth;
            int h = (((BitmapSource)zoomedPage.Thumbnail).PixelHeight <= 0) ? 128 : ((BitmapSource)zoomedPage.Thumbnail).PixelHeight;

            // Fit keeps a 1-pixel margin per side. Example: a 602x402 canvas and a 1000x1400
            // thumbnail give min(0.6, 0.2857) = 0.2857.
            if (currentScale < 0)
                zoomImageScaleRatio = Math.Min((ZoomCanvas.ActualWidth - 2.0) / w, (ZoomCanvas.ActualHeight - 2.0) / h);
            else
            {
                double zoomedPageWidthInches =
                    zoomedPage.XResolution == 0 ?
                    defaultWidthInches * deviceDPI :
                    (double)zoomedPage.Width * deviceDPI / zoomedPage.XResolution;

                double imageWidth = zoomedPageWidthInches * currentScale / 100.0;

                zoomImageScaleRatio = imageWidth / w;
            }
        }

        private void ZoomCanvas_SizeChanged(object sender, SizeChangedEventArgs e)
        {
            if (zoomedPage != null)
            {
                // Only fit mode depends on canvas size; a fixed scale keeps its ratio and is only
                // repositioned.
                if (currentScale < 0)
                {
                    int w = (((BitmapSource)zoomedPage.Thumbnail).PixelWidth <= 0) ? 90 : ((BitmapSource)zoomedPage.Thumbnail).PixelWidth;
                    int h = (((BitmapSource)zoomedPage.Thumbnail).PixelHeight <= 0) ? 128 : ((BitmapSource)zoomedPage.Thumbnail).PixelHeight;
                    zoomImageScaleRatio = Math.Min((ZoomCanvas.ActualWidth - 2.0) / w, (ZoomCanvas.ActualHeight - 2.0) / h);
                }

                updateZoomImageRect();
            }
        }

        private void ZoomCanvas_MouseWheel(object sender, MouseWheelEventArgs e)
        {
            e.Handled = true;

            if (zoomedPage != null && ZoomBorder.Visibility == Visibility.Visible)
            {
                // One standard 120-unit notch gives 1.25 and -120 gives 0.8 after inversion; a 240
                // delta gives 2.5, because the factor grows linearly rather than by repeated
                // powers.
                double num = zoomInCoeff * Math.Abs(e.Delta) / 120.0;
                if (e.Delta < 0)
                {
                    // Zooming out stops once the image is no larger than half the canvas in both
                    // directions.
                    if (ZoomImage.Width + 2.0 <= ZoomCanvas.ActualWidth / 2.0 && ZoomImage.Height + 2.0 <= ZoomCanvas.ActualHeight / 2.0)
                        return;

                    num = 1.0 / num;
                }

                // Caps the displayed image at 32000 pixels per side; the wheel event is then
                // ignored.
                if (zoomImageScaleRatio * num * ((BitmapSource)zoomedPage.Thumbnail).PixelWidth > 32000.0 ||
                    zoomImageScaleRatio * num * ((BitmapSource)zoomedPage.Thumbnail).PixelHeight > 32000.0)
                    return;

                zoomImageScaleRatio *= num;

                double zoomedPageWidthInches =
                    zoomedPage.XResolution == 0 ?
                    defaultWidthInches * deviceDPI :
                    (double)zoomedPage.Width * deviceDPI / zoomedPage.XResolution;

                // Any wheel zoom leaves fit mode, storing the resulting percentage as a fixed
                // scale.
                currentScale = 100.0 * zoomImageScaleRatio * ((BitmapSource)zoomedPage.Thumbnail).PixelWidth / zoomedPageWidthInches;
                storeCurrentScale();

                Point mousePoint = e.GetPosition(ZoomImage);
                Point relPoint = e.GetPosition(ZoomCanvas);

                // Keeps the thumbnail point under the cursor fixed: its old offset in the image,
                // times num, is its new display offset. That offset, shifted by the cursor's
                // distance from the canvas centre and divided by the new ratio, gives the new
                // centre.
                zoomImageCenterPoint.X =
                    Math.Min(
                        ((BitmapSource)zoomedPage.Thumbnail).PixelWidth,
                        Math.Max(0,
                            (mousePoint.X * num + ZoomCanvas.ActualWidth / 2.0 - relPoint.X) / zoomImageScaleRatio));

                zoomImageCenterPoint.Y =
                    Math.Min(
                        ((BitmapSource)zoomedPage.Thumbnail).PixelHeight,
                        Math.Max(0,
                            (mousePoint.Y * num + ZoomCanvas.ActualHeight / 2.0 - relPoint.Y) / zoomImageScaleRatio));

                updateZoomImageRect();

                ((MainPage)Application.Current.RootVisual).Thumbnails.ShowScale(currentScale);
            }
        }

        /// <summary>
        /// Focus goes to the thumbnail list so keyboard input keeps working there after a click in
        /// the zoom view.
        /// </summary>
        private void ZoomCanvas_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            if (zoomedPage == null || ZoomBorder.Visibility == Visibility.Collapsed)
                return;

            ((MainPage)Application.Current.RootVisual).Thumbnails.Focus();

            // A first click starts the 500 ms double-click window. A drag starts only if the click
            // lies on the image and mouse capture succeeds.
            if (!doubleClickTimer.IsEnabled)
            {
                doubleClickTimer.Start();
                doubleClickPoint = e.GetPosition(ZoomCanvas);
                Point pt = e.GetPosition(ZoomImage);
                if (pt.X >= 0 && pt.Y >= 0 && pt.X < ZoomImage.Width && pt.Y < ZoomImage.Height &&
                    ZoomCanvas.CaptureMouse())
                {
                    isZoomImageDragged = true;
                    // The anchor is stored in thumbnail pixels by dividing by the current ratio.
                    zoomImageStartDragPt.X = pt.X / zoomImageScaleRatio;
                    zoomImageStartDragPt.Y = pt.Y / zoomImageScaleRatio;
                }
            }
            else
            {
                doubleClickTimer.Stop();
                Point pt = e.GetPosition(ZoomCanvas);
                // A second click within the window and within 4 pixels returns to fit mode. A
                // farther click restarts the window as a new first click and does not start a
                // drag.
                if (Math.Abs(doubleClickPoint.X - pt.X) < 4.0 && Math.Abs(doubleClickPoint.Y - pt.Y) < 4.0)
                    SetScale(-1.0);
                else
                {
                    doubleClickTimer.Start();
                    doubleClickPoint = pt;
                }
            }

            e.Handled = true;
        }

        /// <summary>
        /// Closing the window means the next click counts as a first click again.
        /// </summary>
        private void doubleClickTimer_Tick(object sender, EventArgs e)
        {
            doubleClickTimer.Stop();
        }

        private void ZoomCanvas_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
        {
            ResetMouseOperations();

            e.Handled = true;
        }

        /// <summary>
        /// If the page disappears or the view is hidden mid-drag, the drag is ended here instead of
        /// moving anything.
        /// </summary>
        private void ZoomCanvas_MouseMove(object sender, MouseEventArgs e)
        {
            if (isZoomImageDragged)
            {
                if (zoomedPage == null || ZoomBorder.Visibility == Visibility.Collapsed)
                {
                    ZoomCanvas.ReleaseMouseCapture();
                    isZoomImageDragged = false;
                    return;
                }

                Point curPoint = e.GetPosition(ZoomCanvas);

                // Solves for the centre that puts the anchor pixel under the cursor, then clamps
                // it to the thumbnail bounds so the image cannot be dragged fully out of view.
                zoomImageCenterPoint.X =
                    Math.Min(
                        ((BitmapSource)zoomedPage.Thumbnail).PixelWidth,
                        Math.Max(0,
                            (zoomImageStartDragPt.X * zoomImageScaleRatio + ZoomCanvas.ActualWidth / 2.0 - curPoint.X) / zoomImageScaleRatio));

                zoomImageCenterPoint.Y =
                    Math.Min(
                        ((BitmapSource)zoomedPage.Thumbnail).PixelHeight,
                        Math.Max(0,
                            (zoomImageStartDragPt.Y * zoomImageScaleRatio + ZoomCanvas.ActualHeight / 2.0 - curPoint.Y) / zoomImageScaleRatio));

                updateZoomImageRect();
            }
        }
    }
}
