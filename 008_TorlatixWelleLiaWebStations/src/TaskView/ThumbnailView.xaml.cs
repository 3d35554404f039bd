/*
 * Keeps one grid row per DocumentControl of the parent ThumbnailPage inside a scroll viewer, and
 * copies the presenter's state onto those controls. Initialize must run before
 * AddDocumentsToPanel, UpdateDocuments or any handler, because they all read _parentPage. It
 * subscribes to six presenter events and to mouse release and mouse leave. Changes to the active
 * page, active document, selection and insert point become Activate, Deactivate or Select state
 * transitions on the controls, and a change of active page also scrolls that page into view. A
 * drag ends with a drop when the mouse is released, or without a drop when the mouse leaves the
 * view.
 */
using System;
using System.Windows;
using System.Windows.Browser;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using Torlatix.WelleLia.WebStations.Verification;
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.TaskView
{
    /// <summary>
    /// Document panel (items tab).
    /// </summary>
    public partial class ThumbnailView : UserControl
    {
        /// <summary>
        /// Margin in pixels between the active page and the top or bottom edge of the viewport.
        /// ScrollToPage scrolls when the page comes closer to an edge than this, and each scroll
        /// leaves this much space above its target.
        /// </summary>
        public const int MinDistanceBetweenActivePageAndBorder = 20;
        
        /// <summary>
        /// Assigned by Initialize and null until then, which is why rootGridSizeChanged checks it.
        /// </summary>
        private ThumbnailPage _parentPage;

        public ThumbnailView()
        {
            // Required to initialize variables
            InitializeComponent();
            Unloaded += viewUnloaded;
            
        }

        /// <summary>
        /// Это вызывается автоматически при клике на вкладку
        /// </summary>
        public void Initialize(ThumbnailPage parentPage)
        {
            Assertions.ArgumentNotNull(parentPage != null);
            _parentPage = parentPage;
            // Each presenter event below maps to one private handler that updates the visual state
            // of the page, document or insert-point controls.
            _parentPage.Presenter.ActivePageChanged += activePageChanged;
            _parentPage.Presenter.ActiveDocumentChanged += activeDocumentChanged;
            _parentPage.Presenter.SelectionChanged += selectionChanged;
            _parentPage.Presenter.IsDraggingChanged += isDraggingChanged;
            _parentPage.Presenter.ActiveInsertPointChanged += activeInsertPointChanged;
            _parentPage.Presenter.IsSplittingDocumentsChanged += isSplittingDocumentsChanged;
            MouseLeftButtonUp += mouseReleased;
            MouseLeave += mouseLeft;
        }

        /// <summary>
        /// Adds documents to document panel. Called when clicking on tab.
        /// </summary>
        public void AddDocumentsToPanel()
        {
            // The panel is rebuilt from scratch, so a document is never added twice and row
            // indices start again at zero.
            RootGrid.Children.Clear();
            RootGrid.RowDefinitions.Clear();
            RowDefinition row;

            foreach (DocumentControl document in _parentPage.DocumentControls)
            {
                // Each row is added before addDocumentToPanel runs, so RowDefinitions.Count - 1 is
                // the index of that new row. For example, the third document lands in row 2.
                row = new RowDefinition();
                row.Height = GridLength.Auto;
                RootGrid.RowDefinitions.Add(row);

                // Only this path calls ShowControl; UpdateDocuments places the controls without
                // it.
                document.ShowControl();
                addDocumentToPanel(document);       
            }
        }

        /// <summary>
        /// Rebuilds the rows without ShowControl and then picks the active page. With no documents
        /// the presenter is told there are no pages. Otherwise it uses the first page of the
        /// document whose Id equals App.LastDocumentId, and falls back to the first document when
        /// no Id matches or LastDocumentId is zero or negative.
        /// </summary>
        public void UpdateDocuments()
        {
            RootGrid.Children.Clear();
            RootGrid.RowDefinitions.Clear();
            RowDefinition row;

            foreach (DocumentControl document in _parentPage.DocumentControls)
            {
                row = new RowDefinition();
                row.Height = GridLength.Auto;
                RootGrid.RowDefinitions.Add(row);

                addDocumentToPanel(document);
            }

            if (_parentPage.DocumentControls.IsEmpty())
                _parentPage.Presenter.SetNoPages();
            else
                if (App.LastDocumentId > 0)
                {
                    // This is a linear search; the return after the first match skips the fallback
                    // below.
                    foreach (DocumentControl document in _parentPage.DocumentControls)
                    {
                        if (document.Id == App.LastDocumentId)
                        {
                            _parentPage.Presenter.MakeFirstPageOfDocumentActive(document);
                            return;
                        }
                    }
                    _parentPage.Presenter.MakeFirstPageOfDocumentActive(_parentPage.DocumentControls[0]);
                }
                else
                    _parentPage.Presenter.MakeFirstPageOfDocumentActive(_parentPage.DocumentControls[0]);
        }

        /// <summary>
        /// Scrolls document panel to active page.
        /// </summary>
        public void ScrollToPage(PageControl page)
        {
            Assertions.ArgumentNotNull(page != null);
            try
            {
                // Gives the page's top-left position within RootGrid, which is its offset in the
                // scrolled content.
                GeneralTransform transform = page.TransformToVisual(RootGrid);
                double verticalOffset = transform.Transform(new Point(0, 0)).Y;
                double newBottom = verticalOffset + page.ActualHeight;
				// Scrolls only when the page's top is closer than 20 px to the viewport top, or
				// its bottom is closer than 20 px to the viewport bottom. For example, with
				// VerticalOffset 500 and ViewportHeight 400, a page at 480 scrolls because 480 <
				// 520. A page at 600 with height 200 stays put: 600 ≥ 520 and its bottom, 800, is
				// not past 880.
				if (verticalOffset < RootScroll.VerticalOffset + MinDistanceBetweenActivePageAndBorder ||
					newBottom > RootScroll.VerticalOffset + RootScroll.ViewportHeight - MinDistanceBetweenActivePageAndBorder)
				{
					// Вертикальный скроллбар смещается аж на половину высоты страницы, если ее верхняя граница не видна
					if (WrapPanel.GetChildRow(page) == 0)
						scrollToDocument(page.Document);
					else
						RootScroll.ScrollToVerticalOffset(verticalOffset - MinDistanceBetweenActivePageAndBorder);
				}
            }
            catch (Exception ex)
            {
                // Any failure in the transform or the scroll is logged, and the scroll position is
                // left as it was.
                ApplicationLogger.WriteExceptionToLog(ex);
            }
        }

        /// <summary>
        /// Detaches the document controls when the view unloads. A UI element can have only one
        /// parent, so this lets the controls be placed again later.
        /// </summary>
        private void viewUnloaded(object sender, RoutedEventArgs e)
        {
            RootGrid.Children.Clear();
            RootGrid.RowDefinitions.Clear();
        }

        #region Private
        private void addDocumentToPanel(DocumentControl document)
        {
            document.UpdateDocumentIndex();
            // Relies on the caller having just appended this document's row, so the last row index
            // is its own.
            document.SetValue(Grid.RowProperty, RootGrid.RowDefinitions.Count - 1);
            document.SetValue(Grid.ColumnProperty, 0);
            RootGrid.Children.Add(document);
        }

        private void activePageChanged(object sender, ObjectChangedEventArgs<PageControl> e)
        {
			//Фокус должен быть у плагина WelleLia, иначе не работает функционированиен горячих клавиш
			HtmlPage.Plugin.Focus();
			_parentPage.Focus();

            // The old page is deactivated before the new one is activated. Either value can be
            // null, for example when no page was active before.
            if (e.OldValue != null)
                e.OldValue.State = e.OldValue.State.Deactivate();
            if (e.NewValue != null)
            {
                e.NewValue.State = e.NewValue.State.Activate();
                ScrollToPage(e.NewValue);
            }
        }
        
        private void activeDocumentChanged(object sender, ObjectChangedEventArgs<DocumentControl> e)
        {
            if (e.OldValue != null)
                e.OldValue.State = e.OldValue.State.Deactivate();
            if (e.NewValue != null)
                e.NewValue.State = e.NewValue.State.Activate();
        }

        /// <summary>
        /// When exactly one page is selected, every document is cleared and then the active page
        /// and its document are marked selected. When zero or several pages are selected, each
        /// document refreshes its own selection instead.
        /// </summary>
        private void selectionChanged(object sender, EventArgs e)
        {   
            // Если выделена одна страница
            if (_parentPage.Presenter.SelectedPages.Count == 1)
                selectOnePage();
            else
                selectSeveralPages();
        }

        private void selectOnePage()
        {
            //убираем все выделения
            foreach (DocumentControl document in _parentPage.DocumentControls)
                document.DeselectAll();

            // Treats the single selected page as the active page, so ActivePage must not be null
            // when this runs.
            _parentPage.Presenter.ActivePage.State = _parentPage.Presenter.ActivePage.State.Select();
            _parentPage.Presenter.ActivePage.Document.State = _parentPage.Presenter.ActivePage.Document.State.Select(); 
        }

        private void selectSeveralPages()
        {
            foreach (DocumentControl document in _parentPage.DocumentControls)
                document.UpdateSelection();
        }

        /// <summary>
        /// Shows a hand cursor while dragging. When the drag ends, the cursor goes back to an arrow
        /// and the insert point is cleared.
        /// </summary>
        private void isDraggingChanged(object sender, EventArgs e)
        {
            if (_parentPage.Presenter.IsDragging)
                Cursor = Cursors.Hand;
            else
            {
                Cursor = Cursors.Arrow;
                _parentPage.Presenter.ActiveInsertPoint = null;
            }
        }

        private void activeInsertPointChanged(object sender, ObjectChangedEventArgs<InsertPointControl> e)
        {
            if (e.OldValue != null)
                e.OldValue.IsActive = false;
            if (e.NewValue != null)
                e.NewValue.IsActive = true;
        }

        private void mouseReleased(object sender, MouseButtonEventArgs e)
        {
            //проверка на драг - бросание страницы только для драгнутых
            if (_parentPage.Presenter.IsDragging)
            {
                // The drop runs while IsDragging is still true, and dragging is switched off only
                // after it.
                _parentPage.Presenter.MakeDrop();
                _parentPage.Presenter.IsDragging = false; 
            }
        }

        private void mouseLeft(object sender, MouseEventArgs e)
        {
            // Leaving the view cancels any drag without a drop.
            _parentPage.Presenter.IsDragging = false;
        }

        private void isSplittingDocumentsChanged(object sender, EventArgs e)
        {
            Cursor = _parentPage.Presenter.IsSplittingDocuments ? Cursors.IBeam : Cursors.Arrow;
        }

        /// <summary>
        /// Puts the document's top 20 px below the viewport top, the same way the non-first-row
        /// branch of ScrollToPage handles a page.
        /// </summary>
        private void scrollToDocument(DocumentControl document)
        {
            Assertions.ArgumentNotNull(document != null);
            try
            {
                GeneralTransform transform = document.TransformToVisual(RootGrid);
                double verticalOffset = transform.Transform(new Point(0, 0)).Y;
                RootScroll.ScrollToVerticalOffset(verticalOffset - MinDistanceBetweenActivePageAndBorder);
            }
            catch (Exception ex)
            {
                ApplicationLogger.WriteExceptionToLog(ex);
            }
        }
        #endregion

        private void rootGridSizeChanged(object sender, SizeChangedEventArgs e)
        {
            try
            {
                // Scrolls back to the active page after the grid changes size. It is skipped
                // before Initialize, and every exception here is swallowed.
                if (_parentPage != null && _parentPage.Presenter.ActivePage != null)
                    ScrollToPage(_parentPage.Presenter.ActivePage);
            }
            catch { }//some light hang. Must No exceptions at all.
        }
    }
}
