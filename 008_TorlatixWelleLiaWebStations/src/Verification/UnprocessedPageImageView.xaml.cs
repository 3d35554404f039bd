/*
 * Shows one page image of a verification document, with paging, zoom and a context menu.
 * Initialize gives the embedded PageSwitcher the page count and a list of page ids in document
 * order; a page change maps the 1-based page number to an id and calls showPage. showPage uses an
 * image from App.PageImages if one is there, otherwise it sends a file-service request, and the
 * callback shows the result only if that page is still current. A zoom change stored in the user
 * settings only sets a flag, and a one-second timer then redraws the current page, so several
 * quick wheel steps produce a single redraw. Event handlers are attached in Loaded; the settings
 * and double-click handlers are detached on Unloaded, and the timer is stopped when the scroll
 * viewer unloads.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Threading;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using Torlatix.WelleLia.WebStations.Verification.Resources;
using System.Windows.Browser;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public partial class UnprocessedPageImageView
    {
        #region Поля и константы

        public const int UpdateTimerPeriodInMilliseconds = 1000;

        private const int ScrollPadding = 30; //Учитываем ширину scrollBar с обеих сторон + 5 пикселей отступа

        private VerificationDocument _document;
        private PageImage _pageImage;
        /// <summary>
        /// Index is the 1-based page number minus one, in the order of the document's
        /// PageInformations.
        /// </summary>
        private int[] _pageIds;
        private DispatcherTimer _updateTimer = new DispatcherTimer(); //Таймер: раз в секунду перезагружает страницу, если пользователь изменил увеличение
        private ToolTip _zoomToolTip = new ToolTip();
        /// <summary>
        /// Set by zoom changes and cleared by showPage; the timer redraws only while it is set.
        /// </summary>
        private bool _needUpdatePageByTimer;

        #endregion

        #region Свойства

        public double CurrentZoom
        {
            get
            {
                var pageInformation = CurrentPageInformation;
                int pageResolution = pageInformation == null ? 96 : pageInformation.Resolution;
                // Scales the percentage by 96 over the page resolution, e.g. 100% on a 300-dpi
                // page gives 0.32, so a 2480-px-wide page is drawn 793.6 wide; with no page loaded
                // the resolution is taken as 96 and the zoom equals the percentage.
                return (App.CurrentUserSettings.DocumentEditorPageImageZoomPercentage / 100.0) * 96 / pageResolution;
            }
        }

        public PageInformation CurrentPageInformation
        {
            get
            {
                if (_pageImage == null)
                    return null;
                return _document.GetPageInformation(_pageImage.Id);
            }
        }

        #endregion

        #region Конструкторы

        public UnprocessedPageImageView()
        {
            InitializeComponent();

            if (App.IsNotDesigner()) {
                _zoomToolTip.PlacementTarget = PageImageScroll;
                _zoomToolTip.Style = App.GetXamlStyle("ZoomToolTipStyle");
                _updateTimer.Interval = TimeSpan.FromMilliseconds(UpdateTimerPeriodInMilliseconds);
                _updateTimer.Tick += updateTimerTicked;
                _updateTimer.Start();

                Loaded += unprocessedPageImageViewLoaded;
            }
        }
        #endregion

        #region Публичные функции

        public void Initialize(VerificationDocument document)
        {
            Assertions.ArgumentNotNull(document != null);

            _document = document;
            PageImageSwitcher.PageCount = _document.PageCount;
            PageImageSwitcher.CurrentPageChanged += currentPageChanged;
            _pageIds = _document.PageInformations.Select(information => information.Id).ToArray();
            // Always opens on the first id, which matches the switcher's page 1 after PageCount
            // was set.
            showPage(_pageIds[0]);
        }

        public void ReloadPage()
        {
            if (_pageImage != null)
                showPage(_pageImage.Id);
        }

        public void SetBestFitZoom()
        {
            if (CurrentPageInformation == null || PageImageScroll.ActualWidth < ScrollPadding)
                return; // страница ещё не загружена

            // Fits the page width to the viewport minus padding; e.g. width 830, 300 dpi, 2480 px
            // page: 100*800*300/96/2480 = 100.8, floored to 100. The result is then clamped to
            // 5..400. The image is not resized here; only the setting changes.
            int bestFitPercent = (int) Math.Floor(100*(PageImageScroll.ActualWidth - ScrollPadding)*CurrentPageInformation.Resolution/96/_pageImage.Size.Width);
            bestFitPercent = Math.Max(bestFitPercent, 5);
            bestFitPercent = Math.Min(bestFitPercent, 400);
            App.CurrentUserSettings.DocumentEditorPageImageZoomPercentage = bestFitPercent;
        }

        public void ChangeZoom(bool shouldIncrease, bool showToolTip)
        {
            if (_pageImage == null)
                return;

            if (showToolTip)
                _zoomToolTip.IsOpen = true;

            // The settings object applies the zoom step; the tool tip then shows the resulting
            // percentage, and mouseMoved closes it again.
            App.CurrentUserSettings.DocumentEditorChangeImageZoomByMouse(shouldIncrease);
            _zoomToolTip.Content = string.Format(StrRes.ZoomToolTipFormat, App.CurrentUserSettings.DocumentEditorPageImageZoomPercentage);
        }

        #endregion

        #region Вспомогательные функции

        private void unprocessedPageImageViewLoaded(object sender, RoutedEventArgs e)
        {
            Unloaded += unprocessedPageImageViewUnloaded;

            PageImageGrid.MouseWheel += mouseWheelRotated;
            PageImageCanvasBorder.MouseRightButtonDown += showPageMenu;
            PageImageHorizontalScrollBar.ValueChanged += horizontalScrollBarMoved;
            PageImageCanvas.SizeChanged += canvasSizeChanged;
            PageImageScroll.SizeChanged += scrollSizeChanged;
            PageImageScroll.Unloaded += scrollUnloaded;
            PageImageScroll.MouseMove += mouseMoved;

            App.CurrentUserSettings.DocumentEditorPageImageZoomPercentageChanged += pageImageZoomChanged;
            App.ControlTreeRoot.MouseLeftButtonDoubleClick += doubleClicked;
        }

        private void unprocessedPageImageViewUnloaded(object sender, RoutedEventArgs e)
        {
            App.CurrentUserSettings.DocumentEditorPageImageZoomPercentageChanged -= pageImageZoomChanged;
            App.ControlTreeRoot.MouseLeftButtonDoubleClick -= doubleClicked;
        }

        private void showPage(int pageId)
        {
            // Cleared first so a pending timer tick does not redraw the page that is being shown
            // now.
            _needUpdatePageByTimer = false;

            PageImage image = App.PageImages.GetPageImage(pageId);
            if (image != null) {
                showPageBitmap(image);
                return;
            }

            // -1 marks "no template"; fieldId and indexInSection also stay -1 when the page has no
            // section.
            int templateId = _document.Template != null
                                ? _document.Template.Id
                                : -1;
            int fieldId = -1;
            int indexInSection = -1;

            PageInformation pageInformation = _document.GetPageInformation(pageId);
            if (pageInformation != null && pageInformation.Section != null) {
                fieldId = pageInformation.Section.TemplateField.Id;
                int index = 0;
                // Finds the page's zero-based position within its section, e.g. the third id in
                // PageIds gives 2; it stays -1 if the id is not listed.
                foreach (int sectionPageId in pageInformation.Section.PageIds) {
                    if (sectionPageId == pageId) {
                        indexInSection = index;
                        break;
                    }
                    index++;
                }
            }

            FileServiceRequestArguments arguments = FileServiceRequestArguments.CreateForLoadPageImage(
                new Uri(_document.Information.ApplicationServerUrl),
                _document.Information.SessionId,
                _document.Information.ProjectId,
                _document.Information.BatchId,
                pageId,
                pageInformation.Version,
                App.PageImages.GetShowInColorForPage(pageId),
                pageInformation.HasColorImage,
                templateId,
                fieldId,
                indexInSection);
            FileServiceRequest request = new FileServiceRequest(arguments);
            request.PageImageLoaded += documentPageImageLoaded;
            // The load completes asynchronously through documentPageImageLoaded.
            request.DoRequest();
        }

        private void documentPageImageLoaded(object sender, PageImageLoadedEventArgs e)
        {
            if (!e.IsSuccessful) {
                ApplicationLogger.WriteExceptionToLog(e.Error);
                return;
            }
            // The image of a page switched away from meanwhile is not shown; it stays cached.
            if (e.PageImage.Id != _pageIds[PageImageSwitcher.CurrentPage - 1])
                return;

            showPageBitmap(e.PageImage);
        }

        private void showPageBitmap(PageImage pageImage)
        {
            PageImageCanvas.Children.Clear();
            // Releases the previous image's resources before the new one replaces it.
            if (_pageImage != null)
                _pageImage.Clear();

            _pageImage = pageImage;
            double zoom = CurrentZoom;
            createNewImage(pageImage, zoom);

            // Focuses the browser plug-in first and then the scroll viewer, so keyboard input
            // reaches the image area.
            HtmlPage.Plugin.Focus();
            PageImageScroll.Focus();
        }

        private void createNewImage(PageImage pageImage, double zoom)
        {
            Image image = new Image();
            PageImageCanvas.Children.Add(image);
            pageImage.SetAsSourceForImage(image);

            image.Width = zoom * pageImage.Size.Width;
            image.Height = zoom * pageImage.Size.Height;

            PageImageCanvas.Width = image.Width;
            PageImageCanvas.Height = image.Height;

            // The border is kept 2 units larger than the image in each dimension.
            PageImageCanvasBorder.Width = image.Width + 2;
            PageImageCanvasBorder.Height = image.Height + 2;
        }

        private void currentPageChanged(object sender, PageChangedEventArgs e)
        {
            // Each new page starts at the top and, when it can scroll sideways, horizontally
            // centred at half the scroll bar's maximum.
            PageImageScroll.ScrollToVerticalOffset(0);
            if (PageImageHorizontalScrollBar.Maximum > 0) {
                PageImageHorizontalScrollBar.Value = PageImageHorizontalScrollBar.Maximum/2;
                PageImageScroll.ScrollToHorizontalOffset(PageImageHorizontalScrollBar.Maximum/2);
            }

            showPage(_pageIds[e.NewValue - 1]);
        }

        private void pageImageZoomChanged(object sender, EventArgs e)
        {
            _needUpdatePageByTimer = true;
        }

        private void horizontalScrollBarMoved(object sender, RoutedPropertyChangedEventArgs<double> e)
        {
            PageImageScroll.ScrollToHorizontalOffset(PageImageHorizontalScrollBar.Value);
        }

        private void canvasSizeChanged(object sender, SizeChangedEventArgs e)
        {
            // The horizontal bar is enabled only when there is width to scroll; a size change of
            // either the canvas or the viewport can change that.
            PageImageHorizontalScrollBar.IsEnabled = PageImageHorizontalScrollBar.Maximum > 0;
        }

        private void scrollSizeChanged(object sender, SizeChangedEventArgs e)
        {
            PageImageHorizontalScrollBar.IsEnabled = PageImageHorizontalScrollBar.Maximum > 0;
        }

        private void mouseWheelRotated(object sender, MouseWheelEventArgs e)
        {
            // Without Ctrl the wheel keeps its normal scrolling; with Ctrl the event is marked
            // handled so the viewer does not also scroll, and a positive delta zooms in.
            if (!Keyboard.Modifiers.HasAllKeys(ModifierKeys.Control))
                return;
            e.Handled = true;
            ChangeZoom(e.Delta > 0, true);
        }

        private void doubleClicked(object sender, MouseButtonEventArgs e)
        {
            // The handler is attached to the application root, so only double-clicks that
            // originate inside the scroll viewer trigger a best fit.
            if (VisualRootHelper.IsDescendant(PageImageScroll, e.OriginalSource as FrameworkElement))
                SetBestFitZoom();
        }

        private void scrollUnloaded(object sender, RoutedEventArgs e)
        {
            // Detaches the root handler, stops the redraw timer and releases the current image
            // when the viewer leaves the tree.
            App.ControlTreeRoot.MouseLeftButtonDoubleClick -= doubleClicked;
            _updateTimer.Tick -= updateTimerTicked;
            _updateTimer.Stop();
            if (_pageImage != null)
                _pageImage.Clear();
        }

        private void updateTimerTicked(object sender, EventArgs e)
        {
            if (_needUpdatePageByTimer && _pageImage != null)
                showPage(_pageImage.Id);
        }

        private void mouseMoved(object sender, MouseEventArgs e)
        {
            _zoomToolTip.IsOpen = false;
        }

        private void showPageMenu(object sender, MouseButtonEventArgs e)
        {
            if (_pageImage == null)
                return;

            Popup popup = new Popup();
            popup.Child = new PageMenu(_pageImage.Id, this);
            
            Point rightMouseButtonPoint = e.GetPosition(App.ControlTreeRoot.CurrentPage);
            // Points lower than 320 are moved 320 up before the menu is shown; the event is then
            // marked handled so the click goes no further.
            if (rightMouseButtonPoint.Y > 320)
                rightMouseButtonPoint = new Point(rightMouseButtonPoint.X, rightMouseButtonPoint.Y - 320);

            App.ControlTreeRoot.ShowPopupMenu(popup, rightMouseButtonPoint, PopupPlacement.Auto, false);
            e.Handled = true;
        }

        #endregion
    }
}
