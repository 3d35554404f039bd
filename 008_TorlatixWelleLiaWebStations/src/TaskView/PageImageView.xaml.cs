/*
 * Shows the parent page's active page as a zoomable, scrollable image with overlays for its
 * matched field regions. `Initialize` must run first: it starts a one-second dispatcher timer and
 * wires the mouse handlers. On each tick the timer reloads the image when the active page or its
 * rotation has changed. The image comes from the page cache, or from a file service request whose
 * late replies for a page that is no longer current are dropped. Zoom, best-fit, image size and
 * overlay size all share one scale: the stored zoom percentage × 96 / page resolution.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using Torlatix.WelleLia.WebStations.Verification;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using Torlatix.WelleLia.WebStations.Verification.Resources;
using Timer = System.Windows.Threading.DispatcherTimer;

namespace Torlatix.WelleLia.WebStations.TaskView {
	// ReSharper disable InconsistentNaming
	public partial class PageImageView : UserControl {
		/// <summary>
		/// Polling period of the timer that checks whether the active page or its rotation has
		/// changed.
		/// </summary>
		public const int ImageUpdateIntervalInMilliseconds = 1000;

		/// <summary>
		/// A `DispatcherTimer` raises `Tick` on the UI thread, so the tick handler can touch
		/// controls directly.
		/// </summary>
		private readonly Timer _updateTimer = new Timer();
		private readonly ToolTip _zoomToolTip = new ToolTip();
		/// <summary>
		/// Overlays currently on `PageCanvas`; `updatePageImage` clears both together, and they are
		/// rescaled whenever the zoom changes.
		/// </summary>
		private readonly List<FieldBoundary> _fieldBoundaries = new List<FieldBoundary>();

		private ThumbnailPage _parentPage;
		private PageControl _currentPage;
		/// <summary>
		/// Rotation seen when the page was picked; a later change on the same page makes the next
		/// tick reload the image.
		/// </summary>
		private DocumentPageRotation _currentRotation;
		private PageBitmap _currentBitmap;

		private bool _isDragging;
		/// <summary>
		/// Position in `PageImage` coordinates, moved forward on each drag step so every scroll
		/// applies only the latest delta.
		/// </summary>
		private Point _dragStartPoint;

		public PageImageView() {
			InitializeComponent();
		}

		/// <summary>
		/// The double-click handler is attached to the application root rather than this control,
		/// so `pageUnloaded` detaches it again.
		/// </summary>
		public void Initialize( ThumbnailPage parentPage ) {
			Assertions.ArgumentNotNull( parentPage != null );
			_parentPage = parentPage;

			_updateTimer.Interval = TimeSpan.FromMilliseconds( ImageUpdateIntervalInMilliseconds );
			_updateTimer.Tick += updateTimerTicked;
			_updateTimer.Start();

			_zoomToolTip.PlacementTarget = this;
			_zoomToolTip.Style = App.GetXamlStyle( "ZoomToolTipStyle" );

			Unloaded += pageUnloaded;
			MouseMove += mouseMoved;
			PageImageGrid.MouseWheel += mouseWheelRotated;
			PageCanvas.MouseLeftButtonDown += pageImageClicked;
			PageCanvas.MouseLeftButtonUp += mouseButtonReleased;
			PageCanvas.MouseRightButtonDown += showPageMenu;
			PageCanvas.MouseEnter += pageImageEntered;
			PageCanvas.MouseLeave += pageImageLeft;
			PageCanvas.MouseMove += pageImageMouseMoved;
			App.ControlTreeRoot.MouseLeftButtonDoubleClick += doubleClicked;
		}


		public void ReloadPage() {
			updatePageImage();
		}

		/// <summary>
		/// Returns while nothing is shown or the viewport is under 10 px, e.g. before layout has
		/// given it a size.
		/// </summary>
		public void SetBestFitZoom() {
			if ( _currentPage == null || _currentBitmap == null || RootScroll.ActualWidth < 10 || RootScroll.ActualHeight < 10 )
				return;

			// Subtract 10 pixels to leave to avoid appearance of vertical and horizontal scrolls at the same time
			int widthZoom = (int)Math.Floor( 100 * ( RootScroll.ActualWidth - 10 ) * _currentPage.Resolution / 96 / _currentBitmap.Size.Width );
			int heightZoom = (int)Math.Floor( 100 * ( RootScroll.ActualHeight - 10 ) * _currentPage.Resolution / 96 / _currentBitmap.Size.Height );
			int zoom = Math.Min( widthZoom, heightZoom );
			// The smaller axis zoom is then clamped into 5–400 percent and saved to the user
			// settings.
			zoom = Math.Max( zoom, 5 );
			zoom = Math.Min( zoom, 400 );
			App.CurrentUserSettings.ThumbnailViewPageImageZoomPercentage = zoom;
			double coefficient = App.CurrentUserSettings.ThumbnailViewPageImageZoomPercentage / 100d * 96 / _currentPage.Resolution;
			PageImage.Width = coefficient * _currentBitmap.Size.Width;
			PageImage.Height = coefficient * _currentBitmap.Size.Height;
			PageCanvas.Width = PageImage.Width;
			PageCanvas.Height = PageImage.Height;

			updateFieldBoundaries();
		}

		/// <summary>
		/// With `e` null there is no tooltip and no cursor anchor, so scroll offsets are left as
		/// they are.
		/// </summary>
		public void ChangeZoom( bool shouldIncrease, MouseWheelEventArgs e ) {
			if ( _currentBitmap == null )
				return;

			if ( e != null ) {
				_zoomToolTip.IsOpen = true;
			}

			updateZoom( shouldIncrease, e );
		}

		/// <summary>
		/// Stops polling, detaches from the application root and releases the shown bitmap.
		/// </summary>
		private void pageUnloaded( object sender, RoutedEventArgs e ) {
			_updateTimer.Stop();
			App.ControlTreeRoot.MouseLeftButtonDoubleClick -= doubleClicked;
			if ( _currentBitmap != null ) {
				_currentBitmap.Clear();
			}
		}

		private void updateTimerTicked( object sender, EventArgs e ) {
			PageControl actualPage = _parentPage.Presenter.ActivePage;
			// Returns when the page object is the same and either no page is shown or its rotation
			// is unchanged.
			if ( actualPage == _currentPage && ( _currentPage == null || _currentPage.Rotation == _currentRotation ) )
				return;

			_currentPage = actualPage;
			if ( _currentPage != null ) {
				_currentRotation = _currentPage.Rotation;
			}
			updatePageImage();
		}

		private void updatePageImage() {
			_fieldBoundaries.Clear();
			// Removes old overlays; `PageImage` is re-added first so overlays created later stack
			// over it.
			PageCanvas.Children.Clear();
			PageCanvas.Children.Add( PageImage );

			if ( _currentPage == null ) {
				setEmptyPage();
				return;
			}

			var pageImage = App.PageImages.GetPageImage( _currentPage.Id );
			// A cached image is shown at once, without a request.
			if ( pageImage != null ) {
				showPage( pageImage );
				createFieldBoundaries();
				updateFieldBoundaries();
				return;
			}

			// -1 marks a value that could not be found: there is no document XML, the page has no
			// section, or the page is not in the section's page list.
			int templateId   = -1;
			int sectionId    = -1;
			int indexOnPage = -1;

			if ( _currentPage.Document.DocumentXml != null ) {
				templateId = _currentPage.Document.DocumentXml.Header.TemplateId;
				var page = _currentPage.Document.DocumentXml.GetPageInformation( _currentPage.Id );
				if ( page != null && page.Section != null ) {
					sectionId = page.Section.TemplateField.Id;
					int index = 0;
					// Zero-based position of this page among its section's pages.
					foreach ( int i in page.Section.PageIds ) {
						if ( i == _currentPage.Id ) {
							indexOnPage = index;
							break;
						}

						index++;
					}
				}
			}

			var request = FileServiceRequestArguments.CreateForLoadPageImage( App.GeneralInformation.FileServiceUri,
				App.GeneralInformation.SessionId, App.GeneralInformation.ProjectId, App.GeneralInformation.BatchId, _currentPage.Id,
				_currentPage.Version, App.PageImages.GetShowInColorForPage( _currentPage.Id ), _currentPage.HasColorImage,
				templateId, sectionId, indexOnPage );
			var fileServiceRequest = new FileServiceRequest( request );
			// Captured so that a reply arriving after the user moved to another page is ignored.
			var requestedPage = _currentPage;
			fileServiceRequest.PageImageLoaded += ( s, args ) => {
				if ( requestedPage == _currentPage )
					pageImageLoaded( s, args );
			};
			fileServiceRequest.DoRequest();
		}

		private void setEmptyPage() {
			PageBorder.Visibility = Visibility.Visible;
			if ( _currentBitmap != null ) {
				_currentBitmap.Clear();
			}

			_currentBitmap = null;
			// Placeholder is sized from its pixel size times zoom, without the resolution factor
			// used for real pages.
			var pageImage = new System.Windows.Media.Imaging.BitmapImage( new Uri( "../Images/Thumbnail.png", UriKind.Relative ) );
			PageImage.Source = pageImage;
			PageImage.Width = App.CurrentUserSettings.ThumbnailViewPageImageZoomPercentage / 100d * pageImage.PixelWidth;
			PageImage.Height = App.CurrentUserSettings.ThumbnailViewPageImageZoomPercentage / 100d * pageImage.PixelHeight;
			PageCanvas.Width = PageImage.Width;
			PageCanvas.Height = PageImage.Height;
			RootScroll.ScrollToHorizontalOffset( 0 );
			RootScroll.ScrollToVerticalOffset( 0 );

			PageNameTextBlock.Text = string.Empty;
		}

		private void pageImageLoaded( object sender, PageImageLoadedEventArgs e ) {
			// A failed load is only logged; nothing else on the view changes.
			if ( !e.IsSuccessful ) {
				ApplicationLogger.WriteExceptionToLog( e.Error );
				return;
			}

			showPage( e.PageImage );
			createFieldBoundaries();
			updateFieldBoundaries();
		}

		private void showPage( PageImage pageImage ) {
			PageBorder.Visibility = Visibility.Visible;
			// The previous bitmap is released before a new one is built.
			if ( _currentBitmap != null ) {
				_currentBitmap.Clear();
			}

			try {
				_currentBitmap = new PageBitmap( pageImage );
				_currentBitmap.Rotate( _currentRotation );
				_currentBitmap.SetAsSourceForImage( PageImage );
			} catch ( Exception ex ) {
				ApplicationLogger.WriteExceptionToLog( ex );
				GC.Collect();
				Thread.Sleep( 3000 );
				setEmptyPage();
				return;
			}

			// Converts bitmap pixels at the page's dpi to 96-dpi units and scales by zoom: zoom
			// 100 and 300 dpi give 0.32, so 2400 px becomes 768.
			double coefficient = App.CurrentUserSettings.ThumbnailViewPageImageZoomPercentage / 100d * 96 / _currentPage.Resolution;
			PageImage.Width = coefficient * _currentBitmap.Size.Width;
			PageImage.Height = coefficient * _currentBitmap.Size.Height;
			PageCanvas.Width = PageImage.Width;
			PageCanvas.Height = PageImage.Height;
			RootScroll.ScrollToHorizontalOffset( 0 );
			RootScroll.ScrollToVerticalOffset( 0 );

			string index = _currentPage.Document != null ? _currentPage.Document.IndexTextBlock.Text : string.Empty;
			string templateName = _currentPage.Document != null ? _currentPage.Document.TemplateNameTextBlock.Text : string.Empty;
			PageNameTextBlock.Text = string.Format( StrRes.PageNameFormat, _currentPage.DisplaySectionName, index, templateName );
		}

		private void createFieldBoundaries() {
			// Overlays are drawn only for an unrotated page whose section name is still its
			// initial one.
			if ( _currentPage == null || _currentPage.Document == null || _currentPage.Document.DocumentXml == null ||
				_currentPage.SectionName != _currentPage.InitialSectionName || _currentRotation != DocumentPageRotation.Degree0 )
				return;

			var pageInfo = _currentPage.Document.DocumentXml.GetPageInformation( _currentPage.Id );
			if ( pageInfo == null )
				return;

			DocumentSection section = pageInfo.Section;

			if ( section != null ) {
				createBoundariesForFieldChildren( section, 1 );
			}
		}

		/// <summary>
		/// Walks the field tree recursively; each level gets a z-index one higher, so section
		/// children sit at 1, their children at 2, drawn above their parents.
		/// </summary>
		private void createBoundariesForFieldChildren( DocumentField parent, int zIndex ) {
			foreach ( DocumentField field in parent.Descendants ) {
				if ( !field.IsVisible )
					continue;

				for ( int i = 0; i < field.Regions.Count; i++ ) {
					FieldRegion region = field.Regions[i];
					// A field may have regions on several pages; only matched regions on this page
					// get a boundary.
					if ( !region.IsMatched || region.PageId != _currentPage.Id )
						continue;

					FieldBoundary fieldBoundary = new FieldBoundary( region, field );
					Canvas.SetZIndex( fieldBoundary, zIndex );
					PageCanvas.Children.Add( fieldBoundary );
					_fieldBoundaries.Add( fieldBoundary );
				}

				createBoundariesForFieldChildren( field, zIndex + 1 );
			}
		}

		private void updateFieldBoundaries() {
			if ( _currentPage == null )
				return;

			// Same scale as the image, so overlays stay aligned with it at every zoom.
			double coefficient = App.CurrentUserSettings.ThumbnailViewPageImageZoomPercentage / 100d * 96 / _currentPage.Resolution;
			foreach ( var boundary in _fieldBoundaries ) {
				boundary.SetCoordinates( coefficient );
			}
		}

		private void mouseMoved( object sender, MouseEventArgs e ) {
			// Any mouse movement hides the tooltip opened by wheel zoom.
			_zoomToolTip.IsOpen = false;
		}

		/// <summary>
		/// Изменение масштаба изображения страницы
		/// </summary>

		private void mouseWheelRotated( object sender, MouseWheelEventArgs e ) {
			// Without Ctrl the event stays unhandled, so the wheel scrolls as usual.
			if ( !Keyboard.Modifiers.HasAllKeys( ModifierKeys.Control ) )
				return;

			e.Handled = true;
			ChangeZoom( e.Delta > 0, e );
		}

		/// <summary>
		/// Keeps the content point under the cursor fixed while zooming.
		/// </summary>
		private void updateZoom( bool shouldIncrease, MouseWheelEventArgs e ) {
			int oldZoomValue = App.CurrentUserSettings.ThumbnailViewPageImageZoomPercentage;
			App.CurrentUserSettings.ThumbnailViewChangeImageZoomByMouse( shouldIncrease );
			int newZoomValue   = App.CurrentUserSettings.ThumbnailViewPageImageZoomPercentage;

			if ( e != null ) {
				Point position = e.GetPosition( RootScroll );
				// Example: zoom 100→125, offset 200, cursor at 100: content point 300 becomes 375,
				// so the new offset is 375 − 100 = 275.
				RootScroll.ScrollToHorizontalOffset( newZoomValue * ( RootScroll.HorizontalOffset + position.X ) / oldZoomValue - position.X );
				RootScroll.ScrollToVerticalOffset( newZoomValue * ( RootScroll.VerticalOffset + position.Y ) / oldZoomValue - position.Y );
			}

			// `ChangeZoom` has already returned if no bitmap is shown.
			double coefficient = newZoomValue / 100d * 96 / _currentPage.Resolution;
			PageImage.Width = coefficient * _currentBitmap.Size.Width;
			PageImage.Height = coefficient * _currentBitmap.Size.Height;
			PageCanvas.Width = PageImage.Width;
			PageCanvas.Height = PageImage.Height;
			_zoomToolTip.Content = string.Format( StrRes.ZoomToolTipFormat, App.CurrentUserSettings.ThumbnailViewPageImageZoomPercentage );

			updateFieldBoundaries();
		}

		private void pageImageEntered( object sender, MouseEventArgs e ) {
			Cursor = Cursors.Hand;
		}

		private void pageImageLeft( object sender, MouseEventArgs e ) {
			// Leaving the image ends any drag, so a release outside it does not scroll.
			_isDragging = false;
			Cursor = Cursors.Arrow;
		}

		private void pageImageClicked( object sender, MouseButtonEventArgs e ) {
			_isDragging = true;
			_dragStartPoint = e.GetPosition( PageImage );
		}

		private void mouseButtonReleased( object sender, MouseButtonEventArgs e ) {
			if ( !_isDragging )
				return;

			_isDragging = false;
			Point position = e.GetPosition( PageImage );
			// Applies the last movement since the previous drag step.
			RootScroll.ScrollToHorizontalOffset( RootScroll.HorizontalOffset - position.X + _dragStartPoint.X );
			RootScroll.ScrollToVerticalOffset( RootScroll.VerticalOffset - position.Y + _dragStartPoint.Y );
		}

		private void pageImageMouseMoved( object sender, MouseEventArgs e ) {
			if ( !_isDragging )
				return;

			Point position = e.GetPosition( PageImage );
			// Scrolls against the mouse direction: dragging 20 right lowers the horizontal offset
			// by 20, so the page follows the cursor.
			RootScroll.ScrollToHorizontalOffset( RootScroll.HorizontalOffset - position.X + _dragStartPoint.X );
			RootScroll.ScrollToVerticalOffset( RootScroll.VerticalOffset - position.Y + _dragStartPoint.Y );
			_dragStartPoint = position;
		}

		private void doubleClicked( object sender, MouseButtonEventArgs e ) {
			// The handler sees double-clicks anywhere in the application; only those inside this
			// control reset to best fit.
			if ( VisualRootHelper.IsDescendant( this, e.OriginalSource as FrameworkElement ) ) {
				SetBestFitZoom();
			}
		}

		private void showPageMenu( object sender, MouseButtonEventArgs e ) {
			// Without a loaded bitmap no menu is offered; marking the event handled stops further
			// right-click handling.
			if ( _currentBitmap == null )
				return;

			var popup = new Popup();
			popup.Child = new PageMenu( _currentPage.Id, this );
			App.ControlTreeRoot.ShowPopupMenu( popup, e.GetPosition( App.ControlTreeRoot.CurrentPage ), PopupPlacement.Auto, false );
			e.Handled = true;
		}
	}
}
