using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
	// Used for displaying scalable page image with highlights.
	public class ScalablePageImageViewer
	{

		#region Constants

		// Defines size of objectRect shift in order to calculate valid scrolling to the space field left/top sides.
		private const int ObjectRectShift = 5;

		// Defines minimal field width and height.
		private const int MinObjectRectSize = 20;
		
		// Padding subtracted from the parent border width when sizing the scroll viewer.
		public const int ScrollPadding = 30;

		#endregion

		#region Fields

		// Defines objectRect in the zoomed image.
		private Rect _objectRect = Rect.Empty;

		// Defines contextlRect in the zoomed image.
		private Rect _contextRect = Rect.Empty;

		/// <summary>
		/// All controls except obj must be non-null; obj may be null, meaning that only the context
		/// is highlighted.
		/// </summary>
		private Border _parentBorder;
		private ScrollViewer _parentScroll;
		private Canvas _parentCanvas;
		private Image _pageImage;
		private RectangleGeometry _context;
		private Border _object;
		private RectangleGeometry _pageExceptContext;

		// The page last asked for; a page image that arrives after another page was asked for is not drawn.
		private string _pageId;
		
		#endregion

		#region Constructors

		public ScalablePageImageViewer(Border parentBorder, ScrollViewer parentScroll, Canvas parentCanvas, Image pageImage, RectangleGeometry context, Border obj, RectangleGeometry pageExceptContext)
		{
			Assertions.ArgumentNotNull(parentBorder != null);
			_parentBorder = parentBorder;

			Assertions.ArgumentNotNull(parentScroll != null);
			_parentScroll = parentScroll;

			Assertions.ArgumentNotNull(parentCanvas != null);
			_parentCanvas = parentCanvas;

			Assertions.ArgumentNotNull(pageImage != null);
			_pageImage = pageImage;

			Assertions.ArgumentNotNull(context != null);
			_context = context;

			Assertions.ArgumentNotNull(pageExceptContext != null);
			_pageExceptContext = pageExceptContext;

			_object = obj;

			// Registered with handledEventsToo set to true, so the wheel still scrolls when the
			// ScrollViewer has already handled the event.
			_parentScroll.AddHandler(UIElement.MouseWheelEvent, new MouseWheelEventHandler(parentScrollMouseWheel), true);
			_parentCanvas.SizeChanged += new SizeChangedEventHandler(parentCanvasSizeChanged);
		}
		
		#endregion

		#region Methods

		// Draws zoomed page image to the specified place.
		public void Draw(string pageId, Rect contextRect, Rect objectRect)
		{
			Assertions.ArgumentValid(!string.IsNullOrEmpty(pageId));
			Assertions.ArgumentValid(!contextRect.IsEmpty);
			// An object rect is required only when an object highlight control exists.
			Assertions.ArgumentValid((_object == null) || !objectRect.IsEmpty);

			_pageId = pageId;
			calculateZoomedRects(contextRect, objectRect);

			// A cached image is drawn at once; otherwise it is requested, and the drawing happens
			// in the loaded callback.
			PageImage pageImage = App.CurrentTask.PageImages.GetPageImage(pageId);

			if (pageImage != null)
			{
				drawPageAndHighlights(pageImage);
				return;
			}

			LoadPageImageRequest request = new LoadPageImageRequest(pageId);
			request.PageImageLoaded += pageImageLoaded;
			request.DoRequest();
		}

		// Changes zoom of the image.
		public void ChangeZoom(int newZoomPercentage)
		{
			if (App.CurrentSettings.PageImageZoomPercentage != newZoomPercentage)
			{
				App.CurrentSettings.PageImageZoomPercentage = newZoomPercentage;

				// Resets the tag so the next drawPageAndHighlights redraws the bitmap at the new
				// zoom, even for the same page.
				_pageImage.Tag = string.Empty;
			}
		}

		// Calculates rects for the zoomed image.
		private void calculateZoomedRects(Rect contextRect, Rect objectRect)
		{
			// Zoom 150 gives factor 1.5, so a context rect at (10, 20) with size 100x40 becomes
			// (15, 30) with size 150x60.
			double scaleFactor = (double)App.CurrentSettings.PageImageZoomPercentage / 100;

			_contextRect = new Rect(scaleFactor * contextRect.Left, scaleFactor * contextRect.Top, scaleFactor * contextRect.Width, scaleFactor * contextRect.Height);
			_objectRect = (_object != null) ? calculateObjectRect(objectRect, scaleFactor) : Rect.Empty;
		}

		// Calculates an object rect for the zoomed image.
		private Rect calculateObjectRect(Rect objectRect, double zoom)
		{
			// Clamped at 0 so the shifted highlight never starts left of or above the page.
			double left = Math.Max(zoom * objectRect.Left - ObjectRectShift, 0);
			double top = Math.Max(zoom * objectRect.Top - ObjectRectShift, 0);
			// Tiny fields still get at least a 20x20 highlight.
			double width = Math.Max(zoom * objectRect.Width + 2 * ObjectRectShift, MinObjectRectSize);
			double height = Math.Max(zoom * objectRect.Height + 2 * ObjectRectShift, MinObjectRectSize);

			return new Rect(left, top, width, height);
		}

		// A callback method that is called when the image is loaded from the server
		private void pageImageLoaded(object sender, LoadPageImageEventArgs e)
		{
			if (e.PageImage.Id == _pageId)
				drawPageAndHighlights(e.PageImage);
		}

		// Draws page image and field and context highlights.
		private void drawPageAndHighlights(PageImage image)
		{
			// The bitmap is rebuilt only when the page id in the tag differs; highlights and
			// scrolling are refreshed on every call.
			if ((_pageImage.Tag == null) || (_pageImage.Tag.ToString() != image.Id))
			{
				drawPage(image);
			}

			_context.Rect = _contextRect;

			if (_object != null)
			{
				_object.Width = _objectRect.Width;
				_object.Height = _objectRect.Height;
				_object.SetValue(Canvas.LeftProperty, _objectRect.Left);
				_object.SetValue(Canvas.TopProperty, _objectRect.Top);
			}

			scrollToObjectOrContext();
		}

		// Draws page image.
		private void drawPage(PageImage image)
		{
			WriteableBitmapWrapper.ClearImageSource(_pageImage);

			PageBitmap bitmap = new PageBitmap(image);

			double newWidth = bitmap.Size.Width * App.CurrentSettings.PageImageZoomPercentage / 100;
			double newHeight = bitmap.Size.Height * App.CurrentSettings.PageImageZoomPercentage / 100;
			
			bitmap.SetAsSourceForImage(_pageImage);
			_pageImage.Tag = bitmap.PageId;
			_pageImage.Width = newWidth;
			_pageImage.Height = newHeight;

			// Never narrower than 30, even before the border has been laid out and its ActualWidth
			// is 0.
			_parentScroll.Width = Math.Max(_parentBorder.ActualWidth - ScrollPadding, ScrollPadding);
			_parentCanvas.Width = newWidth;
			_parentCanvas.Height = newHeight;

			// Covers the whole zoomed page, so it matches the image size.
			_pageExceptContext.Rect = new Rect(0, 0, newWidth, newHeight);
		}

		// Scrolls the ScrollViewer to the object or, if there is none, to the context.
		private void scrollToObjectOrContext()
		{
			if (_object == null)
			{
				// Leaves a margin of 50 to the left and 20 above the highlight.
				_parentScroll.ScrollToHorizontalOffset(_contextRect.Left - 50);
				_parentScroll.ScrollToVerticalOffset(_contextRect.Top - 20);
			}
			else
			{
				_parentScroll.ScrollToHorizontalOffset(_objectRect.Left - 50);
				_parentScroll.ScrollToVerticalOffset(_objectRect.Top - 20);
			}
		}

		// Scrolls to the object or context again when the canvas gets a non-empty size.
		private void parentCanvasSizeChanged(object sender, SizeChangedEventArgs e)
		{
			// Scrolling has no effect before layout gives the canvas a real size, so the scroll is
			// repeated here once the canvas has a non-zero size.
			if (_parentScroll.Visibility == Visibility.Visible)
			{
				if (e.NewSize.Width > 0)
				{
					if (e.NewSize.Height > 0)
					{
						scrollToObjectOrContext();
					}
				}
			}
		}

		// Handles user scrolling by using the mouse wheel.
		private void parentScrollMouseWheel(object sender, MouseWheelEventArgs e)
		{
			Tools.MouseWheelScrolling(_parentScroll, e);
		}

		// Clears an Tag of the image.
		public void ClearImageTag()
		{
			// Clearing the tag makes the next draw reload the bitmap.
			if (_pageImage.Tag != null)
			{
				_pageImage.Tag = null;
			}
		}

		#endregion

	}
}
