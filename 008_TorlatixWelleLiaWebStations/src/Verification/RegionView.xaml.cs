/*
 * Displays one page image of a verification document on a canvas, with region borders, sizing
 * handles and recognised page text layered on top, and keeps the highlighted region in step with
 * the document editor's active field. Page switches and zoom changes only set a flag. A 200 ms
 * dispatcher timer picks up that flag, rebuilds the canvas and either reuses the shown image or
 * loads the page from the image cache or the file service. Event handlers are attached in
 * viewLoaded and detached in viewUnloaded, and Initialize must run before loading because
 * viewLoaded reads the document. The active region is the shared state: its PageId decides which
 * page the timer shows, and its field is pushed back to the editor.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using Torlatix.WelleLia.WebStations.Verification.Resources;
using System.Windows.Browser;
using System.Windows.Threading;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class RegionView : UserControl
	{
		/// <summary>
		/// Higher values draw on top: the selection shapes (5000) sit above sizing handles (4000),
		/// which sit above page words (3000).
		/// </summary>
		public const int SelectionRectangleZIndex = 5000;
		public const int SizingHandleZIndex = 4000;
		public const int PageWordZIndex = 3000;

		/// <summary>
		/// Period of the timer that applies deferred page and zoom updates; several requests within
		/// one period collapse into a single redraw because each one only sets _needUpdateByTimer.
		/// </summary>
		public const int UpdateTimerPeriodInMilliseconds = 200;
		/// <summary>
		/// Pixels of the scroll viewer's width left unused when fitting the page width; a viewer
		/// narrower than this disables best fit.
		/// </summary>
		public const int MainScrollPadding = 25;
		VerificationDocument _document = null;
		DispatcherTimer _updateTimer = new DispatcherTimer();
		/// <summary>
		/// Set by zoom, page-switch and active-region changes, and read and reset by
		/// updateTimerTicked.
		/// </summary>
		bool _needUpdateByTimer = false;
		/// <summary>
		/// Highlighted region, either a PageBorder or a field region; its PageId is what the timer
		/// turns into the shown page.
		/// </summary>
		IRegionBorder _activeRegion = null;
		/// <summary>
		/// Border of the page whose image is shown; only updateTimerTicked assigns it, so it can
		/// lag behind _activeRegion until the next tick.
		/// </summary>
		PageBorder _currentPageBorder = null;
		/// <summary>
		/// Image currently on screen; its Id is compared with page ids so the same page is not
		/// fetched again.
		/// </summary>
		PageImage _pageImage = null;
		/// <summary>
		/// Region borders drawn for each field, searched by region index, by region id or by match
		/// state.
		/// </summary>
		Dictionary<DocumentField, IRegionBorder[]> _fieldBorderMapping = new Dictionary<DocumentField, IRegionBorder[]>();
		/// <summary>
		/// Page borders keyed by page id; PageBorder.Index is the position shown by the page
		/// switcher, with 1 used as the first page and the count as the last.
		/// </summary>
		Dictionary<int, PageBorder> _pageBorders = new Dictionary<int, PageBorder>();
		RegionBorderPresenter _regionBorderPresenter = null;
		RegionCreator _regionCreator = null;
		SizingHandlePresenter _sizingHandlePresenter = null;
		PageTextPresenter _pageTextPresenter = null;
		ToolTip _zoomToolTip = new ToolTip();
		ToolTip _hintToolTip = new ToolTip();
		/// <summary>
		/// Tracks whether the mouse is over the scroll viewer, not keyboard focus.
		/// </summary>
		bool _isFocused = false;
		/// <summary>
		/// Set by ReloadPage so that the next updatePageAndBorders notifies the field of every
		/// matched child region once.
		/// </summary>
		bool _needUpdateChildBorders = false;

		public RegionView()
		{
			InitializeComponent();
			// Each presenter and the creator receive this view and work through its public
			// members.
			_regionBorderPresenter = new RegionBorderPresenter(this);
			_regionCreator = new RegionCreator(this);
			_sizingHandlePresenter = new SizingHandlePresenter(this);
			_pageTextPresenter = new PageTextPresenter(this);

			// Event wiring is deferred to Loaded and is skipped entirely in the designer.
			if (App.IsNotDesigner())
				Loaded += new RoutedEventHandler(viewLoaded);
		}

		public PageBorder CurrentPageBorder
		{
			get { return _currentPageBorder; }
		}

		public double CurrentZoom
		{
			// Screen pixels per image pixel: the zoom percentage scaled by 96 dpi over the page
			// resolution, e.g. 100% on a 300 dpi page gives 1.0 * 96 / 300 = 0.32. Requires a
			// current page border.
			get 
			{
				return App.CurrentUserSettings.DocumentEditorPageImageZoomPercentage / 100.0 * 
					96.0 / _currentPageBorder.Resolution;
			}
		}

		public Size CurrentPageSize
		{
			// Size in image pixels; requires a page image to have been shown.
			get { return _pageImage.Size; }
		}

		public IRegionBorder ActiveRegion
		{
			get { return _activeRegion; }
			// Null is rejected, assigning the same region does nothing, and otherwise the old
			// region is deactivated before the new one is stored and activated by
			// activeRegionChanged.
			set
			{
				Assertions.ArgumentNotNull(value != null);
				if (_activeRegion != value)
				{
					if (_activeRegion != null)
						_activeRegion.Deactivate();
					_activeRegion = value;
					activeRegionChanged();
				}
			}
		}

		public IDictionary<DocumentField, IRegionBorder[]> FieldBorderMapping
		{
			get { return _fieldBorderMapping; }
		}

		public IDictionary<int, PageBorder> PageBorders
		{
			get { return _pageBorders; }
		}

		public RegionBorderPresenter RegionBorderPresenter
		{
			get { return _regionBorderPresenter; }
		}

		public RegionCreator RegionCreator
		{
			get { return _regionCreator; }
		}

		public SizingHandlePresenter HandlePresenter
		{
			get { return _sizingHandlePresenter; }
		}

		public PageTextPresenter PageTextPresenter
		{
			get { return _pageTextPresenter; }
		}

		public void Initialize(VerificationDocument document)
		{
			// Must be called before the control loads, because viewLoaded reads the page count and
			// builds region borders from _document.
			Assertions.ArgumentNotNull(document != null);
			_document = document;
		}

		public void ClearCurrentPageBitmap()
		{
			if (_pageImage != null)
				_pageImage.Clear();
		}

		public void MakeFirstPageActive()
		{
			// Goes through the ActiveRegion setter so the page switch is scheduled; does nothing
			// if no page has Index 1.
			foreach (PageBorder pageBorder in _pageBorders.Values)
			{
				if (pageBorder.Index == 1)
				{
					ActiveRegion = pageBorder;
					break;
				}
			}
		}

		public void MakeLastPageActive()
		{
			foreach (PageBorder pageBorder in _pageBorders.Values)
			{
				// With indexes running from 1 to the page count, the index equal to the count is
				// the last page.
				if (pageBorder.Index == _pageBorders.Count)
				{
					ActiveRegion = pageBorder;
					break;
				}
			}
		}

		public void ShowSelectionRectangle(Rect canvasCoordinates)
		{
			// The rectangle is placed directly in canvas coordinates and stays visible until
			// HideSelectionRectangle.
			Canvas.SetLeft(SelectionRectangle, canvasCoordinates.Left);
			Canvas.SetTop(SelectionRectangle, canvasCoordinates.Top);
			SelectionRectangle.Width = canvasCoordinates.Width;
			SelectionRectangle.Height = canvasCoordinates.Height;
			SelectionRectangle.Visibility = Visibility.Visible;
		}

		public void HideSelectionRectangle()
		{
			SelectionRectangle.Visibility = Visibility.Collapsed;
		}

		public Rect GetSelectionCoordinates()
		{
			// Reads back the position and size set by ShowSelectionRectangle.
			return new Rect(Canvas.GetLeft(SelectionRectangle),
				Canvas.GetTop(SelectionRectangle),
				SelectionRectangle.Width, SelectionRectangle.Height);
		}

		public void ShowSelectionPolygon(IEnumerable<Point> points)
		{
			RegionBorder.SetPolygonPoints(SelectionPolygon, points, false);
			SelectionPolygon.Visibility = Visibility.Visible;
		}

		public void HideSelectionPolygon()
		{
			SelectionPolygon.Visibility = Visibility.Collapsed;
		}

		public Point GetCanvasOffset()
		{
			// Gives the canvas's top-left corner in the coordinates of
			// App.ControlTreeRoot.CurrentPage.
			GeneralTransform topPageContainerOffset = PageCanvas.TransformToVisual(App.ControlTreeRoot.CurrentPage);
			return topPageContainerOffset.Transform(new Point(0, 0));
		}

		public void ReloadPage()
		{
			// Nothing happens before an image is shown; otherwise the canvas is rebuilt and the
			// same page id reloaded, with child border updates flagged for the redraw.
			if (_pageImage != null)
			{
				clearCanvasChildren();
				_needUpdateChildBorders = true;
				loadPage(_pageImage.Id);
			}
		}

		public IRegionBorder FindFieldRegion(DocumentField field, int regionIndex)
		{
			// Returns null when the field has no borders or none carries the given region index.
			if (_fieldBorderMapping.ContainsKey(field))
				foreach (IRegionBorder border in _fieldBorderMapping[field])
					if (border.RegionIndex == regionIndex)
						return border;
			return null;
		}

		public IRegionBorder FindCurrentFieldRegion(IRegionBorder baseRegion)
		{
			// A region without a field is returned as is; otherwise the border that the mapping
			// now holds for the same field and region index is returned instead of the object
			// passed in, and such a border is asserted to exist.
			IRegionBorder currentVersionBorder = 
				baseRegion.Field == null? baseRegion : FindFieldRegion(baseRegion.Field, baseRegion.RegionIndex);
			Assertions.ArgumentNotNull(currentVersionBorder != null, "FindCurrentFieldRegion");
			return currentVersionBorder;
		}

		void viewLoaded(object sender, RoutedEventArgs e)
		{
			// Unloaded is subscribed here, so only a view that actually loaded detaches its
			// handlers.
			Unloaded += new RoutedEventHandler(viewUnloaded);

			MainScroll.MouseEnter += new MouseEventHandler(mainScrollMouseEnter);
			MainScroll.MouseLeave += new MouseEventHandler(mainScrollMouseLeave);
			MainScroll.GotFocus += new RoutedEventHandler(mainScrollFocused);
			MainScroll.LostFocus += new RoutedEventHandler(mainScrollLostFocus);
			MainScroll.KeyDown += new KeyEventHandler(keyPressed);
			MainScroll.MouseMove += new MouseEventHandler(mouseMoved);
			MainScroll.MouseRightButtonDown += new MouseButtonEventHandler(rightButtonClicked);
			// Registered with handledEventsToo, so the scroll viewer takes focus even when
			// canvasReleased has already marked the button-up as handled.
			MainScroll.AddHandler(MouseLeftButtonUpEvent, new MouseButtonEventHandler(mainScrollReleased), true);

			_zoomToolTip.Style = App.GetXamlStyle("ZoomToolTipStyle");
			_hintToolTip.Style = App.GetXamlStyle("HintToolTipStyle");

			PageImageGrid.MouseWheel += new MouseWheelEventHandler(mouseWheelRotated);
			PageImageBorder.SizeChanged += new SizeChangedEventHandler(pageSizeChanged);

			PageCanvas.MouseLeftButtonDown += new MouseButtonEventHandler(canvasClicked);
			PageCanvas.MouseMove += new MouseEventHandler(canvasMouseMoved);
			PageCanvas.MouseLeftButtonUp += new MouseButtonEventHandler(canvasReleased);
			PageCanvas.MouseLeave += new MouseEventHandler(canvasLeft);

			HorizontalScrollBar.ValueChanged += new RoutedPropertyChangedEventHandler<double>(horizontalScrollBarMoved);

			// The switcher shows positions 1 to PageCount, matching PageBorder.Index.
			PageImageSwitcher.PageCount = _document.PageCount;
			PageImageSwitcher.CurrentPageChanged += new EventHandler<PageChangedEventArgs>(currentPageChanged);

			Canvas.SetZIndex(SelectionRectangle, SelectionRectangleZIndex);
			// Both selection shapes share the top z-index so they stay above borders and handles.
			Canvas.SetZIndex(SelectionPolygon, SelectionRectangleZIndex);

			App.DocumentEditor.ActiveFieldChanged += new EventHandler<ModificationEventArgs<DocumentField>>(activeFieldChanged);
			App.CurrentUserSettings.DocumentEditorPageImageZoomPercentageChanged += new EventHandler(zoomChanged);
			App.ControlTreeRoot.MouseLeftButtonDoubleClick += new MouseButtonEventHandler(doubleClicked);

			// Region borders and page borders are created before the timer starts, so the first
			// tick can look up the active region's page.
			_regionBorderPresenter.CreateRegionBorders(_document);

			_updateTimer.Interval = TimeSpan.FromMilliseconds(UpdateTimerPeriodInMilliseconds);
			_updateTimer.Tick += new EventHandler(updateTimerTicked);
			_updateTimer.Start();
		}

		void viewUnloaded(object sender, RoutedEventArgs e)
		{
			// Removing freshly constructed delegates works because delegates with the same target
			// and method compare equal.
			Unloaded -= new RoutedEventHandler(viewUnloaded);

			MainScroll.MouseEnter -= new MouseEventHandler(mainScrollMouseEnter);
			MainScroll.MouseLeave -= new MouseEventHandler(mainScrollMouseLeave);
			MainScroll.GotFocus -= new RoutedEventHandler(mainScrollFocused);
			MainScroll.LostFocus -= new RoutedEventHandler(mainScrollLostFocus);
			MainScroll.KeyDown -= new KeyEventHandler(keyPressed);
			MainScroll.MouseMove -= new MouseEventHandler(mouseMoved);
			MainScroll.MouseRightButtonDown -= new MouseButtonEventHandler(rightButtonClicked);
			MainScroll.RemoveHandler(MouseLeftButtonUpEvent, new MouseButtonEventHandler(mainScrollReleased));

			PageImageGrid.MouseWheel -= new MouseWheelEventHandler(mouseWheelRotated);
			PageImageBorder.SizeChanged -= new SizeChangedEventHandler(pageSizeChanged);

			PageCanvas.MouseLeftButtonDown -= new MouseButtonEventHandler(canvasClicked);
			PageCanvas.MouseMove -= new MouseEventHandler(canvasMouseMoved);
			PageCanvas.MouseLeftButtonUp -= new MouseButtonEventHandler(canvasReleased);
			PageCanvas.MouseLeave -= new MouseEventHandler(canvasLeft);

			HorizontalScrollBar.ValueChanged -= new RoutedPropertyChangedEventHandler<double>(horizontalScrollBarMoved);

			PageImageSwitcher.CurrentPageChanged -= new EventHandler<PageChangedEventArgs>(currentPageChanged);
			// The editor is null-checked here because it may already be gone when the view
			// unloads.
			if (App.DocumentEditor != null)
				App.DocumentEditor.ActiveFieldChanged -= new EventHandler<ModificationEventArgs<DocumentField>>(activeFieldChanged);
			App.CurrentUserSettings.DocumentEditorPageImageZoomPercentageChanged -= new EventHandler(zoomChanged);
			App.ControlTreeRoot.MouseLeftButtonDoubleClick -= new MouseButtonEventHandler(doubleClicked);

			_regionBorderPresenter.ClearRegionBorders();
			_updateTimer.Stop();
			_updateTimer.Tick -= new EventHandler(updateTimerTicked);

			// Releases the shown bitmap after borders and the timer are torn down.
			ClearCurrentPageBitmap();
		}

		void horizontalScrollBarMoved(object sender, RoutedPropertyChangedEventArgs<double> e)
		{
			// A separate horizontal scroll bar drives the scroll viewer's horizontal offset.
			MainScroll.ScrollToHorizontalOffset(HorizontalScrollBar.Value);
		}

		void keyPressed(object sender, KeyEventArgs e)
		{
			// Delete only removes a region that allows deletion.
			if (e.Key == Key.Delete && _activeRegion != null && _activeRegion.CanBeDeleted)
				_regionBorderPresenter.DeleteActiveRegion();
		}

		public bool IsFocused
		{
			get { return _isFocused; }
		}

		void mainScrollReleased(object sender, MouseButtonEventArgs e)
		{
			// Gives the scroll viewer focus so Delete reaches keyPressed.
			MainScroll.Focus();
		}

		void mainScrollMouseEnter(object sender, MouseEventArgs e)
		{
			_isFocused = true;
			// Handles are shown again on entry only when a page is displayed; leaving always hides
			// them.
			if (_currentPageBorder != null)
				_sizingHandlePresenter.MoveHandlesToActiveBorder();
		}

		void mainScrollMouseLeave(object sender, MouseEventArgs e)
		{
			_sizingHandlePresenter.HideHandles();
			_isFocused = false;
		}

		void mainScrollFocused(object sender, RoutedEventArgs e)
		{
			// Saves pending text typed in the field view when the page area takes focus.
			if (App.DocumentEditor != null && App.DocumentEditor.FieldViewControl.HasUnsavedTextInput)
				App.DocumentEditor.FieldViewControl.SaveUnsavedTextInput();
		}

		void mainScrollLostFocus(object sender, RoutedEventArgs e)
		{
		}

		public void SetBestFitZoom()
		{
			// Best fit needs a shown page, an image and a viewer at least as wide as the padding.
			if (_currentPageBorder == null || MainScroll.ActualWidth < MainScrollPadding || _pageImage == null)
				return;

			// Inverse of CurrentZoom solved for the percentage, rounded down: a 1025 px viewer,
			// 300 dpi and a 2480 px wide page give floor(100 * 1000 * 300 / 96 / 2480) =
			// floor(126.008) = 126%.
			int newZoom = (int)Math.Floor(100 * (MainScroll.ActualWidth - MainScrollPadding) * 
				_currentPageBorder.Resolution / 96.0 / _pageImage.Size.Width);
			// The result is clamped to the range 5% to 400%.
			newZoom = Math.Max(newZoom, 5);
			newZoom = Math.Min(newZoom, 400);

			// The result only goes into the user setting; redrawing is left to zoomChanged.
			App.CurrentUserSettings.DocumentEditorPageImageZoomPercentage = newZoom;
		}

		public void ShowHintToolTip(string toolTipContent)
		{
			// Closing before setting the content and reopening makes the tooltip appear anew with
			// the new text.
			_hintToolTip.IsOpen = false;
			_hintToolTip.Content = toolTipContent;
			_hintToolTip.IsOpen = true;
		}

		public void HideHintToolTip()
		{
			_hintToolTip.IsOpen = false;
		}

		void mouseMoved(object sender, MouseEventArgs e)
		{
			// Any mouse move hides the zoom percentage, and a visible hint is closed and reopened
			// rather than left as it was.
			_zoomToolTip.IsOpen = false;
			if (_hintToolTip.IsOpen)
			{
				_hintToolTip.IsOpen = false;
				_hintToolTip.IsOpen = true;
			}
		}

		void mouseWheelRotated(object sender, MouseWheelEventArgs e)
		{
			// Only Control alone zooms; with other modifiers or none, the wheel event is left to
			// scroll.
			if (Keyboard.Modifiers == ModifierKeys.Control)
			{
				// Marking the event handled keeps the wheel from also scrolling the page.
				e.Handled = true;

				App.CurrentUserSettings.DocumentEditorChangeImageZoomByMouse(e.Delta > 0);

				_zoomToolTip.IsOpen = true;
				_zoomToolTip.Content = string.Format(StrRes.ZoomToolTipFormat, 
					App.CurrentUserSettings.DocumentEditorPageImageZoomPercentage);
			}
		}

		void doubleClicked(object sender, MouseButtonEventArgs e)
		{
			// The double-click handler sits on the application root, so only clicks originating
			// inside the scroll viewer trigger best fit.
			if (VisualRootHelper.IsDescendant(MainScroll, e.OriginalSource as FrameworkElement))
				SetBestFitZoom();
		}

		void rightButtonClicked(object sender, MouseButtonEventArgs e)
		{
			// The page menu opens only while a page is shown, and handling the event stops any
			// further right-click processing.
			if (_currentPageBorder != null)
			{
				Popup pageMenu = new Popup();
				pageMenu.Child = new PageMenu(_currentPageBorder.PageId, this);
				Point whereToShow = e.GetPosition(App.ControlTreeRoot.CurrentPage);
				App.ControlTreeRoot.ShowPopupMenu(pageMenu, whereToShow, PopupPlacement.Auto, false);
				e.Handled = true;
			}
		}

		void pageSizeChanged(object sender, SizeChangedEventArgs e)
		{
			// After the page border is resized, scrolling and handle positions are recomputed
			// against the new layout.
			_regionBorderPresenter.ScrollToActiveRegion();
			_sizingHandlePresenter.MoveHandlesToActiveBorder();
		}

		void zoomChanged(object sender, EventArgs e)
		{
			// Zoom changes are applied by the timer, which rebuilds the page at the new size.
			_needUpdateByTimer = true;
		}

		void activeRegionChanged()
		{
			_activeRegion.Activate();

			// A region on a page other than the shown one waits for the timer to switch pages; on
			// the shown page the field is synchronised immediately.
			if (_currentPageBorder == null || _currentPageBorder.PageId != _activeRegion.PageId)
				_needUpdateByTimer = true;
			else
				activateRegionField();
		}

		void activateRegionField()
		{
			// Pushes the active region's field to the editor and then scrolls to the region.
			if (_activeRegion == null)
				return;

			DocumentField activeField = App.DocumentEditor.ActiveField;
			DocumentField activeTable = null;
			// A row's table is its parent and a cell's table is its grandparent; the field is left
			// unchanged when it is a row or a cell of a non-fake table that the active region
			// shows.
			if (activeField != null)
			{
				if (activeField is DocumentTableRow)
					activeTable = activeField.Parent;
				else if (activeField.IsCell)
					activeTable = activeField.Parent.Parent;
			}

			// если не нашли регион для поля, то оставляем выделенным поле, к которому принадлежит данная страницу,
			// даже если поле несовпавшее и оно на данной странице не лежит
			if (activeField == null || !(activeField is DocumentTableRow || activeField.IsCell && !activeTable.IsFakeTable)
				|| activeTable != _activeRegion.FieldInFieldView)
			{
				// A page border does not take over the editor when the current field's section
				// contains that page, so clicking a page keeps a field of the same section
				// selected.
				if (_activeRegion is PageBorder && App.DocumentEditor.ActiveField != null 
						&& App.DocumentEditor.ActiveField.Section.PageIds.Contains(_activeRegion.PageId))
					return;
				App.DocumentEditor.ActiveField = _activeRegion.FieldInFieldView;
			}

			// These steps also run when the editor field was left unchanged.
			_regionBorderPresenter.ScrollToActiveRegion();
			_sizingHandlePresenter.MoveHandlesToActiveBorder();
		}

		public void UpdateActiveRegion()
		{
			// приделанная заплатка для того чтобы перевыделить поле и отрегион на нем (см. PageBorder.UpdateValue)
			activeFieldChanged(null, new ModificationEventArgs<DocumentField>(null, null));
		}

		void activeFieldChanged(object sender, ModificationEventArgs<DocumentField> e)
		{
			// Picks a region for the editor's active field: table rows and cells first, then a
			// matched region on the shown page, then the first matched region elsewhere, and
			// finally the page of the first region or the first page of the field's section.
			DocumentField activeField = App.DocumentEditor.ActiveField;
			if (activeField == null)
				return;

			// для ячейки или строки из таблице по умолчанию выделяем строку таблицы (для страниц, кроме первой)
			if ((activeField.IsCell && !activeField.Parent.Parent.IsFakeTable || activeField is DocumentTableRow)
				&& activateTableCell(activeField))
				return;

			// The active region already shows this field, so nothing changes.
			if (_activeRegion != null && _activeRegion.FieldInFieldView == activeField)
				return;

			// для регионов несовпавших полей, если не нашли подходящий регион на той же странице, где был указатель,
			// переходим на первую страницу, где найден регион для данного поля
			IRegionBorder[] regions;
			if (_fieldBorderMapping.TryGetValue(activeField, out regions))
			{
				int activePageId = CurrentPageBorder != null ? CurrentPageBorder.PageId : -1;
				IRegionBorder firstRegionOnAnotherPage = null;
				// Any of the field's regions being active already is accepted, even one on another
				// page.
				if (regions.Contains(ActiveRegion))
					return;
				
				// A matched region on the shown page wins and ends the loop; otherwise the first
				// matched region elsewhere is kept. E.g. matched regions on pages 7 then 3, with
				// page 3 shown, select the one on page 3.
				foreach (IRegionBorder regionOfActiveField in regions)
					if (regionOfActiveField.IsMatched)
						if (regionOfActiveField.PageId == activePageId)
						{
							firstRegionOnAnotherPage = regionOfActiveField;
							break;
						}
						else if (firstRegionOnAnotherPage == null)
							firstRegionOnAnotherPage = regionOfActiveField;

				if (firstRegionOnAnotherPage != null)
				{
					ActiveRegion = firstRegionOnAnotherPage;
					return;
				}
			}
			else
			{
				// An empty array sends the field to the section fallback below.
				regions = new IRegionBorder[0];
			}

			// пробуем перейти на первую страницу секции
			int pageId = -1;
			{
				IRegionBorder firstRegion = null;
				// With regions present, the first region's page is used even if that region is
				// unmatched; without them, the section's first page is used, falling back to the
				// active region's page or the first key in the dictionary.
				if (regions.Length > 0)
				{
					firstRegion = regions[0];
					pageId = regions[0].PageId;
				}
				else
				{
					pageId = DocumentFieldSearcher.FindIdForFirstPageOfSection(activeField);
					if (!_pageBorders.ContainsKey(pageId))
						pageId = ActiveRegion != null? ActiveRegion.PageId : _pageBorders.Keys.First();
				}

				PageBorder pageBorder;
				if (pageId >= 0 && _pageBorders.TryGetValue(pageId, out pageBorder))
				{
					int activeSectionId = -1;
					PageBorder activeRegionBorder = null;
					// When the target page and the active region's page belong to the same
					// section, the active region's page is kept, so no page switch happens within
					// a section.
					if (ActiveRegion != null && _pageBorders.TryGetValue(ActiveRegion.PageId, out activeRegionBorder))
						activeSectionId = activeRegionBorder.Section == null? -1 : activeRegionBorder.Section.Id;
					if (activeSectionId >= 0 && pageBorder.Section != null && activeSectionId == pageBorder.Section.Id)
						pageBorder = activeRegionBorder;
					// The first region is activated only if it lies on the chosen page; otherwise
					// the page border itself becomes active.
					ActiveRegion = firstRegion != null && pageBorder.PageId == firstRegion.PageId ? firstRegion : pageBorder;
				}
			}
		}

		// заплатка для выделения строки/таблицы для поля типа ячейки/строки (для страниц, кроме первой)
		bool activateTableCell(DocumentField cellOrRow)
		{
			// True means the selection was settled here; a table without any borders also returns
			// true and changes nothing.
			DocumentField table = cellOrRow.IsCell ? cellOrRow.Parent.Parent : cellOrRow.Parent;
			if (!_fieldBorderMapping.ContainsKey(table))
				return true;

			// Looks up the table region that holds the cell or row, then searches the table's
			// borders for it.
			string regionId = cellOrRow.IsCell ? findCellRegion(cellOrRow) : findRowRegion((DocumentTableRow)cellOrRow);
			IRegionBorder[] borders = _fieldBorderMapping[table];
			IRegionBorder matchedBorder = null;

			// Besides looking for the exact region, the loop remembers the first matched border as
			// a fallback for cells.
			foreach (IRegionBorder border in borders)
			{
				if (border.RegionId == regionId)
				{
					ActiveRegion = border;
					return true;
				}
				else if (matchedBorder == null && border.IsMatched)
					matchedBorder = border;
			}

			// A row whose block region was not found is left to the general search in
			// activeFieldChanged.
			if (cellOrRow is DocumentTableRow)
				return false;

			if (matchedBorder != null)
			{
				ActiveRegion = matchedBorder;
				return true;
			}

			// A cell falls back to the first matched border and then to the first border of the
			// table.
			if (borders.Length > 0)
			{
				ActiveRegion = borders[0];
				return true;
			}

			// Returns true even when nothing was activated.
			return true;
		}

		string findCellRegion(DocumentField cell)
		{
			DocumentTableRow tableRow = (DocumentTableRow)cell.Parent;
			DocumentTable table = (DocumentTable)cell.Parent.Parent;
			// The row's table block id is tried first, returning the table region with that id.
			if (!string.IsNullOrEmpty(tableRow.TableBlockId))
			{
				foreach (FieldRegion tableRowRegion in table.Regions)
					if (tableRowRegion.Id == tableRow.TableBlockId)
						return tableRowRegion.Id;
			}

			// Otherwise the cell's first region gives a page id, and the table region on that page
			// is returned; page id 0, also used when the cell has no regions, skips this step.
			int pageId = cell.Regions.Count > 0 ? cell.Regions[0].PageId : 0;
			if (pageId > 0)
			{
				foreach (FieldRegion tableRegion in table.Regions)
					if (tableRegion.PageId == pageId)
						return tableRegion.Id;
			}

			return string.Empty;
		}

		static string findRowRegion(DocumentTableRow row)
		{
			DocumentTable table = (DocumentTable)row.Parent;
			// Rows are looked up only by their table block id; with none, or no region carrying
			// it, an empty id is returned.
			if (!string.IsNullOrEmpty(row.TableBlockId))
			{
				foreach (FieldRegion tableRowRegion in table.Regions)
					if (tableRowRegion.Id == row.TableBlockId)
						return tableRowRegion.Id;
			}

			return string.Empty;
		}


		void currentPageChanged(object sender, PageChangedEventArgs e)
		{
			PageBorder pageBorder = null;
			// The switcher's CurrentPage is matched against PageBorder.Index, not the page id.
			foreach (PageBorder border in _pageBorders.Values)
			{
				if (border.Index == PageImageSwitcher.CurrentPage)
				{
					pageBorder = border;
					break;
				}
			}

			// The field is set directly, bypassing the ActiveRegion setter, so the page border is
			// not activated and the field is synchronised only when the timer redraws the page.
			if (_activeRegion == null || _activeRegion.PageId != pageBorder.PageId)
			{
				if (_activeRegion != null)
					_activeRegion.Deactivate();

				_activeRegion = pageBorder;
				_needUpdateByTimer = true;
			}
		}

		void updateTimerTicked(object sender, EventArgs e)
		{
			// Consumes the flag and makes the active region's page the shown one; if setting the
			// switcher raises currentPageChanged, that handler finds the active region already on
			// this page and does nothing.
			if (_needUpdateByTimer)
			{
				_needUpdateByTimer = false;
				_currentPageBorder = _pageBorders[_activeRegion.PageId];
				PageImageSwitcher.CurrentPage = _currentPageBorder.Index;       
				clearCanvasChildren();

				// A different page id loads a new image; the same id only resizes and redraws, as
				// after a zoom change.
				if (_pageImage == null || _pageImage.Id != _currentPageBorder.PageId)
					loadPage(_currentPageBorder.PageId);
				else
					updatePageAndBorders();
			}
		}

		void clearCanvasChildren()
		{
			// Only the image and the two selection shapes survive; borders, handles and page words
			// are re-added by the presenters.
			PageCanvas.Children.Clear();
			PageCanvas.Children.Add(PageImage);
			PageCanvas.Children.Add(SelectionRectangle);
			PageCanvas.Children.Add(SelectionPolygon);
		}

		void loadPage(int pageId)
		{
			// A cached image is shown synchronously; otherwise the file service is asked and
			// pageImageLoaded finishes the job.
			PageImage pageImage = App.PageImages.GetPageImage(pageId);
			if (pageImage != null) 
			{
				showPage(pageImage);
				updatePageAndBorders();
				return;
			}

			int templateId = _document.Template == null ? -1 : _document.Template.Id;
			int formId = -1;
			int relativePageIndexOnForm = -1;
			PageInformation pageInformation = _document.GetPageInformation(_currentPageBorder.PageId);
			if (pageInformation != null && pageInformation.Section != null) 
			{
				formId = pageInformation.Section.TemplateField.Id;
				// Position of the page within its section, e.g. section pages [12, 15, 18] with
				// page 15 give 1; -1 when the page has no section.
				int i = 0;
				foreach (int sectionPageId in pageInformation.Section.PageIds)
				{
					if (sectionPageId == _currentPageBorder.PageId) 
					{
						relativePageIndexOnForm = i;
						break;
					}
					i++;
				}
			}

			FileServiceRequestArguments arguments = FileServiceRequestArguments.CreateForLoadPageImage(
				new Uri(_document.Information.ApplicationServerUrl), _document.Information.SessionId,
				_document.Information.ProjectId, _document.Information.BatchId,
				_currentPageBorder.PageId, _currentPageBorder.PageVersion, 
				App.PageImages.GetShowInColorForPage(_currentPageBorder.PageId), 
				_currentPageBorder.HasColorImage, templateId, formId, relativePageIndexOnForm);

			FileServiceRequest request = new FileServiceRequest(arguments);
			request.PageImageLoaded += new EventHandler<PageImageLoadedEventArgs>(pageImageLoaded);
			// The request completes asynchronously.
			request.DoRequest();
		}

		void pageImageLoaded(object sender, PageImageLoadedEventArgs e)
		{
			// пользователь мог ужать страницу в процессе загрузки
			if (App.DocumentEditor == null) 
				return;
			// The image of a page switched away from meanwhile is not shown; it stays cached.
			if (e.IsSuccessful && e.PageImage.Id != _currentPageBorder.PageId)
				return;
         
			// A failed load is only logged, and the previous image stays on screen.
			if (e.IsSuccessful)
			{
				showPage(e.PageImage);
				updatePageAndBorders();
			}
			else
			{
				ApplicationLogger.WriteExceptionToLog(e.Error);
			}
		}

		void showPage(PageImage pageImage)
		{
			// The previous bitmap is cleared before the new image becomes the canvas source.
			ClearCurrentPageBitmap();
			_pageImage = pageImage;
			_pageImage.SetAsSourceForImage(PageImage);
		}

		void updatePageAndBorders()
		{
			// Page size is set first from CurrentZoom, so the following steps work on the new
			// canvas size; field activation comes after the borders are shown.
			updatePageSize();
			_regionBorderPresenter.ShowRegionBorders();
			_regionBorderPresenter.ScrollToActiveRegion();
			_sizingHandlePresenter.MoveHandlesToActiveBorder();
			updatePageText();
			activateRegionField();

			// обновляем границы всех регионов после удаления страницы
			if (_needUpdateChildBorders)
			{
				// Runs once after ReloadPage and walks every page border's tree.
				foreach (PageBorder pageBorder in _pageBorders.Values)
					updateChildBorders(pageBorder);
				_needUpdateChildBorders = false;
			}

			// When the active field has a matched region on the shown page, UpdateActiveRegion
			// re-selects it now that its borders exist.
			DocumentField activeField = App.DocumentEditor.ActiveField;
			IRegionBorder[] regions;
			if (activeField != null && _fieldBorderMapping.TryGetValue(activeField, out regions))
			{
				int activePageId = CurrentPageBorder != null ? CurrentPageBorder.PageId : -1;
				foreach (IRegionBorder regionOfActiveField in regions)
					if (regionOfActiveField.IsMatched && regionOfActiveField.PageId == activePageId)
					{
						UpdateActiveRegion();
						break;
					}
			}
		}

		void updateChildBorders(IRegionBorder parentBorder)
		{
			// Depth-first over the border tree; only matched borders with a field notify that
			// field, but every child is recursed into.
			foreach (IRegionBorder childBorder in parentBorder.ChildBorders)
			{
				if (childBorder.IsMatched && childBorder.Field != null)
					childBorder.Field.OnRegionUpdated();
				updateChildBorders(childBorder);
			}
		}

		void updatePageSize()
		{
			// Scaled by CurrentZoom, e.g. a 2480 x 3508 image at 0.32 gives 793.6 x 1122.56; an
			// empty size gives 0.
			PageImage.Width = _pageImage.Size.IsEmpty ? 0 : CurrentZoom * _pageImage.Size.Width;
			PageImage.Height = _pageImage.Size.IsEmpty ? 0 : CurrentZoom * _pageImage.Size.Height;
			PageCanvas.Width = PageImage.Width;
			PageCanvas.Height = PageImage.Height;
			// The outer border is sized to the image plus its own left and right (or top and
			// bottom) thickness.
			PageImageBorder.Width = PageImage.Width + PageImageBorder.BorderThickness.Left + PageImageBorder.BorderThickness.Right;
			PageImageBorder.Height = PageImage.Height + PageImageBorder.BorderThickness.Top + PageImageBorder.BorderThickness.Bottom;
		}

		void updatePageText()
		{
			if (_currentPageBorder == null)
				return;

			// Text is fetched once per page border and reused from CachedText afterwards.
			if (_currentPageBorder.CachedText == null)
				loadPageText();
			else
				_pageTextPresenter.CreatePageText(_currentPageBorder);
		}

		void loadPageText()
		{
			FileServiceRequestArguments arguments = FileServiceRequestArguments.CreateForLoadPageText(
				new Uri(_document.Information.ApplicationServerUrl), _document.Information.SessionId,
				_document.Information.ProjectId, _document.Information.BatchId, _currentPageBorder.PageId);

			FileServiceRequest request = new FileServiceRequest(arguments);
			// The page border is captured so the loaded text is stored on the page it was
			// requested for, even if another page is shown by then.
			PageBorder requestedPageBorder = _currentPageBorder;
			request.PageTextLoaded += (s, args) => pageTextLoaded(requestedPageBorder, args);
			request.DoRequest();
		}

		void pageTextLoaded(PageBorder pageBorder, XmlFileLoadedEventArgs e)
		{
			if (!e.IsSuccessful)
			{
				ApplicationLogger.WriteExceptionToLog(e.Error);
				return;
			}

			PageTextParser parser = new PageTextParser(e.FileXml);
			// The text is stored on the page it was requested for, and shown only if that page
			// is still current.
			pageBorder.CachedText = parser.CreatePageText();
			if (pageBorder == _currentPageBorder)
				_pageTextPresenter.CreatePageText(pageBorder);
		}

		void canvasClicked(object sender, MouseButtonEventArgs e)
		{
			// The click is always marked handled, and region creation starts only when layout
			// changes are allowed.
			e.Handled = true;
			if (App.CanModifyDocumentLayout)
				_regionCreator.StartCreating(e, false);
		}

		void canvasMouseMoved(object sender, MouseEventArgs e)
		{
			// While creating, each move resizes the selection.
			if (_regionCreator.IsCreating)
				_regionCreator.ChangeSelectionRectangle(e);
		}

		void canvasLeft(object sender, MouseEventArgs e)
		{
			// Leaving the canvas cancels a region being drawn.
			if (_regionCreator.IsCreating)
				_regionCreator.CancelCreating();
		}

		void canvasReleased(object sender, MouseButtonEventArgs e)
		{
			if (_regionCreator.IsCreating)
			{
				// Only a release that ends creation is marked handled; mainScrollReleased still
				// receives it.
				e.Handled = true;
				_regionCreator.FinishCreating(e);
			}
		}
	}
}
