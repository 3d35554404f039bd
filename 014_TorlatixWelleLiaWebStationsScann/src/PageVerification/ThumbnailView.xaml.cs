/*
 * Shows a scan batch as a list of documents, each holding page thumbnails, next to a zoom panel
 * and an optional registration-parameter panel, and lets the operator select, move, cut, paste,
 * rotate, delete, split, merge, scan, import and export pages. Every change is sent to the host
 * page through HtmlPage.Window.Invoke calls, usually wrapped in CurrentBatch_BeginGroupOperation
 * and CurrentBatch_EndGroupOperation. The public OnItemAdded, OnItemDeleting, OnItemChanged,
 * OnItemMoved and OnScanComplete callbacks then mirror each change into the shared
 * BatchPages.Documents and BatchPages.Content lists and into the DocumentList visual tree, keeping
 * the two aligned index for index. Thumbnail images are loaded lazily, one page per timer tick,
 * from a queue that addPage and OnItemChanged fill. The isScanning and isImageImporting flags
 * block editing while a scan or import runs, and the panel column widths are saved to isolated
 * storage.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Shapes;
using System.Windows.Threading;
using System.Windows.Browser;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using System.Linq;
using System.IO;
using System.IO.IsolatedStorage;

namespace Torlatix.WelleLia.WebStations.Scanning.PageVerification
{
    public partial class ThumbnailView : UserControl
    {
        /// <summary>
        /// Below this width in pixels, updateZoomPanel treats the zoom panel as collapsed and
        /// clears the zoomed page and its title.
        /// </summary>
        private const int minZoomPanelWidth = 10;
        /// <summary>
        /// Extra pixels scrolled past the edge in updateDragScrollPos, so the list keeps moving
        /// while the pointer is held just outside the visible area during a drag.
        /// </summary>
        private const int dragScrollOffset = 10;        // pixels
        /// <summary>
        /// Packs a document index and a parameter index into one editor Tag as i + 10000 *
        /// (docIndex + 1). The batch (docIndex -1) with parameter 3 gives 3. Document 2 with
        /// parameter 3 gives 30003, which the handlers decode as 30003 / 10000 - 1 = 2 and 30003 %
        /// 10000 = 3. Decoding is only correct while a section has fewer than 10000 parameters.
        /// </summary>
        private const int regParamIndexDenom = 10000;
        /// <summary>
        /// Progress window for the running scan or import. It is created by scan, import, rescan
        /// and reimport, stopped through stopScanning, and closed and set to null in
        /// OnScanComplete.
        /// </summary>
        private ImportingChildWindow importingChildWindow = null;
        /// <summary>
        /// Pages that OnItemAdded reports during a scan or import, outside undo/redo.
        /// OnScanComplete selects them as a group and then clears the list.
        /// </summary>
        private List<BatchPages.PageInfo> addedPages = new List<BatchPages.PageInfo>();
        /// <summary>
        /// Busy flag for scanning. It is set only after the host scan call returns without
        /// throwing, and cleared only in OnScanComplete. Together with isImageImporting it disables
        /// editing in updateButtons and is read by IsBusy.
        /// </summary>
        private bool isScanning = false;
        private bool isImageImporting = false;
        /// <summary>
        /// Requests from the constructor, held until ThumbnailView_Loaded so the documents and
        /// thumbnails exist before a scan or folder import starts.
        /// </summary>
        private bool needStartScan = false;
        private bool needScanFromFolder = false;
        /// <summary>
        /// True when the batch has a rescan task ID of 0 or more. addPage and OnItemChanged use it
        /// to set IsInserted and IsRescanned.
        /// </summary>
        private bool isRescanBatch = false;
        /// <summary>
        /// Stays false until ThumbnailView_Loaded finishes, so the zoom updates that addPage may
        /// trigger while building the list are skipped.
        /// </summary>
        private bool isViewLoaded = false;
        /// <summary>
        /// A left press on empty list space first sets isWaitingDragSelection. Moving at least 3 px
        /// then turns it into isDragSelection and shows SelectionRect. A release without moving
        /// treats the press as a click.
        /// </summary>
        private bool isDragSelection = false;
        private bool isWaitingDragSelection = false;
        /// <summary>
        /// Page drag state. dragPage is the pressed thumbnail's page. isPageDrag becomes true after
        /// 3 px of movement. dragTarget and dragTargetInsertAfter hold the current drop position
        /// computed by updateDragInsertion.
        /// </summary>
        private bool isPageDrag = false;
        private BatchPages.PageInfo dragPage = null;
        private FrameworkElement dragTarget = null;     // PageThumbnail or DocumentListItem
        private bool dragTargetInsertAfter = false;
        /// <summary>
        /// A second click counts as a double click only while this 500 ms timer is still running
        /// and only within 4 px of doubleClickPoint, the first click's position in ContentGrid.
        /// </summary>
        private DispatcherTimer doubleClickTimer = new DispatcherTimer();
        private Point doubleClickPoint = new Point();
        /// <summary>
        /// Anchor page ID passed to scan and import when nothing is selected. It is reset to -1
        /// when the page it names is deleted or moved.
        /// </summary>
        private int lastImportedPageID = -1;
        /// <summary>
        /// Drag start and current positions, both in DocumentList coordinates. The selection
        /// rectangle and the drop hit test are computed from these two points.
        /// </summary>
        private Point startDragPoint = new Point();
        private Point curDragPoint = new Point();
        /// <summary>
        /// Last origin of DocumentList inside ScrollDocumentContainer, recorded on every layout
        /// pass. PagesScroll_LayoutUpdated shifts curDragPoint by the change in this origin when
        /// the list scrolls under a drag. Its X component is also read as the top margin when
        /// clamping to the visible band.
        /// </summary>
        private Point pageAreaOffset = new Point();     // for scroll offset
        /// <summary>
        /// At most one context menu exists at a time. A new one is built only when this is null,
        /// and it is set back to null by contextPopup_Closed and by ResetMouseOperations.
        /// </summary>
        private PopupMenu contextPopup = null;
        private DispatcherTimer showScaleTimer = new DispatcherTimer();
        /// <summary>
        /// Drains thumbnailLoadingQueue every 10 ms, one page per tick. The tick stops the timer,
        /// and processThumbnailLoadingQueue restarts it only while entries remain.
        /// </summary>
        private DispatcherTimer thumbnailLoadingTimer = new DispatcherTimer();
        /// <summary>
        /// Polls the host for received images every 200 ms. It is started by scan and import and
        /// keeps restarting itself while a scan or import is running.
        /// </summary>
        private DispatcherTimer addScannedImagesTimer = new DispatcherTimer();
        private Queue<BatchPages.PageInfo> thumbnailLoadingQueue = new Queue<BatchPages.PageInfo>();
        private bool isRegParamVisible = false;
        private ScrollViewer regParamsScroll = null;
        /// <summary>
        /// Result of updateRegParamsFilled. It is true only when every required registration
        /// parameter of the batch and of every explicit document has a non-empty value, and export
        /// is refused while it is false.
        /// </summary>
        private bool isRegParamsFilled = false;
        /// <summary>
        /// Passed to SelectScannerChildWindow. It is true when the batch type does not specify
        /// scanning options or does not forbid the operator to change them.
        /// </summary>
        private bool scannerSettingsEnabled = true;
        /// <summary>
        /// Column widths are kept in two sets, one for the layout without the registration panel
        /// and one for the layout with it. Each set has its own NotZero value that remembers column
        /// 2's width before ZoomPanelButton_Click collapsed it to zero, and thirdColumnWidth is the
        /// panel column itself.
        /// </summary>
        private GridLength firstColumnWidth = new GridLength(1, GridUnitType.Star);
        private GridLength secondColumnWidth = new GridLength(1, GridUnitType.Star);
        private GridLength secondNotZeroColumnWidth = new GridLength(1, GridUnitType.Star);
        private GridLength firstColumnWidthWithRegParams = new GridLength(1, GridUnitType.Star);
        private GridLength secondColumnWidthWithRegParams = new GridLength(2, GridUnitType.Star);
        private GridLength secondNotZeroColumnWidthWithRegParams = new GridLength(2, GridUnitType.Star);
        private GridLength thirdColumnWidth = new GridLength(1, GridUnitType.Star);
        /// <summary>
        /// Isolated-storage file holding the seven width values written by storeColumnWidth.
        /// </summary>
        private const string columnWidthsFileName = "FrontOfficeScanningListColumnWidths";
        /// <summary>
        /// True only while the host's CurrentBatch_Undo or CurrentBatch_Redo call is running.
        /// During that time the callbacks select each page they touch and skip per-page renaming,
        /// which undo and redo then run once afterwards.
        /// </summary>
        private bool isDoingUndoRedo = false;
        /// <summary>
        /// Zoom steps in percent, in ascending order. Ctrl+Plus and Ctrl+Minus depend on this
        /// order, and the zoom context menu lists them.
        /// </summary>
        private int[] predefinedScales = new int[] { 25, 33, 50, 66, 75, 100, 150, 200, 400 };

        /// <summary>
        /// View Initialization
        /// </summary>
        /// <param name="startScan">Scan when the view loaded</param>
        public ThumbnailView(bool startScan = false, bool scanFromFolder = false)
        {            
            // Only the flags are stored here. The scan or import itself starts at the end of
            // ThumbnailView_Loaded.
            needStartScan = startScan;
            needScanFromFolder = scanFromFolder;
            InitializeComponent();
            // The BatchPages collections are shared through the type, so any state left from an
            // earlier view is cleared here. The Loaded handler then rebuilds them from the host
            // batch.
            BatchPages.Documents.Clear();
            BatchPages.Content.Clear();
            BatchPages.FocusedPage = null;
            DragThumbnail.Source = null;
               
            this.Loaded += new RoutedEventHandler(ThumbnailView_Loaded);

            // Double-click window; see doubleClickTimer_Tick.
            doubleClickTimer.Interval = new TimeSpan(0, 0, 0, 0, 500);      // 500 ms
            doubleClickTimer.Tick += new EventHandler(doubleClickTimer_Tick);

            // The scale label shown by ShowScale hides when this timer ticks.
            showScaleTimer.Interval = new TimeSpan(0, 0, 0, 0, 500);        // 500 ms
            showScaleTimer.Tick += new EventHandler(showScaleTimer_Tick);
        }

        /// <summary>
        /// Builds the whole view from the host batch. It reads the batch type settings, titles and
        /// rescan comment, adds every document and then every page, and refreshes the derived
        /// state. It then hooks the export button and timers, and finally runs any scan requested
        /// in the constructor.
        /// </summary>
        void ThumbnailView_Loaded(object sender, RoutedEventArgs e)
        {
            // The saved widths must be read before columns 0 and 2 receive them. Column 2 is the
            // zoom panel column that ZoomPanelButton_Click collapses to zero.
            restoreColumnWidth();
            ContentGrid.ColumnDefinitions.First().Width = firstColumnWidth;
            ContentGrid.ColumnDefinitions[2].Width = secondColumnWidth;

            MainPage mainPage = (MainPage)Application.Current.RootVisual;

            // Update Batch Info
            string note = "";
            // If any of these host calls throws, the error is shown and loading continues with the
            // defaults: an empty note, scanner settings enabled, and not a rescan batch.
            try
            {
                double typesManager = (double)HtmlPage.Window.Invoke("ScanPlugin_KeepBatchType", -2);
                double batchType = (double)HtmlPage.Window.Invoke("BatchType_KeepScanningOptions", typesManager);
                // The operator may change scanner settings when the batch type leaves options
                // unspecified, or when it does not forbid changes.
                scannerSettingsEnabled = (bool)HtmlPage.Window.Invoke("ScanningOptions_getDontSpecifyForBatchType", batchType) || 
                    !(bool)HtmlPage.Window.Invoke("ScanningOptions_getForbidOperatorToChangeForBatch", batchType);
                // The host returns numbers as double, so the value is cast to double before int. A
                // negative task ID leaves isRescanBatch false.
                isRescanBatch = (int)(double)HtmlPage.Window.Invoke("CurrentBatch_getRescanTaskID")  >= 0;

                double batchInfo = (double)HtmlPage.Window.Invoke("CurrentBatch_KeepInfo");
                note = (string)HtmlPage.Window.Invoke("BatchInfo_getRescanComment", batchInfo);
                
                double batchTypeID = (double)HtmlPage.Window.Invoke("CurrentBatch_KeepType");
                string batchTypeName = (string)HtmlPage.Window.Invoke("BatchType_getName", batchTypeID);
                BatchTypeTitle.Text = StringRes.BatchType + " " + batchTypeName + " /";
                ToolTipService.SetToolTip(BatchTypeTitle, batchTypeName);
                
                string batchName = (string)HtmlPage.Window.Invoke("CurrentBatch_getName", batchTypeID);
                BatchTitle.Text = StringRes.Batch + " " + batchName;
                ToolTipService.SetToolTip(BatchTitle, batchName);

                double regParams = (double)HtmlPage.Window.Invoke("CurrentBatch_KeepRegParams");

                // The values returned by the earlier calls were passed back into later calls as
                // handles. They are released in one call once everything has been read, the same
                // pattern every host read in this class follows.
                HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
            }
            catch (Exception except)
            {
                App.ShowLastScanPluginError(except, true);
            }
            
            // The comment banner is shown only for a non-empty note, so a failed read that leaves
            // note empty hides it.
            if (note.Length > 0)
            {
                TaskCommentBorder.Visibility = Visibility.Visible;
                TaskCommentBlock.Text = StringRes.TaskCommentPrefix + " " + note;
            }
            else
                TaskCommentBorder.Visibility = Visibility.Collapsed;
           
            // Update Thumbnail
            try
            {
                // Must run before any page is added, since each added page queues a thumbnail
                // request.
                HtmlPage.Window.Invoke("ScanPlugin_InitImages");

                //add documents
                int docsCount = (int)(double)HtmlPage.Window.Invoke("CurrentBatch_getDocumentCount");
                // Documents are added before pages because addPage looks up the page's document
                // item and inserts the thumbnail into that document's PagesArea.
                for (int i = 0; i < docsCount; ++i)
                    addDocument(i);

                //add pages
                int count = (int)(double)HtmlPage.Window.Invoke("CurrentBatch_getPageCount");
                for (int i = 0; i < count; ++i)
                    addPage(i);
                // With at least one page, the first page gets focus. An empty batch leaves
                // FocusedPage null.
                if (count > 0)
                    BatchPages.FocusedPage = BatchPages.Content[0]; // (May cause zoom panel update)
            }
            catch (Exception except)
            {
                App.ShowLastScanPluginError(except, true);
            } 

            // Numbers the explicit documents and refreshes the zoom panel, which now runs because
            // isViewLoaded is already false only for the earlier addPage calls.
            updateDocVisIndices();
            
            // update RegParamControls
            updateRegParamsFilled();

            updateTitle();
            PagesContent.Focus();
            updateButtons();
                        
            // Add Export Button Click Event
            mainPage.ExportButton.Click += new RoutedEventHandler(ExportButton_Click);

            // Initialization of timers
            thumbnailLoadingTimer.Interval = new TimeSpan(0, 0, 0, 0, 10);      // 10 mS
            // Started once to drain the thumbnails queued by the addPage calls above.
            thumbnailLoadingTimer.Tick += new EventHandler(thumbnailLoadingTimer_Tick);
            thumbnailLoadingTimer.Start();

            addScannedImagesTimer.Interval = new TimeSpan(0, 0, 0, 0, 200);     // 200 mS
            // Configured here but started only when a scan or import begins.
            addScannedImagesTimer.Tick += new EventHandler(addScannedImagesTimer_Tick);
            
            // Set before the deferred scan so that the zoom panel updates during scanning take
            // effect.
            isViewLoaded = true;
            if (needStartScan)
            {
                needStartScan = false;
                // The import or scan runs at most once, because needStartScan is cleared first.
                if (needScanFromFolder)
                    import();
                else
                    scan();
            }
        }

        /// <summary>
        /// Show scale value above the zoom panel
        /// </summary>
        /// <param name="scale">Scale value</param>
        public void ShowScale(double scale)
        {
            // Restarting the timer keeps the label visible for 500 ms after the latest call. A
            // scale of 66.6 shows as "67%".
            showScaleTimer.Stop();
            int intScale = (int)Math.Round(scale);
            ScaleText.Text = intScale.ToString() + "%";
            ScaleTextBorder.Visibility = Visibility.Visible;
            showScaleTimer.Start();
        }

        private void showScaleTimer_Tick(object sender, EventArgs e)
        {
            ScaleTextBorder.Visibility = Visibility.Collapsed;
        }

        /// <summary>
        /// Expiry of the window means the next click starts a new wait instead of completing a
        /// double click.
        /// </summary>
        private void doubleClickTimer_Tick(object sender, EventArgs e)
        {
            doubleClickTimer.Stop();
        }
        #region DocumentList Thumbnail

        // Update the VisIndex property after changes the documents in the Batch
        //(to ensure the implicit documents procedures use the visible index together with explicit)
        private void updateDocVisIndices()
        {
            // Only explicit documents get visible numbers. Documents [explicit, implicit,
            // explicit] receive VisIndex 1, 0 and 2.
            int visDocCounter = 1;  // to enumerate the explicit documents in ascending order
            foreach (BatchPages.DocumentInfo doc in BatchPages.Documents)
            {
                if (doc.IsExplicit)
                {
                    doc.VisIndex = visDocCounter;
                    ++visDocCounter;
                }
                else
                    doc.VisIndex = 0;
            }
            // The zoom title shows the document's title, which can depend on these numbers.
            updateZoomPanel();
        }

        private void updateTitle()
        {
        }

        // to avoid unnecessary recalculations
        private void addDocument(int index)
        {
            try
            {
                double doc = (double)HtmlPage.Window.Invoke("CurrentBatch_KeepDocument", index);

                int id = (int)(double)HtmlPage.Window.Invoke("Document_getID", doc);
                int serverId = (int)(double)HtmlPage.Window.Invoke("Document_getServerID", doc);
                string name = (string)HtmlPage.Window.Invoke("Document_getName", doc);
                bool isImplicit = (bool)HtmlPage.Window.Invoke("Document_getImplicit", doc);

                // The handle is released before the local model changes, so a later failure does
                // not leave it held.
                HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
                BatchPages.Documents.Insert(index, new BatchPages.DocumentInfo(id));
                BatchPages.Documents[index].IsExplicit = !isImplicit;
                BatchPages.Documents[index].ServerID = serverId;
                BatchPages.Documents[index].Name = name;

                // Right-clicks on the item's header grid open the document menu. Page thumbnails
                // inside it have their own handler.
                DocumentListItem docItem = new DocumentListItem(BatchPages.Documents[index]);
                docItem.MainGrid.MouseRightButtonDown += new MouseButtonEventHandler(Document_MouseRightButtonDown);
                DocumentList.Children.Insert(index, docItem);
            }
            catch (Exception e)
            {
                App.ShowLastScanPluginError(e, true);
            }
        }

        /// <summary>
        /// Opens the document context menu. For an explicit document it first selects all of that
        /// document's pages and focuses the first, so the menu commands act on the whole document.
        /// </summary>
        private void Document_MouseRightButtonDown(object sender, MouseButtonEventArgs e)
        {
            // Cancels drags and closes any open menu. After this call contextPopup is null, so the
            // menu below is built anew for every right-click.
            ResetMouseOperations();
            PagesContent.Focus();
            
            // Relies on the sender being the item's MainGrid, whose Parent is the
            // DocumentListItem.
            DocumentListItem on = (DocumentListItem)((Grid)sender).Parent;
            BatchPages.DocumentInfo doc = (BatchPages.DocumentInfo)on.DataContext;
            // Implicit documents show no menu. The method returns before e.Handled is set, so the
            // event keeps bubbling.
            if (!doc.IsExplicit) return;

            List<int> indices = BatchPages.GetDocumentPageIndices(doc.ID);
            if (indices.Count > 0)
            {
                // The first page is selected with the default SelectPage call. The remaining pages
                // use the (true, false, true) arguments, the same pattern
                // PagesArea_MouseLeftButtonUp uses to add a document's pages.
                BatchPages.SelectPage(BatchPages.Content[indices.First()]);
                for (int i = 1; i < indices.Count; ++i)
                    BatchPages.SelectPage(BatchPages.Content[indices[i]], true, false, true);
                BatchPages.FocusedPage = BatchPages.Content[indices.First()];
                updateZoomPanel();
                updateButtons();
            }

            // Show Popup Menu
            if (contextPopup == null)
            {
                contextPopup = new PopupMenu(false);
                contextPopup.Popup.Closed += new EventHandler(contextPopup_Closed);
                contextPopup.AddCommand(StringRes.AddFromScanner, scanAfter);
                contextPopup.AddCommand(StringRes.AddFromFolder, importAfter);
                contextPopup.AddSeparator();
                contextPopup.AddCommand(StringRes.ReplaceFromScanner, rescan);
                contextPopup.AddCommand(StringRes.ReplaceFromFolder, reimport);
                contextPopup.AddSeparator();
                contextPopup.AddCommand(StringRes.TipCutShort, cut);
                // Paste is offered only when some pages are marked as cut.
                if (BatchPages.HasCuttedPages())
                    contextPopup.AddCommand(StringRes.TipPasteShort, paste);
                contextPopup.AddCommand(StringRes.TipDeleteShort, deleteSelected);
                contextPopup.AddSeparator();
                contextPopup.AddCommand(StringRes.TipDocProperties, showDocProperties);

                // Keeps the menu inside the application area. Clicking at x = 700 in an 800-wide
                // app with a 200-wide menu gives 700 + 200 > 800, so HorizontalOffset becomes
                // max(0, 800 - 200) = 600. The vertical position is clamped the same way.
                double appWidth = ((MainPage)Application.Current.RootVisual).ActualWidth;
                double appHeight = ((MainPage)Application.Current.RootVisual).ActualHeight;
                Point v = e.GetPosition(Application.Current.RootVisual);
                contextPopup.Show(v);
                double width = contextPopup.GetWidth();
                double height = contextPopup.GetHeight();
                if (v.X + width > appWidth)
                    contextPopup.Popup.HorizontalOffset = Math.Max(0, appWidth - width);
                if (v.Y + height > appHeight)
                    contextPopup.Popup.VerticalOffset = Math.Max(0, appHeight - height);
            }

            e.Handled = true;
        }
        #endregion

        #region Page Thumbnail

        /// <summary>
        /// Reads one page from the host by batch index and inserts its PageInfo into
        /// BatchPages.Content at that index. It then adds a thumbnail to the owning document's
        /// PagesArea and queues the image load. The page's document must already be in
        /// BatchPages.Documents.
        /// </summary>
        private void addPage(int index)
        {
            try
            {
                double page = (double)HtmlPage.Window.Invoke("CurrentBatch_KeepPage", index);

                int id = (int)(double)HtmlPage.Window.Invoke("Page_getID", page);
                int docId = (int)(double)HtmlPage.Window.Invoke("Page_getDocumentID", page);
                int serverId = (int)(double)HtmlPage.Window.Invoke("Page_getServerID", page);
                int modificationId = (int)(double)HtmlPage.Window.Invoke("Page_getModificationNumber", page);

                HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");

                BatchPages.Content.Insert(index, new BatchPages.PageInfo(id, modificationId));
                BatchPages.Content[index].DocID = docId;
                BatchPages.Content[index].ServerID = serverId;
                // In a rescan batch, a page without a server ID (negative) is inserted. A server
                // page with a modification number above 0 is rescanned. ServerID 7 with
                // modification 2 gives IsRescanned true and IsInserted false. Outside a rescan
                // batch both flags are false.
                BatchPages.Content[index].IsInserted = isRescanBatch && (serverId < 0);
                BatchPages.Content[index].IsRescanned = isRescanBatch && serverId >= 0 && modificationId > 0;

                // The page title contrast follows whether its document is highlighted.
                BatchPages.Content[index].IsContrastTitle = BatchPages.Documents[BatchPages.FindDocumentByID(docId)].IsHighlighted;

                // Inserting at index shifts every later page, so the exported flags and names are
                // recomputed from here on. During undo or redo this is skipped and done once after
                // the host call.
                if (!isDoingUndoRedo)
                {
                    updatePagesExported();
                    updatePageNames(index);
                }

                PageThumbnail thumbnail = new PageThumbnail(BatchPages.Content[index]);
                thumbnail.MouseLeftButtonDown += new MouseButtonEventHandler(thumbnail_MouseLeftButtonDown);
                thumbnail.MouseRightButtonDown += new MouseButtonEventHandler(thumbnail_MouseRightButtonDown);

                // The position inside the document is computed after the PageInfo is in Content,
                // so the thumbnail lands among its document's pages in batch order.
                int docIndex = BatchPages.FindDocumentByID(docId);
                ((DocumentListItem)DocumentList.Children[docIndex]).PagesArea.Children.Insert(
                    BatchPages.FindPageInDocumentIndex(id, docId), thumbnail);

                // Only the page info is queued here. The image itself is fetched later by
                // processThumbnailLoadingQueue.
                thumbnailLoadingQueue.Enqueue(BatchPages.Content[index]);

                // While nothing is selected, focus follows the newest page.
                if (!BatchPages.HasSelectedPages())
                    BatchPages.FocusedPage = BatchPages.Content[index];     // (May cause zoom panel update)
            }
            catch (Exception e)
            {
                App.ShowLastScanPluginError(e, true);
            }
        }

        // Update zoom panel with current page
        private void updateZoomPanel()
        {
            // Do not perform this if zero panel collapsed or not loaded
            if (!isViewLoaded)
                return;

            // A panel narrower than 10 px is treated as collapsed and cleared, which
            // ZoomControl_SizeChanged triggers while the splitter is dragged.
            if (ZoomControl.ActualWidth < minZoomPanelWidth)
            {
                ZoomControl.SetZoomedPage(null);
                ZoomTitle.Text = "";
                ToolTipService.SetToolTip(ZoomTitle, ZoomTitle.Text);
                return;
            }
            
            if (BatchPages.FocusedPage != null)
            {
                int index = BatchPages.FindPageByID(BatchPages.FocusedPage.ID);
                // Size, resolution and color data are fetched from the host only once per page,
                // the first time the page is zoomed.
                if (!BatchPages.FocusedPage.DescriptionInitialized)
                    updatePageDescription(index);

                ZoomControl.SetZoomedPage(BatchPages.FocusedPage);
                int docIndex = BatchPages.FindDocumentByID(BatchPages.FocusedPage.DocID);
                ZoomTitle.Text = (index + 1).ToString() + (BatchPages.Documents[docIndex].IsExplicit ? " - " + BatchPages.Documents[docIndex].Title : "");
                ToolTipService.SetToolTip(ZoomTitle, ZoomTitle.Text);
                return;
            }

            // (BatchPages.FocusedPage == null)
            ZoomControl.SetZoomedPage(null);
            ZoomTitle.Text = "";
            ToolTipService.SetToolTip(ZoomTitle, ZoomTitle.Text);
        }

        // Helper timer. ** Stops itself **
        private void thumbnailLoadingTimer_Tick(object sender, EventArgs e)
        {
            // The timer stops on each tick. processThumbnailLoadingQueue restarts it while pages
            // remain.
            thumbnailLoadingTimer.Stop();
            processThumbnailLoadingQueue();
        }

        // Helper timer. ** Stops if page exists in thumbnail array **
        // (Addition of pages and page state modification)
        private void addScannedImagesTimer_Tick(object sender, EventArgs e)
        {
            // The busy state is captured before polling. If the scan completes during
            // addScannedImages, the timer still runs one more tick, and that tick sees the cleared
            // flags and stops.
            bool scanning = isScanning || isImageImporting;

            addScannedImagesTimer.Stop();
            // Nothing is polled while MainPage has no Thumbnails, and the timer stays stopped.
            if (((MainPage)Application.Current.RootVisual).Thumbnails == null) return;
            
            addScannedImages();
            if (scanning)
                addScannedImagesTimer.Start();
        }

        private void addScannedImages()
        {
            try
            {                
                HtmlPage.Window.Invoke("CurrentBatch_AddReceivedImages");
            }
            catch (Exception e)
            {
                App.ShowLastScanPluginError(e, true);
            }
        }

        // Helper method for timer and pages adding. ** Doesn't stop the timer **
        private void processThumbnailLoadingQueue()
        {
            thumbnailLoadingTimer.Stop();
            // Without Thumbnails on MainPage, all pending loads are dropped instead of being
            // retried.
            if (((MainPage)Application.Current.RootVisual).Thumbnails == null)
            {
                thumbnailLoadingQueue.Clear();
                return;
            }
            
            if (thumbnailLoadingQueue.Count > 0)
            {
                BatchPages.PageInfo pageInfo = thumbnailLoadingQueue.Dequeue();

                try
                {                    
                    double page = (double)HtmlPage.Window.Invoke("CurrentBatch_KeepPageByID", pageInfo.ID);
                    // A host result of -1 means the page ID was not found, for example a page
                    // deleted after it was queued. The entry is dropped.
                    if (page != -1)
                    {
                        string strdataImage = (string)HtmlPage.Window.Invoke("Page_GetThumbnail", page);
                        int size = strdataImage.Length;
                        // The host returns the image as a base64 string, which is decoded to bytes
                        // and handed to the page as a stream.
                        byte[] buffer = Convert.FromBase64String(strdataImage);
                        MemoryStream memstr = new MemoryStream(buffer);
                        pageInfo.SetThumbnailSource(memstr);
                        memstr.Dispose();
                        HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
                    }
                }
                catch (Exception e)
                {
                    App.ShowLastScanPluginError(e, true);
                }
            }

            // if queue is not empty restart timer
            if (thumbnailLoadingQueue.Count > 0)
                thumbnailLoadingTimer.Start();
        }
        #endregion

        #region Keyboard and Mouse Operations

        /// <summary>
        /// Keys are handled in a fixed order. Alt and Escape first cancel mouse operations, other
        /// keys are swallowed during a drag, Space toggles selection, and navigation keys move
        /// focus. Only keys still unhandled reach the global shortcut chain below. Escape does not
        /// set Handled in the first branch, so it also clears the cut marks further down.
        /// </summary>
        public void PagesContent_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Alt || e.Key == Key.Escape) // (we have to cancel operation without KeyPreview)
            {
                ResetMouseOperations();
                updateButtons();
            }
            else if (isDragSelection || dragPage != null)
            {
                // do nothing on busy
                e.Handled = true;
            }
            else if (e.Key == Key.Space && !(FocusManager.GetFocusedElement() is TextBox))
            {
                if (BatchPages.FocusedPage != null)
                {
                    // Shift+Space extends the selection through SelectPage. Ctrl+Space, or Space
                    // on an unselected page, flips the page's selection. Plain Space on an already
                    // selected page changes nothing.
                    if (Keyboard.Modifiers.HasFlag(ModifierKeys.Shift)) // shift key hack
                        BatchPages.SelectPage(BatchPages.FocusedPage, Keyboard.Modifiers.HasFlag(ModifierKeys.Control), true);
                    else if (Keyboard.Modifiers.HasFlag(ModifierKeys.Control) || !BatchPages.FocusedPage.IsSelected)
                        BatchPages.FocusedPage.IsSelected = !BatchPages.FocusedPage.IsSelected;
                    updateZoomPanel();
                    updateButtons();
                }
                e.Handled = true;
            }
            else if (DocumentList.Children.Count > 0)
            {
                // Returns null for keys that are not navigation keys, and at the list ends. Such
                // keys stay unhandled and fall through to the shortcuts.
                BatchPages.PageInfo nextPage = findNextPage(e.Key);
                if (nextPage != null)
                {
                    if (nextPage != BatchPages.FocusedPage)
                    {
                        // Ctrl alone moves the focus without changing the selection. No modifier,
                        // or Shift with or without Ctrl, changes the selection as well.
                        if (!Keyboard.Modifiers.HasFlag(ModifierKeys.Control) || Keyboard.Modifiers.HasFlag(ModifierKeys.Shift)) // shift key hack
                            BatchPages.SelectPage(nextPage, Keyboard.Modifiers.HasFlag(ModifierKeys.Control), Keyboard.Modifiers.HasFlag(ModifierKeys.Shift)); // shift key hack
                        BatchPages.FocusedPage = nextPage;
                        ensureThumbnailVisible(nextPage);
                        updateZoomPanel();
                        updateButtons();
                    }
                    e.Handled = true;
                }
            }

            if (!e.Handled) // process global keys
            {
                // Shortcuts compared with == need exactly that modifier set. Those using HasFlag
                // need at least the listed modifiers, which is why the Ctrl+Shift+Z zoom toggle
                // does not collide with Ctrl+Z undo.
                if (e.Key == Key.A && Keyboard.Modifiers == ModifierKeys.Control) // select all pages
                {
                    selectAll();
                    e.Handled = true;
                }
                else if (e.Key == Key.Delete) // delete selected pages
                {
                    deleteSelected();
                    e.Handled = true;
                }
                else if (e.Key == Key.S && Keyboard.Modifiers.HasFlag(ModifierKeys.Control) && Keyboard.Modifiers.HasFlag(ModifierKeys.Alt))
                {
                    // Ctrl+Alt+S starts a scan, or asks the running scan to stop.
                    if (isScanning)
                        stopScanning();
                    else
                        scan();
                    e.Handled = true;
                }
                else if (e.Key == Key.O && Keyboard.Modifiers.HasFlag(ModifierKeys.Control) && Keyboard.Modifiers.HasFlag(ModifierKeys.Alt))
                {
                    if (isImageImporting)
                        stopScanning();
                    else
                        import();
                    e.Handled = true;
                }
                else if (e.Key == Key.Escape)
                {
                    // Escape clears the cut marks in addition to the reset done at the top.
                    BatchPages.ResetCuttedPages();
                    e.Handled = true;
                }
                else if (e.Key == Key.Z && Keyboard.Modifiers.HasFlag(ModifierKeys.Control) && Keyboard.Modifiers.HasFlag(ModifierKeys.Shift)) // show/hide zoom panel
                {
                    ZoomPanelButton_Click(null, new RoutedEventArgs());
                    e.Handled = true;
                }
                else if (e.Key == Key.X && Keyboard.Modifiers == ModifierKeys.Control) // cut
                {
                    cut();
                    e.Handled = true;
                }
                else if (e.Key == Key.V && Keyboard.Modifiers == ModifierKeys.Control) // paste
                {
                    paste();
                    e.Handled = true;
                }
                else if (e.Key == Key.Z && Keyboard.Modifiers == ModifierKeys.Control) // Undo
                {
                    undo();
                    e.Handled = true;
                }
                else if (e.Key == Key.Y && Keyboard.Modifiers == ModifierKeys.Control) // Redo
                {
                    redo();
                    e.Handled = true;
                }
                else if (e.Key == Key.R && Keyboard.Modifiers.HasFlag(ModifierKeys.Control) && Keyboard.Modifiers.HasFlag(ModifierKeys.Shift))
                {
                    // Ctrl+Shift+R rotates by 90 degrees and Ctrl+Alt+R by -90.
                    rotateSelectedPages(90);
                    e.Handled = true;
                }
                else if (e.Key == Key.R && Keyboard.Modifiers.HasFlag(ModifierKeys.Control) && Keyboard.Modifiers.HasFlag(ModifierKeys.Alt))
                {
                    rotateSelectedPages(-90);
                    e.Handled = true;
                }
                else if (e.Key == Key.B && Keyboard.Modifiers.HasFlag(ModifierKeys.Control) && Keyboard.Modifiers.HasFlag(ModifierKeys.Alt))
                {
                    // The panel toggle follows the button's enabled state, so it is unavailable
                    // while busy.
                    if (RegParamPanelButton.IsEnabled)
                        RegParamButton_Click(RegParamPanelButton, new RoutedEventArgs());
                    e.Handled = true;
                }
                else if (e.Key == Key.U && Keyboard.Modifiers == ModifierKeys.Control) // Export
                {
                    export();
                    e.Handled = true;
                }
                else if (e.Key == Key.Add && Keyboard.Modifiers == ModifierKeys.Control) // zoom in
                {
                    // Zoom in picks the first predefined scale strictly above the current one. At
                    // 70 % it picks 75. At 400 % or more nothing changes.
                    if (ZoomControl.ZoomedPage != null)
                    {
                        double curScale = ZoomControl.CalcCurScaleValue();
                        for (int i = 0; i < predefinedScales.Count(); ++i)
                        {
                            if (curScale < predefinedScales[i])
                            {
                                ZoomControl.SetScale((double)predefinedScales[i]);
                                break;
                            }
                        }
                    }
                    e.Handled = true;
                }
                else if (e.Key == Key.Subtract && Keyboard.Modifiers == ModifierKeys.Control) // zoom out
                {
                    if (ZoomControl.ZoomedPage != null)
                    {
                        // Zoom out picks the last predefined scale strictly below the current one.
                        // At 70 % it picks 66. At 25 % or less nothing changes.
                        double curScale = ZoomControl.CalcCurScaleValue();
                        for (int i = predefinedScales.Count() - 1; i >= 0; --i)
                        {
                            if (curScale > predefinedScales[i])
                            {
                                ZoomControl.SetScale((double)predefinedScales[i]);
                                break;
                            }
                        }
                    }
                    e.Handled = true;
                }
                else if (e.Key == Key.C && Keyboard.Modifiers.HasFlag(ModifierKeys.Control) && Keyboard.Modifiers.HasFlag(ModifierKeys.Shift))
                {
                    createDocument();
                    e.Handled = true;
                }
                else if (e.Key == Key.E && Keyboard.Modifiers.HasFlag(ModifierKeys.Control) && Keyboard.Modifiers.HasFlag(ModifierKeys.Shift))
                {
                    disassembleDocument();
                    e.Handled = true;
                }
            }
        }

        /// <summary>
        /// The focus visual is drawn on FocusedPage only while the list itself has keyboard focus.
        /// </summary>
        private void PagesContent_GotFocus(object sender, RoutedEventArgs e)
        {
            if (BatchPages.FocusedPage != null)
                BatchPages.FocusedPage.IsFocused = true;
        }

        private void PagesContent_LostFocus(object sender, RoutedEventArgs e)
        {
            // Losing focus cancels the zoom control's mouse work, any drag selection, page drag
            // and pending delayed selection, because the matching mouse-up may never arrive.
            ZoomControl.ResetMouseOperations();
            finishDragSelection();
            resetPageDrag();
            BatchPages.ResetDelayedSelection();

            if (BatchPages.FocusedPage != null)
                BatchPages.FocusedPage.IsFocused = false;
        }

        /// <summary>
        /// A left press on a thumbnail does several things. It detects a double click, which opens
        /// a collapsed zoom panel. It captures the mouse for a possible drag and updates the
        /// selection, delaying it where a drag could follow. It then focuses the page.
        /// </summary>
        private void thumbnail_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            ResetMouseOperations();

            // Check for double click
            if (!doubleClickTimer.IsEnabled) // start waiting
            {
                doubleClickTimer.Start();
                doubleClickPoint = e.GetPosition(ContentGrid);
            }
            else // double click waited
            {
                doubleClickTimer.Stop();
                Point doubleClickPointEnd = e.GetPosition(ContentGrid);

                // A second click within 4 px of the first is a double click. A farther one becomes
                // the first click of a new pair.
                if (Math.Abs(doubleClickPoint.X - doubleClickPointEnd.X) < 4 && Math.Abs(doubleClickPoint.Y - doubleClickPointEnd.Y) < 4)
                {
                    if (ContentGrid.ColumnDefinitions[2].Width.Value == 0)
                        ZoomPanelButton_Click(null, new RoutedEventArgs());
                }
                else
                {
                    doubleClickTimer.Start();
                    doubleClickPoint = doubleClickPointEnd;
                }
            }

            PagesContent.Focus();
            // Capture makes the following move and up events reach the list handlers even outside
            // the thumbnail.
            DocumentList.CaptureMouse();

            dragPage = (BatchPages.PageInfo)((PageThumbnail)sender).DataContext;
            startDragPoint = e.GetPosition(DocumentList);
            curDragPoint = startDragPoint;

            // Page selection
            if (Keyboard.Modifiers.HasFlag(ModifierKeys.Control) && !Keyboard.Modifiers.HasFlag(ModifierKeys.Shift)) // shift key hack
            {
                BatchPages.SetDelayedSelection(dragPage, true);
            }
            else if (!Keyboard.Modifiers.HasFlag(ModifierKeys.Shift) && dragPage.IsSelected) // shift key hack
            {
                BatchPages.SetDelayedSelection(dragPage, false);
            }
            else
            {
                BatchPages.SelectPage(dragPage, Keyboard.Modifiers.HasFlag(ModifierKeys.Control), Keyboard.Modifiers.HasFlag(ModifierKeys.Shift)); // shift key hack
            }
            BatchPages.FocusedPage = dragPage;  // (May cause zoom panel update)
            
            // Perform drag if not busy
            if (IsBusy())
                dragPage = null;

            // Marks the press handled so it does not bubble further.
            e.Handled = true;
        }

        /// <summary>
        /// A double click on the splitter toggles the zoom panel, using the same 500 ms and 4 px
        /// rule as the thumbnails.
        /// </summary>
        private void splitter_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // Check for double click
            if (!doubleClickTimer.IsEnabled) // start waiting
            {
                doubleClickTimer.Start();
                doubleClickPoint = e.GetPosition(ContentGrid);
            }
            else // double click waited
            {
                doubleClickTimer.Stop();
                Point doubleClickPointEnd = e.GetPosition(ContentGrid);

                if (Math.Abs(doubleClickPoint.X - doubleClickPointEnd.X) < 4 && Math.Abs(doubleClickPoint.Y - doubleClickPointEnd.Y) < 4)
                    ZoomPanelButton_Click(null, new RoutedEventArgs());
                else
                {
                    doubleClickTimer.Start();
                    doubleClickPoint = doubleClickPointEnd;
                }
            }
        }

        // To perform mouse related operation correctly
        public void ResetMouseOperations()
        {
            ZoomControl.ResetMouseOperations();
            finishDragSelection();
            resetPageDrag();
            BatchPages.ResetDelayedSelection();

            updateZoomPanel();
            updateButtons();

            if (contextPopup != null)
            {
                contextPopup.Close(true);
                contextPopup = null;
            }
        }

        /// <summary>
        /// A right-click on an unselected page selects only that page. On an already selected page
        /// the selection is kept, so the menu commands act on all selected pages.
        /// </summary>
        private void thumbnail_MouseRightButtonDown(object sender, MouseButtonEventArgs e)
        {
            ResetMouseOperations();
            PagesContent.Focus();

            BatchPages.PageInfo page = (BatchPages.PageInfo)((PageThumbnail)sender).DataContext;
            if (!page.IsSelected)
            {
                BatchPages.SelectPage(page);
                updateButtons();
            }
            BatchPages.FocusedPage = page;
            updateZoomPanel();

            // Show Popup Menu
            if (contextPopup == null)
            {
                contextPopup = new PopupMenu(false);
                contextPopup.Popup.Closed += new EventHandler(contextPopup_Closed);
                contextPopup.AddCommand(StringRes.AddFromScanner, scanAfter);
                contextPopup.AddCommand(StringRes.AddFromFolder, importAfter);
                contextPopup.AddSeparator();
                contextPopup.AddCommand(StringRes.ReplaceFromScanner, rescan);
                contextPopup.AddCommand(StringRes.ReplaceFromFolder, reimport);
                contextPopup.AddSeparator();
                contextPopup.AddCommand(StringRes.TipCutShort, cut);
                if (BatchPages.HasCuttedPages())
                    contextPopup.AddCommand(StringRes.TipPasteShort, paste);
                contextPopup.AddCommand(StringRes.TipDeleteShort, deleteSelected);
                contextPopup.AddSeparator();
                // Rotation entries pass the angle as the argument given to rotateSelectedPages.
                // The 270 entry uses -90.
                contextPopup.AddCommand(StringRes.TipRotate270, rotateSelectedPages, -90);
                contextPopup.AddCommand(StringRes.TipRotate90, rotateSelectedPages, 90);
                contextPopup.AddCommand(StringRes.TipRotate180, rotateSelectedPages, 180);

                // Page properties are offered only when exactly one page is selected, and document
                // properties only for exactly one selected document, the same rule as the toolbar
                // buttons.
                if (BatchPages.GetSelectedPageIndices().Count == 1)
                {
                    contextPopup.AddSeparator();                    
                    contextPopup.AddCommand(StringRes.TipPageProperties, showPageProperties);
                }
                if (BatchPages.GetSelectedDocumentIndices().Count == 1)
                {
                    contextPopup.AddSeparator();
                    contextPopup.AddCommand(StringRes.TipDocProperties, showDocProperties);
                }

                double appWidth = ((MainPage)Application.Current.RootVisual).ActualWidth;
                double appHeight = ((MainPage)Application.Current.RootVisual).ActualHeight;
                Point v = e.GetPosition(Application.Current.RootVisual);
                contextPopup.Show(v);
                double width = contextPopup.GetWidth();
                double height = contextPopup.GetHeight();
                if (v.X + width > appWidth)
                    contextPopup.Popup.HorizontalOffset = Math.Max(0, appWidth - width);
                if (v.Y + height > appHeight)
                    contextPopup.Popup.VerticalOffset = Math.Max(0, appHeight - height);
            }

            e.Handled = true;
        }

        /// <summary>
        /// Clearing the field allows the next right-click to build a fresh menu.
        /// </summary>
        private void contextPopup_Closed(object sender, EventArgs e)
        {
            contextPopup = null;
        }

        /// <summary>
        /// A left press on empty list space. A double click there clears the cut marks. A single
        /// press captures the mouse and waits for either movement, which starts a rubber-band
        /// selection, or a release, which is treated as a click.
        /// </summary>
        private void PagesArea_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            ResetMouseOperations();

            // Check for double click
            if (!doubleClickTimer.IsEnabled) // start waiting
            {
                doubleClickTimer.Start();
                doubleClickPoint = e.GetPosition(ContentGrid);
            }
            else // double click waited
            {
                doubleClickTimer.Stop();
                Point doubleClickPointEnd = e.GetPosition(ContentGrid);

                if (Math.Abs(doubleClickPoint.X - doubleClickPointEnd.X) < 4 && Math.Abs(doubleClickPoint.Y - doubleClickPointEnd.Y) < 4)
                {
                    BatchPages.ResetCuttedPages();
                }
                else
                {
                    doubleClickTimer.Start();
                    doubleClickPoint = doubleClickPointEnd;
                }
            }

            PagesContent.Focus();
            DocumentList.CaptureMouse();

            // Perform drag selection if not busy
            if (!IsBusy())
            {                
                isWaitingDragSelection = true;
                startDragPoint = e.GetPosition(DocumentList);
                curDragPoint = startDragPoint;
            }

            e.Handled = true;
        }

        /// <summary>
        /// Ends whatever the press started. It applies any delayed selection, performs a pending
        /// drop, and clears the drag and selection state. A press that never moved is then treated
        /// as a click on a document header or on empty space.
        /// </summary>
        private void PagesArea_MouseLeftButtonUp(object sender, MouseButtonEventArgs e)
        {
            if (isDragSelection || dragPage != null)
                DocumentList.ReleaseMouseCapture();

            // Applied before the drop so that a plain click on a selected page, which delayed its
            // selection change, still acts on the right set of pages.
            BatchPages.ApplyDelayedSelection(false);
            if (isPageDrag)
                dropSelectedPages();
            resetPageDrag();
            finishDragSelection();
            // A click without drag on an explicit document item selects all of its pages. With
            // Ctrl alone it flips each of them instead. A click anywhere else without modifiers
            // clears the selection.
            if (isWaitingDragSelection)
            {
                int docIndex = findDocItemIndexByPos(curDragPoint);
                if (docIndex >= 0 && BatchPages.Documents[docIndex].IsExplicit)
                {
                    List<int> indices = BatchPages.GetDocumentPageIndices(BatchPages.Documents[docIndex].ID);
                    if (indices.Count > 0)
                    {
                        if (!Keyboard.Modifiers.HasFlag(ModifierKeys.Shift) && Keyboard.Modifiers.HasFlag(ModifierKeys.Control)) // shift key hack
                        {
                            for (int i = 0; i < indices.Count; ++i)
                                BatchPages.Content[indices[i]].IsSelected = !BatchPages.Content[indices[i]].IsSelected;
                        }
                        else
                        {
                            BatchPages.SelectPage(BatchPages.Content[indices.First()], Keyboard.Modifiers.HasFlag(ModifierKeys.Control), Keyboard.Modifiers.HasFlag(ModifierKeys.Shift)); // shift key hack
                            for (int i = 1; i < indices.Count; ++i)
                                BatchPages.SelectPage(BatchPages.Content[indices[i]], true, false, true);
                        }
                        BatchPages.FocusedPage = BatchPages.Content[indices[0]];  // (May cause zoom panel update)
                    }
                }
                else if (!Keyboard.Modifiers.HasFlag(ModifierKeys.Shift) && !Keyboard.Modifiers.HasFlag(ModifierKeys.Control)) // shift key hack
                    BatchPages.DeselectAll();
                
                isWaitingDragSelection = false;
            }

            updateZoomPanel();
            updateButtons();

            e.Handled = true;
        }

        /// <summary>
        /// Drives both drags. Rubber-band selection starts after the pointer has moved 3 px from
        /// the press point and then reselects pages as the rectangle changes. A page drag starts
        /// after the same 3 px from a thumbnail press and then moves the drag image and the
        /// insertion marker. Both scroll the list near its edges.
        /// </summary>
        private void PagesArea_MouseMove(object sender, MouseEventArgs e)
        {
            // we may begin selection dragging
            if (isWaitingDragSelection)
            {
                curDragPoint = e.GetPosition(DocumentList);
                if (Math.Abs(curDragPoint.X - startDragPoint.X) >= 3 || Math.Abs(curDragPoint.Y - startDragPoint.Y) >= 3)
                {
                    // A new rubber band without Shift or Ctrl replaces the old selection. With a
                    // modifier it adds to it, or flips pages under Ctrl.
                    if (!Keyboard.Modifiers.HasFlag(ModifierKeys.Shift) && !Keyboard.Modifiers.HasFlag(ModifierKeys.Control)) // shift key hack
                        BatchPages.DeselectAll();

                    updateSelectionRectPos();
                    SelectionRect.Visibility = Visibility.Visible;
                    isDragSelection = true;
                    isWaitingDragSelection = false;
                }
            }

            if (isDragSelection)
            {
                // The rectangle before this move is kept so selectDragPages only flips pages whose
                // overlap with it changed.
                Rect prevDragRect = new Rect(
                        new Point(Math.Min(curDragPoint.X, startDragPoint.X), Math.Min(curDragPoint.Y, startDragPoint.Y)),
                        new Point(Math.Max(curDragPoint.X, startDragPoint.X), Math.Max(curDragPoint.Y, startDragPoint.Y)));

                // perform actual drag
                curDragPoint = e.GetPosition(DocumentList);
                updateSelectionRectPos();

                Rect curDragRect = new Rect(
                    new Point(Math.Min(curDragPoint.X, startDragPoint.X), Math.Min(curDragPoint.Y, startDragPoint.Y)),
                    new Point(Math.Max(curDragPoint.X, startDragPoint.X), Math.Max(curDragPoint.Y, startDragPoint.Y)));

                selectDragPages(prevDragRect, curDragRect);
                updateDragScrollPos();
                return;
            }
            else if (!isPageDrag && dragPage != null)
            {
                // we may begin thumbnail image drag
                Point dragMousePos = e.GetPosition(DocumentList);
                if (Math.Abs(dragMousePos.X - startDragPoint.X) >= 3 || Math.Abs(dragMousePos.Y - startDragPoint.Y) >= 3)
                {
                    // Starting the drag applies the delayed selection with true, so the dragged
                    // set is settled before the move.
                    BatchPages.ApplyDelayedSelection(true);
                    int index = findPageThumbnailIndex(dragPage);
                    if (index >= 0)
                    {
                        isPageDrag = true;
                        PageThumbnail thumb = getThumbnail(index);
                        DragThumbnail.Source = thumb.ThumbnailImage.Source;
                        // The drag image is half the thumbnail size inside a border 2 px larger,
                        // rounded up. A 120 x 160 thumbnail gives a 60 x 80 image in a 62 x 82
                        // border.
                        DragThumbnail.Width = thumb.ThumbnailImage.ActualWidth / 2;
                        DragThumbnail.Height = thumb.ThumbnailImage.ActualHeight / 2;
                        DragThumbnailBorder.Width = 2 + Math.Ceiling(DragThumbnail.Width);
                        DragThumbnailBorder.Height = 2 + Math.Ceiling(DragThumbnail.Height);
                        DragThumbnailBorder.Visibility = Visibility.Visible;
                    }
                }
            }

            if (isPageDrag)
            {
                curDragPoint = e.GetPosition(DocumentList);
                updateDragImagePos(e.GetPosition(ScrollDocumentContainer));
                updateDragInsertion();
                updateDragScrollPos();
            }
        }

        /// <summary>
        /// Scrolls when the drag point leaves the visible band, by the overshoot plus 10 px. With
        /// VerticalOffset 300, topOffset 0 and the point at y = -15, the new offset is 300 - 10 - 0
        /// - 15 = 275. In a 500 px container with the point at 520, it is 300 + 10 - 500 + 0 + 520
        /// = 330.
        /// </summary>
        private void updateDragScrollPos()
        {
            GeneralTransform gt = DocumentList.TransformToVisual(ScrollDocumentContainer);
            Point p = gt.Transform(curDragPoint);
            double topOffset = pageAreaOffset.X;
            if (p.Y < topOffset) // scroll up
                PagesScroll.ScrollToVerticalOffset(PagesScroll.VerticalOffset - dragScrollOffset - topOffset + p.Y);
            else if (p.Y > ScrollDocumentContainer.ActualHeight - topOffset) // scroll down
                PagesScroll.ScrollToVerticalOffset(PagesScroll.VerticalOffset + dragScrollOffset - ScrollDocumentContainer.ActualHeight + topOffset + p.Y);
        }

        /// <summary>
        /// Runs after every layout pass, including those caused by scrolling. When DocumentList has
        /// moved inside the container, curDragPoint is shifted by the same amount so it stays under
        /// the pointer. The drop marker or selection is then recomputed.
        /// </summary>
        public void PagesScroll_LayoutUpdated(object sender, EventArgs e)
        {
            // update drag selection rectangle
            GeneralTransform pageAreaTransf = DocumentList.TransformToVisual(ScrollDocumentContainer);
            Point newOffset = pageAreaTransf.Transform(new Point(0, 0));

            if (isDragSelection || isPageDrag)
            {
                Rect prevDragRect = new Rect(
                        new Point(Math.Min(curDragPoint.X, startDragPoint.X), Math.Min(curDragPoint.Y, startDragPoint.Y)),
                        new Point(Math.Max(curDragPoint.X, startDragPoint.X), Math.Max(curDragPoint.Y, startDragPoint.Y)));

                if (newOffset.X != pageAreaOffset.X || newOffset.Y != pageAreaOffset.Y)
                {
                    // Scrolling the content up by 20 px moves the list origin from y = 0 to y =
                    // -20, so curDragPoint.Y grows by 0 - (-20) = 20.
                    curDragPoint.X += pageAreaOffset.X - newOffset.X;
                    curDragPoint.Y += pageAreaOffset.Y - newOffset.Y;
                }

                if (isPageDrag)
                    updateDragInsertion();
                if (isDragSelection)
                {
                    updateSelectionRectPos();

                    Rect curDragRect = new Rect(
                        new Point(Math.Min(curDragPoint.X, startDragPoint.X), Math.Min(curDragPoint.Y, startDragPoint.Y)),
                        new Point(Math.Max(curDragPoint.X, startDragPoint.X), Math.Max(curDragPoint.Y, startDragPoint.Y)));

                    selectDragPages(prevDragRect, curDragRect);
                }
            }

            // Always recorded, even when no drag is active, so the next comparison starts from the
            // current layout.
            pageAreaOffset = newOffset;
        }

        /// <summary>
        /// Updates the selection incrementally from the change between two rectangles. A page that
        /// left the rectangle is deselected, and one that entered is selected. With Ctrl held, both
        /// leaving and entering flip the page, so a Ctrl drag inverts what it sweeps. Pages inside
        /// both rectangles are not touched.
        /// </summary>
        private void selectDragPages(Rect prevDragRect, Rect curDragRect)
        {
            bool invert = Keyboard.Modifiers.HasFlag(ModifierKeys.Control);

            for (int i = 0; i < BatchPages.Content.Count; ++i)
            {
                PageThumbnail thumb = getThumbnail(i);

                BatchPages.PageInfo page = BatchPages.Content[i];
                Image image = thumb.ThumbnailImage;
                Rect elemRect = new Rect(0, 0, image.ActualWidth, image.ActualHeight);
                GeneralTransform gt = image.TransformToVisual(DocumentList);
                elemRect = gt.TransformBounds(elemRect);

                // process page selection
                if (hasIntersection(elemRect, prevDragRect))
                {
                    if (!hasIntersection(elemRect, curDragRect) && (page.IsSelected || invert))
                        page.IsSelected = !page.IsSelected;
                }
                else if (hasIntersection(elemRect, curDragRect))
                {
                    if (!page.IsSelected || invert)
                        page.IsSelected = !page.IsSelected;
                }
            }
        }

        /// <summary>
        /// Rect is a value type, so Intersect changes only this local copy and the caller's
        /// rectangles stay as they were.
        /// </summary>
        private static bool hasIntersection(Rect first, Rect second)
        {
            first.Intersect(second);
            return !first.IsEmpty;
        }

        /// <summary>
        /// Places SelectionRect between the start point and the current point, with the current
        /// point clamped to the list width and the visible vertical band. The rectangle is
        /// expressed as margins inside ScrollDocumentContainer. The clip, offset by the negative
        /// margins, keeps the part under the start point from drawing outside the container after
        /// the list scrolls.
        /// </summary>
        private void updateSelectionRectPos()
        {
            double topOffset = pageAreaOffset.X;
            GeneralTransform gt = DocumentList.TransformToVisual(ScrollDocumentContainer);
            Point start = gt.Transform(startDragPoint);
            Point end = curDragPoint;
            end.X = Math.Max(0, Math.Min(DocumentList.ActualWidth, end.X));
            end = gt.Transform(end);
            end.Y = Math.Max(topOffset, Math.Min(ScrollDocumentContainer.ActualHeight - topOffset, end.Y));

            SelectionRect.Margin = new Thickness(
                    Math.Min(end.X, start.X),
                    Math.Min(end.Y, start.Y),
                    ScrollDocumentContainer.ActualWidth - Math.Max(end.X, start.X),
                    ScrollDocumentContainer.ActualHeight - Math.Max(end.Y, start.Y));

            RectangleGeometry clip = new RectangleGeometry();
            clip.Rect = new Rect(-SelectionRect.Margin.Left, -SelectionRect.Margin.Top, ScrollDocumentContainer.ActualWidth, ScrollDocumentContainer.ActualHeight);
            SelectionRect.Clip = clip;
        }

        /// <summary>
        /// Ends a rubber-band selection and gives focus to the first selected page in batch order.
        /// If none was selected, the focus stays where it was.
        /// </summary>
        private void finishDragSelection()
        {
            if (isDragSelection)
            {
                isDragSelection = false;
                SelectionRect.Visibility = Visibility.Collapsed;

                // Set the focus on the first selected element
                foreach (BatchPages.PageInfo page in BatchPages.Content)
                    if (page.IsSelected)
                    {
                        BatchPages.FocusedPage = page;
                        break;
                    }
            }
        }

        /// <summary>
        /// Centers the drag image on the pointer and clips it to the container, the same
        /// margin-and-clip method as the selection rectangle.
        /// </summary>
        private void updateDragImagePos(Point mousePos)
        {
            double left = mousePos.X - DragThumbnailBorder.Width / 2;
            double top = mousePos.Y - DragThumbnailBorder.Height / 2;
            DragThumbnailBorder.Margin = new Thickness(left, top,
                ScrollDocumentContainer.ActualWidth - left - DragThumbnailBorder.Width,
                ScrollDocumentContainer.ActualHeight - top - DragThumbnailBorder.Height);
            RectangleGeometry clip = new RectangleGeometry();
            clip.Rect = new Rect(-DragThumbnailBorder.Margin.Left, -DragThumbnailBorder.Margin.Top, ScrollDocumentContainer.ActualWidth, ScrollDocumentContainer.ActualHeight);
            DragThumbnailBorder.Clip = clip;
        }

        /// <summary>
        /// Finds where the dragged pages would drop and draws the marker. Over a thumbnail, the
        /// target is that page, before or after depending on which half the pointer is in. Over a
        /// document item, the target is the document boundary, or the page row under the pointer
        /// when the pointer is mid-area. Over empty space, it is after the last document.
        /// Boundaries next to implicit documents are redirected to their pages.
        /// </summary>
        private void updateDragInsertion()
        {
            dragTarget = null;
            Rect elemRect = new Rect();
            double topOffset = pageAreaOffset.X;
            GeneralTransform gt = DocumentList.TransformToVisual(ScrollDocumentContainer);
            Point p = curDragPoint;
            // The point is clamped into the list width and the visible band, then mapped back to
            // list coordinates, so hit tests keep working while the pointer is outside the list.
            p.X = Math.Max(0, Math.Min(DocumentList.ActualWidth, p.X));
            p = gt.Transform(p);
            p.Y = Math.Max(topOffset, Math.Min(ScrollDocumentContainer.ActualHeight - topOffset, p.Y));

            // Perform hit test
            p = gt.Inverse.Transform(p);
            int index = findThumbnailIndexByPos(p);
            if (index >= 0) // hit on a page thumbnail
            {
                dragTarget = getThumbnail(index);
                elemRect = getElemRect(dragTarget);
                // The drop goes after the thumbnail when the pointer is right of its center.
                dragTargetInsertAfter = curDragPoint.X > elemRect.Left + elemRect.Width / 2;
            }
            else
            {
                index = findDocItemIndexByPos(p);
                if (index >= 0) // hit on a document header or page area of document item
                {
                    dragTarget = getDocItem(index);
                    elemRect = getElemRect(dragTarget);
                    Rect pageAreaRect = getElemRect(((DocumentListItem)dragTarget).PagesArea);

                    // Within 5 px of the top of the pages area, the drop goes before the document,
                    // and within 5 px of the bottom, after it.
                    if (p.Y < pageAreaRect.Top + 5)
                        dragTargetInsertAfter = false;
                    else if (p.Y > pageAreaRect.Bottom - 5)
                        dragTargetInsertAfter = true;
                    else // in the middle the page area
                    {
                        // In the middle, the target defaults to the document's last page. It then
                        // probes one thumbnail height below the pointer near the left edge. If
                        // that probe hits the first thumbnail of the next row, the target becomes
                        // the page just before it, the end of the pointer's row. index is set to
                        // -1 so the boundary handling below is skipped.
                        dragTargetInsertAfter = true;
                        List<int> indices = BatchPages.GetDocumentPageIndices(BatchPages.Documents[index].ID);
                        dragTarget = getThumbnail(indices.Last());
                        elemRect = getElemRect(dragTarget);
                        int thumbIndex = findThumbnailIndexByPos(new Point(10, Math.Max(1, p.Y) + elemRect.Height));
                        if (thumbIndex > 0)
                        {
                            dragTarget = getThumbnail(thumbIndex - 1);
                            elemRect = getElemRect(dragTarget);
                        }
                        index = -1;
                    }
                }
                else // hit on empty part of the list
                {
                    index = BatchPages.Documents.Count - 1;
                    dragTarget = getDocItem(index);
                    elemRect = getElemRect(dragTarget);
                    dragTargetInsertAfter = true;
                }

                if (index >= 0)  // document item
                {
                    // Dropping after document n touches the boundary between n and n+1, and
                    // dropping before it touches the boundary between n-1 and n. If the document
                    // on either side is implicit, the drop is redirected to that document's last
                    // page (insert after) or first page (insert before), so the pages join it
                    // instead of targeting a document boundary.
                    int firstCandidateIndex = dragTargetInsertAfter ? index : index - 1;
                    int secondCandidateIndex = dragTargetInsertAfter ? index + 1 : index;

                    if (firstCandidateIndex >= 0 && !BatchPages.Documents[firstCandidateIndex].IsExplicit) // copy - the top part of the area
                    {
                        dragTargetInsertAfter = true;
                        List<int> indices = BatchPages.GetDocumentPageIndices(BatchPages.Documents[firstCandidateIndex].ID);
                        dragTarget = getThumbnail(indices.Last());
                        elemRect = getElemRect(dragTarget);
                    }
                    else if (secondCandidateIndex < BatchPages.Documents.Count && !BatchPages.Documents[secondCandidateIndex].IsExplicit) // copy - the bottom part of the area
                    {
                        dragTargetInsertAfter = false;
                        List<int> indices = BatchPages.GetDocumentPageIndices(BatchPages.Documents[secondCandidateIndex].ID);
                        dragTarget = getThumbnail(indices.First());
                        elemRect = getElemRect(dragTarget);
                    }
                }
            }

            // Draw moving image
            if (dragTarget != null)
            {
                bool isPageTarget = dragTarget is PageThumbnail;
                // A page target gets a 2 px vertical bar at its left or right edge, at least 23 px
                // tall. A document target gets a 2 px horizontal bar at its top or bottom, at
                // least 23 px wide.
                Point pos = isPageTarget ? 
                    new Point(dragTargetInsertAfter ? elemRect.Right - 1 : elemRect.Left - 1, elemRect.Top + 1) : // page
                    new Point(elemRect.Left + 4, dragTargetInsertAfter ? elemRect.Bottom - 1 : elemRect.Top - 1); // document
                pos = ((GeneralTransform)DocumentList.TransformToVisual(ScrollDocumentContainer)).Transform(pos);
                DragInsertion.Height = isPageTarget ? Math.Max(elemRect.Height - 23, 23) : 2;
                DragInsertion.Width  = isPageTarget ? 2 : Math.Max(elemRect.Width - 8, 23);
                DragInsertion.Margin = new Thickness(
                        pos.X, pos.Y,
                        ScrollDocumentContainer.ActualWidth - pos.X - DragInsertion.Width,
                        ScrollDocumentContainer.ActualHeight - pos.Y - DragInsertion.Height);
                RectangleGeometry clip = new RectangleGeometry();
                clip.Rect = new Rect(-DragInsertion.Margin.Left, -DragInsertion.Margin.Top, ScrollDocumentContainer.ActualWidth, ScrollDocumentContainer.ActualHeight);
                DragInsertion.Clip = clip;
                DragInsertion.Visibility = Visibility.Visible;
            }
            else
                DragInsertion.Visibility = Visibility.Collapsed;
        }
        
        /// <summary>
        /// A ServerID of 0 or more marks a page already on the server. Cut, drag-move, create
        /// document and disassemble refuse to move such pages.
        /// </summary>
        private bool hasPagesFromServer(List<int> indices)
        {
            foreach (int index in indices)
                if (BatchPages.Content[index].ServerID >= 0)
                    return true;
            return false;
        }

        /// <summary>
        /// Performs a page drop. It verifies the license, aborting if that fails, and refuses
        /// server pages. It then moves the selected pages to dragTarget in one group operation and
        /// clears cut marks on moved pages. Finally it refreshes exported flags, names and buttons.
        /// </summary>
        private void dropSelectedPages()
        {
            if (isPageDrag && dragTarget != null)
            {
                List<int> indices = BatchPages.GetSelectedPageIndices();
                if (indices.Count > 0)
                {
                    try
                    {
                        HtmlPage.Window.Invoke("ScanPlugin_VerifyLicense");
                    }
                    catch (Exception e)
                    {
                        App.ShowLastScanPluginError(e, false);
                        return;
                    }

                    if (hasPagesFromServer(indices))
                    {
                        MessageBoxChildWindow msg = new MessageBoxChildWindow(StringRes.ServerPageMovingPrompt, false, false);
                        msg.Closed += new EventHandler(returnFocusOnClosed);
                        msg.Show();
                        return;
                    }

                    if (dragTarget is DocumentListItem)
                    {
                        // Dropping on a document boundary creates a new document at that position,
                        // one after the target document when inserting after.
                        int targetDocID = ((BatchPages.DocumentInfo)dragTarget.DataContext).ID;
                        int targetDocIndex = BatchPages.FindDocumentByID(targetDocID);
                        if (dragTargetInsertAfter) ++targetDocIndex;

                        resetPageDrag();

                        bool needResetCutted = false;
                        List<int> cuttedPages = BatchPages.GetCuttedPageIndices();
                        List<int> docPageIDs = new List<int>();
                        foreach (int i in indices)
                        {
                            docPageIDs.Add(BatchPages.Content[i].ID);
                            if (!needResetCutted && cuttedPages.Count > 0 && cuttedPages.IndexOf(i) >= 0)
                                needResetCutted = true;
                        }
                        if (needResetCutted)
                            BatchPages.ResetCuttedPages();
                        
                        try
                        {
                            // The first move targets the new document's ID and every later move
                            // targets the page moved just before. The selection therefore arrives
                            // in its original order as one block.
                            HtmlPage.Window.Invoke("CurrentBatch_BeginGroupOperation");
                            targetDocID = (int)(double)HtmlPage.Window.Invoke("CurrentBatch_CreateDocument", targetDocIndex, true);
                            foreach (int pageID in docPageIDs)
                            {
                                HtmlPage.Window.Invoke("CurrentBatch_MovePage", pageID, targetDocID);
                                targetDocID = pageID;
                            }
                            // Emptied documents are removed first, so mergeImplicitDocs sees the
                            // final document list and joins any implicit documents that have
                            // become adjacent.
                            deleteEmptyDocuments();
                            mergeImplicitDocs();
                            HtmlPage.Window.Invoke("CurrentBatch_EndGroupOperation");
                        }
                        catch (Exception e)
                        {
                            App.ShowLastScanPluginError(e, false);
                        }
                    }
                    else
                    {
                        // dragTarget is PageThumbnail

                        int targetPageID = ((BatchPages.PageInfo)dragTarget.DataContext).ID;
                        int targetPageIndex = BatchPages.FindPageByID(targetPageID);
                        // For insert-after, the move target stays the target page. For
                        // insert-before, the target becomes one of three things: the first
                        // document's ID when the target is the first page, the previous page when
                        // it shares the target's document, or the target's own document ID, which
                        // puts the pages at that document's start.
                        if (dragTargetInsertAfter)
                            ++targetPageIndex;
                        else
                            if (targetPageIndex == 0)
                                targetPageID = BatchPages.Documents[0].ID;
                            else if (BatchPages.Content[targetPageIndex].DocID == BatchPages.Content[targetPageIndex - 1].DocID)
                                targetPageID = BatchPages.Content[targetPageIndex - 1].ID;
                            else
                                targetPageID = BatchPages.Content[targetPageIndex].DocID;

                        // Stops when the drop would leave the pages where they already are; see
                        // needMoving.
                        if (!needMoving(targetPageIndex, indices, dragTargetInsertAfter))
                            return;

                        resetPageDrag();
                        
                        bool needResetCutted = false;
                        List<int> cuttedPages = BatchPages.GetCuttedPageIndices();
                        List<int> docPageIDs = new List<int>();
                        foreach (int i in indices)
                        {
                            docPageIDs.Add(BatchPages.Content[i].ID);
                            if (!needResetCutted && cuttedPages.Count > 0 && cuttedPages.IndexOf(i) >= 0)
                                needResetCutted = true;
                        }
                        if (needResetCutted)
                            BatchPages.ResetCuttedPages();

                        try
                        {
                            HtmlPage.Window.Invoke("CurrentBatch_BeginGroupOperation");

                            // move pages
                            foreach (int pageID in docPageIDs)
                            {
                                HtmlPage.Window.Invoke("CurrentBatch_MovePage", pageID, targetPageID);
                                targetPageID = pageID;
                            }

                            deleteEmptyDocuments();

                            HtmlPage.Window.Invoke("CurrentBatch_EndGroupOperation");
                        }
                        catch (Exception e)
                        {
                            App.ShowLastScanPluginError(e, false);
                        }
                    }

                    updatePagesExported();
                    updatePageNames();
                    updateButtons();
                }
            }
        }

        /// <summary>
        /// Hides the drag visuals only if a page drag had started, but always clears the drag
        /// fields, so a press that never moved is cleaned up too.
        /// </summary>
        private void resetPageDrag()
        {
            if (isPageDrag)
            {
                DragInsertion.Visibility = Visibility.Collapsed;
                DragThumbnailBorder.Visibility = Visibility.Collapsed;
                DragThumbnail.Source = null;
            }
            isPageDrag = false;
            dragPage = null;
            dragTarget = null;
            dragTargetInsertAfter = false;
        }

        /// <summary>
        /// Maps a navigation key to the page it should focus, or null for other keys or when no
        /// move is possible.
        /// </summary>
        private BatchPages.PageInfo findNextPage(Key key)
        {
            PageThumbnail nextFrameworkElem = null;
            switch (key)
            {
                case Key.PageDown:
                    nextFrameworkElem = findPageDownThumbnail();
                    break;
                case Key.PageUp:
                    nextFrameworkElem = findPageUpThumbnail();
                    break;
                case Key.Home:
                    nextFrameworkElem = findHomeThumbnail();
                    break;
                case Key.End:
                    nextFrameworkElem = findEndThumbnail();
                    break;
                case Key.Up:
                    nextFrameworkElem = findUpThumbnail();
                    break;
                case Key.Down:
                    nextFrameworkElem = findDownThumbnail();
                    break;
                case Key.Right:
                    nextFrameworkElem = findRightThumbnail();
                    break;
                case Key.Left:
                    nextFrameworkElem = findLeftThumbnail();
                    break;
            }

            return nextFrameworkElem != null ? (BatchPages.PageInfo)(nextFrameworkElem.DataContext) : null;
        }

        /// <summary>
        /// PageDown measures from the top center of the focused thumbnail. It returns the first
        /// later thumbnail covering that x position whose top lies more than one viewport height
        /// lower. If none exists but a lower row does, it returns the last page. On the last row it
        /// returns null. With no focus it returns the first page.
        /// </summary>
        private PageThumbnail findPageDownThumbnail()
        {
            int prevIndex = findPageThumbnailIndex(BatchPages.FocusedPage);
            if (prevIndex == -1)
                return getThumbnail(0);
            
            PageThumbnail prevThumbnail = getThumbnail(prevIndex);
            Point p0 = prevThumbnail.TransformToVisual(DocumentList).Transform(new Point(prevThumbnail.ActualWidth / 2, 0));
            PageThumbnail nextThumbnail = null;
            for (int i = prevIndex + 1; i < BatchPages.Content.Count; ++i)
            {
                PageThumbnail curThumbnail = getThumbnail(i);
                Rect r = getElemRect(curThumbnail);
                if (nextThumbnail == null && r.Top > p0.Y + 0.5)
                    nextThumbnail = curThumbnail;
                if (r.Left <= p0.X && p0.X <= r.Right && r.Top > p0.Y + 0.5 + ScrollDocumentContainer.ActualHeight)
                    return curThumbnail;
            }

            return nextThumbnail != null ? getThumbnail(BatchPages.Content.Count - 1) : null;
        }

        /// <summary>
        /// Mirror of findPageDownThumbnail. It looks one viewport height upward and falls back to
        /// the first page. With no focus it returns the last page.
        /// </summary>
        private PageThumbnail findPageUpThumbnail()
        {
            int prevIndex = findPageThumbnailIndex(BatchPages.FocusedPage);
            if (prevIndex == -1)
                return getThumbnail(BatchPages.Content.Count - 1);

            PageThumbnail prevThumbnail = getThumbnail(prevIndex);
            Point p0 = prevThumbnail.TransformToVisual(DocumentList).Transform(new Point(prevThumbnail.ActualWidth / 2, 0));
            PageThumbnail nextThumbnail = null;
            for (int i = prevIndex - 1; i >= 0; --i)
            {
                PageThumbnail curThumbnail = getThumbnail(i);
                Rect r = getElemRect(curThumbnail);
                if (nextThumbnail == null && r.Top < p0.Y - 0.5)
                    nextThumbnail = curThumbnail;
                if (r.Left <= p0.X && p0.X <= r.Right && r.Top < p0.Y - 0.5 - ScrollDocumentContainer.ActualHeight)
                    return curThumbnail;
            }

            return nextThumbnail != null ? getThumbnail(0) : null;
        }

        /// <summary>
        /// Walks backward while thumbnails share the focused row, where tops differ by at most 0.5
        /// px. It returns the first thumbnail of that row, or the first page when the row starts
        /// the list.
        /// </summary>
        private PageThumbnail findHomeThumbnail()
        {
            int prevIndex = findPageThumbnailIndex(BatchPages.FocusedPage);
            if (prevIndex == -1)
                return getThumbnail(0);

            PageThumbnail prevThumbnail = getThumbnail(prevIndex);
            double y0 = prevThumbnail.TransformToVisual(DocumentList).Transform(new Point(0, 0)).Y;
            for (int i = prevIndex - 1; i >= 0; --i)
            {
                PageThumbnail curThumbnail = getThumbnail(i);
                double y = curThumbnail.TransformToVisual(DocumentList).Transform(new Point(0, 0)).Y;
                if (y < y0 - 0.5)
                    return getThumbnail(i + 1);
            }

            return getThumbnail(0);
        }

        /// <summary>
        /// Walks forward along the focused row and returns its last thumbnail, or the last page.
        /// </summary>
        private PageThumbnail findEndThumbnail()
        {
            int prevIndex = findPageThumbnailIndex(BatchPages.FocusedPage);
            if (prevIndex == -1)
                return getThumbnail(BatchPages.Content.Count - 1);

            PageThumbnail prevThumbnail = getThumbnail(prevIndex);
            double y0 = prevThumbnail.TransformToVisual(DocumentList).Transform(new Point(0, 0)).Y;
            for (int i = prevIndex + 1; i < BatchPages.Content.Count; ++i)
            {
                PageThumbnail curThumbnail = getThumbnail(i);
                double y = curThumbnail.TransformToVisual(DocumentList).Transform(new Point(0, 0)).Y;
                if (y > y0 + 0.5)
                    return getThumbnail(i - 1);
            }

            return getThumbnail(BatchPages.Content.Count - 1);
        }

        /// <summary>
        /// Walks backward to the row above. rowHead is the first thumbnail met there, which is that
        /// row's last one, and the loop stops at any row further up. It returns the thumbnail on
        /// that row covering the focused center's x, or rowHead when the row is shorter.
        /// </summary>
        private PageThumbnail findUpThumbnail()
        {
            int prevIndex = findPageThumbnailIndex(BatchPages.FocusedPage);
            if (prevIndex == -1)
                return getThumbnail(BatchPages.Content.Count - 1);

            PageThumbnail prevThumbnail = getThumbnail(prevIndex);
            Point p0 = prevThumbnail.TransformToVisual(DocumentList).Transform(new Point(prevThumbnail.ActualWidth / 2, 0));
            PageThumbnail rowHead = null;
            double rowHeadY = -0.5;
            for (int i = prevIndex - 1; i >= 0; --i)
            {
                PageThumbnail curThumbnail = getThumbnail(i);
                Rect r = getElemRect(curThumbnail);
                // The break needs a positive rowHeadY. It is set to the row-above's top minus 0.5.
                if (rowHeadY > 0 && r.Top < rowHeadY)
                    break;
                if (rowHead == null && r.Top < p0.Y - 0.5)
                {
                    rowHeadY = r.Top - 0.5;
                    rowHead = curThumbnail;
                }
                if (r.Left <= p0.X && p0.X <= r.Right)
                    return curThumbnail;
            }

            return rowHead;
        }

        /// <summary>
        /// Mirror of findUpThumbnail for the row below. rowHead is reassigned for every thumbnail
        /// on that row, so it ends at the last one checked before a covering thumbnail is found or
        /// the next row begins.
        /// </summary>
        private PageThumbnail findDownThumbnail()
        {
            int prevIndex = findPageThumbnailIndex(BatchPages.FocusedPage);
            if (prevIndex == -1)
                return getThumbnail(0);

            PageThumbnail prevThumbnail = getThumbnail(prevIndex);
            Point p0 = prevThumbnail.TransformToVisual(DocumentList).Transform(new Point(prevThumbnail.ActualWidth / 2, 0));
            PageThumbnail rowHead = null;
            double rowHeadY = -0.5;
            for (int i = prevIndex + 1; i < BatchPages.Content.Count; ++i)
            {
                PageThumbnail curThumbnail = getThumbnail(i);
                Rect r = getElemRect(curThumbnail);
                if (rowHeadY > 0 && r.Top > rowHeadY)
                    break;
                if (r.Top > p0.Y + 0.5)
                {
                    rowHeadY = r.Top + 0.5;
                    rowHead = curThumbnail;
                }
                if (r.Left <= p0.X && p0.X <= r.Right)
                    return curThumbnail;
            }

            return rowHead;
        }

        /// <summary>
        /// Right and Left step through batch order across document boundaries and return null at
        /// the ends. With no focus they start from the first or last page.
        /// </summary>
        private PageThumbnail findRightThumbnail()
        {
            int prevIndex = findPageThumbnailIndex(BatchPages.FocusedPage);
            if (prevIndex == BatchPages.Content.Count - 1)
                return null;
            return getThumbnail(prevIndex != -1 ? prevIndex + 1 : 0);
        }

        private PageThumbnail findLeftThumbnail()
        {
            int prevIndex = findPageThumbnailIndex(BatchPages.FocusedPage);
            if (prevIndex == 0)
                return null;
            return getThumbnail(prevIndex != -1 ? prevIndex - 1 : BatchPages.Content.Count - 1);
        }

        /// <summary>
        /// A null page gives -1, which the navigation methods treat as no focus.
        /// </summary>
        private int findPageThumbnailIndex(BatchPages.PageInfo page)
        {
            if (page == null) return -1;
            return BatchPages.FindPageByID(page.ID);
        }

        /// <summary>
        /// Linear hit test over all thumbnails in DocumentList coordinates. It returns -1 when the
        /// point is on no thumbnail.
        /// </summary>
        private int findThumbnailIndexByPos(Point pos)
        {
            for (int i = 0; i < BatchPages.Content.Count; ++i)
            {
                PageThumbnail thumb = getThumbnail(i);
                Rect r = getElemRect(thumb);
                if (r.Contains(pos))
                    return i;
            }

            return -1;
        }

        private int findDocItemIndexByPos(Point pos)
        {
            for (int i = 0; i < BatchPages.Documents.Count; ++i)
            {
                DocumentListItem docItem = getDocItem(i);
                Rect r = getElemRect(docItem);
                if (r.Contains(pos))
                    return i;
            }

            return -1;
        }
       
        // scroll to thumbnail to make it visible
        private void ensureThumbnailVisible(BatchPages.PageInfo page)
        {
            int index = findPageThumbnailIndex(page);
            if (index == -1)
                return;

            PageThumbnail thumb = getThumbnail(index);
            Rect elemRect = new Rect(0, 0, thumb.ActualWidth, thumb.ActualHeight);
            GeneralTransform gt = thumb.TransformToVisual(ScrollDocumentContainer);
            elemRect = gt.TransformBounds(elemRect);

            double topOffset = pageAreaOffset.X;
            if (elemRect.Top < topOffset)
                PagesScroll.ScrollToVerticalOffset(PagesScroll.VerticalOffset + elemRect.Top - topOffset);
            else if (elemRect.Bottom > ScrollDocumentContainer.ActualHeight - topOffset)
                PagesScroll.ScrollToVerticalOffset(PagesScroll.VerticalOffset + elemRect.Bottom - ScrollDocumentContainer.ActualHeight + topOffset);
        }

        // coordinates relative to DocumentList
        private Rect getElemRect(FrameworkElement elem)
        {
            Rect rect = new Rect(0, 0, elem.ActualWidth, elem.ActualHeight);
            GeneralTransform gt = elem.TransformToVisual(DocumentList);

            return gt.TransformBounds(rect);
        }
        #endregion

        #region Pages info update

        /// <summary>
        /// Each page's name depends on its batch index, so names from startIndex on are recomputed
        /// after pages shift.
        /// </summary>
        private void updatePageNames(int startIndex = 0)
        {
            for (int i = startIndex; i < BatchPages.Content.Count; ++i)
                BatchPages.Content[i].UpdateName(i);
        }

        /// <summary>
        /// Fills the page's source, size, resolution and color mode from the host.
        /// DescriptionInitialized is set only after every read succeeds, so a failure leaves it
        /// false and the read is tried again next time.
        /// </summary>
        private void updatePageDescription(int index)
        {
            try
            {
                double page = (double)HtmlPage.Window.Invoke("CurrentBatch_KeepPageByID", BatchPages.Content[index].ID);

                BatchPages.Content[index].Source = (string)HtmlPage.Window.Invoke("Page_getSource", page);
                BatchPages.Content[index].Width = (int)(double)HtmlPage.Window.Invoke("Page_getWidth", page);
                BatchPages.Content[index].Height = (int)(double)HtmlPage.Window.Invoke("Page_getHeight", page);
                BatchPages.Content[index].XResolution = (int)(double)HtmlPage.Window.Invoke("Page_getXResolution", page);
                BatchPages.Content[index].YResolution = (int)(double)HtmlPage.Window.Invoke("Page_getYResolution", page);
                BatchPages.Content[index].ColorMode = (int)(double)HtmlPage.Window.Invoke("Page_getColorMode", page);

                HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
                BatchPages.Content[index].DescriptionInitialized = true;
            }
            catch (Exception e)
            {
                App.ShowLastScanPluginError(e, true);
            }
        }

        /// <summary>
        /// The first numUploaded pages in batch order are marked exported. With 3 uploaded of 5
        /// pages, pages 0 to 2 are exported and 3 to 4 are not. If the host call fails, numUploaded
        /// stays 0 and every page from startIndex on is marked not exported.
        /// </summary>
        private void updatePagesExported(int startIndex = 0)
        {
            int numUploaded = 0;
            try
            {
                double batchInfo = (double)HtmlPage.Window.Invoke("CurrentBatch_KeepInfo");
                numUploaded = (int)(double)HtmlPage.Window.Invoke("BatchInfo_getUploadedPageCount", batchInfo);
                HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
            }
            catch (Exception e)
            {
                App.ShowLastScanPluginError(e, true);
            }

            for (int i = startIndex; i < BatchPages.Content.Count; ++i)
                BatchPages.Content[i].IsExported = i < numUploaded;
        }
        #endregion

        #region Buttons operations

        /// <summary>
        /// True while a scan or import runs. Drags and rubber-band selection do not start while it
        /// is true.
        /// </summary>
        public bool IsBusy()
        {
            return isScanning || isImageImporting;
        }

        /// <summary>
        /// Recomputes every toolbar button from the selection, cut marks, busy flags and host undo
        /// state. While busy all editing is off. Properties needs exactly one selected page, and
        /// the export button on MainPage needs pages and an idle view.
        /// </summary>
        private void updateButtons()
        {
            List<int> indices = BatchPages.GetSelectedPageIndices();
            PropertiesButton.IsEnabled     = indices.Count == 1;
            DocPropertiesButton.IsEnabled  = BatchPages.GetSelectedDocumentIndices().Count == 1;
            SelectAllButton.IsEnabled      = BatchPages.Content.Count > 0;
            
            if (isScanning || isImageImporting)
            {
                DeleteButton.IsEnabled                     = false;
                CreateDocumentButton.IsEnabled             = false;
                DisassembleDocumentButton.IsEnabled        = false;
                CutButton.IsEnabled                        = false;
                PasteButton.IsEnabled                      = false;
                Rotate90Button.IsEnabled                   = false;
                Rotate180Button.IsEnabled                  = false;
                Rotate270Button.IsEnabled                  = false;
                UndoButton.IsEnabled                       = false;
                RedoButton.IsEnabled                       = false;
            }
            else // (!IsScanning && !IsImageImporting)
            {
                bool hasIndices = indices.Count > 0;
                DeleteButton.IsEnabled                     = hasIndices;
                // Create document needs a selection contiguous in batch order; see
                // canAssemblePages.
                CreateDocumentButton.IsEnabled             = canAssemblePages(indices);
                DisassembleDocumentButton.IsEnabled        = BatchPages.HasSelectedDocuments();
                CutButton.IsEnabled                        = hasIndices;
                PasteButton.IsEnabled                      = BatchPages.HasCuttedPages();
                Rotate90Button.IsEnabled                   = hasIndices;
                Rotate180Button.IsEnabled                  = hasIndices;
                Rotate270Button.IsEnabled                  = hasIndices;

                // Both buttons start disabled so that a failing host query leaves undo and redo
                // unavailable.
                UndoButton.IsEnabled = false;
                RedoButton.IsEnabled = false;
                try
                {
                    UndoButton.IsEnabled = (bool)HtmlPage.Window.Invoke("CurrentBatch_CanUndo");
                    RedoButton.IsEnabled = (bool)HtmlPage.Window.Invoke("CurrentBatch_CanRedo");
                }
                catch (Exception e)
                {
                    App.ShowLastScanPluginError(e, false);
                }
            }

            ZoomPanelButton.IsEnabled = !(isScanning || isImageImporting);
            ScanButton.IsEnabled = !(isScanning || isImageImporting);
            ImportButton.IsEnabled = !(isScanning || isImageImporting);
            ScanSettingsButton.IsEnabled = !(isScanning || isImageImporting);
            RegParamPanelButton.IsEnabled = !(isScanning || isImageImporting);

            MainPage mainPage = (MainPage)Application.Current.RootVisual;
            mainPage.ExportButton.IsEnabled = !isScanning && !isImageImporting && BatchPages.Content.Count > 0;
        }

        private void SelectAllButton_Click(object sender, RoutedEventArgs e)
        {
            selectAll();
        }

        /// <summary>
        /// Selects the first page, then extends the selection to the last with the same (false,
        /// true) arguments a Shift+click passes, covering every page.
        /// </summary>
        private void selectAll()
        {
            if (BatchPages.Content.Count > 0)
            {
                BatchPages.SelectPage(BatchPages.Content.First());
                if (BatchPages.Content.Count > 1)
                    BatchPages.SelectPage(BatchPages.Content.Last(), false, true);
                updateZoomPanel();
                updateButtons();
            }
        }
        #endregion

        #region Delete pages and documents

        private void DeleteButton_Click(object sender, RoutedEventArgs e)
        {
            deleteSelected();
        }

        /// <summary>
        /// Asks for confirmation. The actual deletion happens in pageDeletingWindowClosed with the
        /// selection as it is when the window closes.
        /// </summary>
        private void deleteSelected()
        {
            if (isScanning || isImageImporting) return;
            List<int> indices = BatchPages.GetSelectedPageIndices();

            if (indices.Count == 0) return;

            MessageBoxChildWindow mb = new MessageBoxChildWindow(StringRes.PageDeletingPrompt, true, true);
            mb.Title = StringRes.PageDeletingPromptTitle;
            mb.Closed += new EventHandler(pageDeletingWindowClosed);
            mb.Closed += new EventHandler(returnFocusOnClosed);
            mb.Show();
        }

        private void pageDeletingWindowClosed(object sender, EventArgs e)
        {
            if (!((MessageBoxChildWindow)sender).OkClicked)
                return;

            try
            {
                // Page IDs are collected before DeselectAll clears the selection they are read
                // from.
                List<int> indices = BatchPages.GetSelectedPageIDs();

                BatchPages.DeselectAll();

                HtmlPage.Window.Invoke("CurrentBatch_BeginGroupOperation");

                // Pages are deleted from the end of the list toward the start, all inside one
                // group operation.
                for (int i = indices.Count - 1; i >= 0; --i)
                    HtmlPage.Window.Invoke("CurrentBatch_DeletePage", indices[i]);

                deleteEmptyDocuments();

                HtmlPage.Window.Invoke("CurrentBatch_EndGroupOperation");
            }
            catch (Exception delEx)
            {
                App.ShowLastScanPluginError(delEx, false);
            }

            updateButtons();
        }

        /// <summary>
        /// Deletes every document that has no pages, without refreshing the panels. Iterating from
        /// the end keeps the unvisited indices valid if Documents shrinks during the loop, which
        /// OnItemDeleting does when it removes entries.
        /// </summary>
        private void compactDocuments()
        {
            for (int i = BatchPages.Documents.Count - 1; i >= 0; --i)
            {
                if (BatchPages.CalcDocumentPageCount(BatchPages.Documents[i].ID) == 0)
                {
                    try
                    {
                        HtmlPage.Window.Invoke("CurrentBatch_DeleteDocument", BatchPages.Documents[i].ID);
                    }
                    catch (Exception e)
                    {
                        App.ShowLastScanPluginError(e, true);
                    }
                }
            }            
        }

        /// <summary>
        /// Same removal as compactDocuments, followed by a rebuild of the registration panel, a new
        /// filled check and a button refresh. Removed documents take their parameters with them.
        /// </summary>
        private void deleteEmptyDocuments()
        {
            for (int i = BatchPages.Documents.Count - 1; i >= 0; --i)
            {
                if (BatchPages.CalcDocumentPageCount(BatchPages.Documents[i].ID) == 0)
                {
                    try
                    {
                        HtmlPage.Window.Invoke("CurrentBatch_DeleteDocument", BatchPages.Documents[i].ID);
                    }
                    catch (Exception e)
                    {
                        App.ShowLastScanPluginError(e, true);
                    }
                }
            }

            updateRegParamControls();
            updateRegParamsFilled();
            updateButtons();
        }

        #endregion

        #region Scanning and importing
        private void ScanSettingsButton_Click(object sender, RoutedEventArgs e)
        {
            scanSettings();
        }

        /// <summary>
        /// Opens the scanner selection window when idle. A failed license check is reported, but
        /// the window still opens.
        /// </summary>
        private void scanSettings()
        {
            if (isScanning || isImageImporting) return;

            try 
            {
                HtmlPage.Window.Invoke("ScanPlugin_VerifyLicense");
            }
            catch (Exception e)
            {
                App.ShowLastScanPluginError(e, true);
            }

            SelectScannerChildWindow form = new SelectScannerChildWindow(-2, scannerSettingsEnabled);
            form.Closed += new EventHandler(returnFocusOnClosed);            
            form.Show();
        }

        private void ScanButton_Click(object sender, RoutedEventArgs e)
        {
            scan();
        }

        /// <summary>
        /// Starts a scan. Unless skipOptionsShowing is set, it first consults the batch type's scan
        /// profile. A profile with a source index above 0 initializes that source and may show the
        /// scanner settings window, which re-enters with skipOptionsShowing true. Any other index
        /// shows the scanner selection window, which re-enters through selectScannerWindowClosed.
        /// The window's Tag carries skipDocumentSeparation through either window.
        /// </summary>
        private void scan(bool skipOptionsShowing, bool skipDocumentSeparation)
        {
            // A re-entry with skipOptionsShowing is allowed past the isScanning check. An import
            // in progress always blocks.
            if ((isScanning && !skipOptionsShowing) || isImageImporting) return;

            try
            {
                HtmlPage.Window.Invoke("ScanPlugin_VerifyLicense");
            }
            catch (Exception e)
            {
                App.ShowLastScanPluginError(e, true);
            }

            Cursor = Cursors.Wait;
            try
            {
                if (!skipOptionsShowing)
                {
                    double typesManager = (double)HtmlPage.Window.Invoke("ScanPlugin_KeepBatchType", -2);
                    double batchType = (double)HtmlPage.Window.Invoke("BatchType_KeepScanningOptions", typesManager);
                    double profile = (double)HtmlPage.Window.Invoke("ScanningOptions_KeepScanProfile", batchType);
                    int sourceIndex = (int)(double)HtmlPage.Window.Invoke("ScanProfile_getScanSourceIndex", profile);
                    
                    if (sourceIndex > 0)
                    {
                        double src = (double)HtmlPage.Window.Invoke("ScanPlugin_KeepScanningSource", sourceIndex);
                        HtmlPage.Window.Invoke("ScanningSource_Init", src);

                        bool useNativeUI = (bool)HtmlPage.Window.Invoke("ScanProfile_getUseNativeScannerInterface", profile);
                        bool scannerSettingsFormNeeded = false;
                        // The settings form is shown only when the native scanner interface is off
                        // and the profile asks for options before scanning.
                        if (!useNativeUI)
                            scannerSettingsFormNeeded = (bool)HtmlPage.Window.Invoke("ScanProfile_getShowOptionsBeforeScanning", profile);                        
                        HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");                       

                        if (scannerSettingsFormNeeded)
                        {
                            Cursor = null;
                            ScannerSettingsChildWindow form = new ScannerSettingsChildWindow(true, -2);
                            form.Tag = skipDocumentSeparation;
                            form.Closed += new EventHandler(scannerSettingsWindowClosed);
                            form.Closed += new EventHandler(returnFocusOnClosed);
                            form.Show();
                            return;
                        }
                    }                     
                    else
                    {
                        HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
                        Cursor = null;
                        SelectScannerChildWindow form = new SelectScannerChildWindow(-2, scannerSettingsEnabled);
                        form.Tag = skipDocumentSeparation;
                        form.Closed += new EventHandler(returnFocusOnClosed);
                        form.Closed += new EventHandler(selectScannerWindowClosed);
                        form.Show();
                        return;
                    }
                }

                List<int> indices = BatchPages.GetSelectedPageIndices();
                // New pages are anchored after the last selected page or, with no selection, at
                // lastImportedPageID.
                HtmlPage.Window.Invoke("CurrentBatch_Scan", 0,
                    indices.Count > 0 ? BatchPages.Content[indices.Last()].ID : lastImportedPageID, skipDocumentSeparation);                                
                addScannedImagesTimer.Start();

                // isScanning is set only after the host accepted the scan. If CurrentBatch_Scan
                // throws, the view stays idle.
                isScanning = true;
                addedPages.Clear();
                importingChildWindow = new ImportingChildWindow(true);
                importingChildWindow.Show();
                updateButtons();
                PagesContent.Focus();
            }
            catch (Exception e)
            {
                Cursor = null;
                App.ShowLastScanPluginError(e, true);
            }
            
            Cursor = null;
        }

        private void scan()
        {
            scan(false, false);
        }

        /// <summary>
        /// Used by the Add from Scanner menu command, and passes true for skipDocumentSeparation.
        /// </summary>
        private void scanAfter()
        {
            scan(false, true);
        }

        private void selectScannerWindowClosed(object sender, EventArgs e)
        {
            SelectScannerChildWindow window = (SelectScannerChildWindow)sender;
            // On confirmation, scan runs again from the start with options checked, so the newly
            // selected scanner's profile is applied.
            if (window.WasComfirmed)
                scan(false, (bool)window.Tag);
        }

        /// <summary>
        /// After the settings window is confirmed, its show-before-scanning choice is written to
        /// the profile, but only when the operator may change options and the value actually
        /// differs. The batch type changes are committed, then scanning starts with the options
        /// step skipped.
        /// </summary>
        private void scannerSettingsWindowClosed(object sender, EventArgs e)
        {
            ScannerSettingsChildWindow window = (ScannerSettingsChildWindow)sender;
            if (window.WasComfirmed)
            {
                try
                {
                    double typesManager = (double)HtmlPage.Window.Invoke("ScanPlugin_KeepBatchType", -2);
                    double batchType = (double)HtmlPage.Window.Invoke("BatchType_KeepScanningOptions", typesManager);

                    if ((bool)HtmlPage.Window.Invoke("ScanningOptions_getDontSpecifyForBatchType", batchType) ||
                        !(bool)HtmlPage.Window.Invoke("ScanningOptions_getForbidOperatorToChangeForBatch", batchType))
                    {
                        double profile = (double)HtmlPage.Window.Invoke("ScanningOptions_KeepScanProfile", batchType);
                        if (window.ShowBeforeScanning != (bool)HtmlPage.Window.Invoke("ScanProfile_getShowOptionsBeforeScanning", profile))
                            HtmlPage.Window.Invoke("ScanProfile_setShowOptionsBeforeScanning", profile, window.ShowBeforeScanning);
                    }

                    HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
                    HtmlPage.Window.Invoke("ScanPlugin_CommitBatchTypeChanges", -2);

                    scan(true, (bool)window.Tag);
                }
                catch (Exception except)
                {
                    App.ShowLastScanPluginError(except, true);
                }
            }
            PagesContent.Focus();
        }

        private void ImportButton_Click(object sender, RoutedEventArgs e)
        {
            import();
        }

        /// <summary>
        /// Starts a file import anchored the same way as scan. The busy flag is set only after the
        /// host accepted the call.
        /// </summary>
        private void import(bool skipDocumentSeparation)
        {
            if (isImageImporting || isScanning) return;

            try
            {
                HtmlPage.Window.Invoke("ScanPlugin_VerifyLicense");
            }
            catch (Exception e)
            {
                App.ShowLastScanPluginError(e, true);
            }

            Cursor = Cursors.Wait;
            try
            {
                List<int> indices = BatchPages.GetSelectedPageIndices();
                HtmlPage.Window.Invoke("CurrentBatch_ImportFiles",
                    indices.Count > 0 ? BatchPages.Content[indices.Last()].ID : lastImportedPageID, skipDocumentSeparation);
                addScannedImagesTimer.Start();

                isImageImporting = true;
                addedPages.Clear();
                importingChildWindow = new ImportingChildWindow(false);
                importingChildWindow.Show();
                updateButtons();
                PagesContent.Focus();
            }
            catch (Exception e)
            {
                Cursor = null;
                App.ShowLastScanPluginError(e, true);
            }

            Cursor = null;
        }

        private void import()
        {
            import(false);
        }

        /// <summary>
        /// Used by the Add from Folder menu command, and passes true for skipDocumentSeparation.
        /// </summary>
        private void importAfter()
        {
            import(true);
        }

        /// <summary>
        /// Rescans the selected pages through the scanner. The option checks are the same as in
        /// scan, except that a profile without a source index above 0 proceeds directly instead of
        /// asking for a scanner.
        /// </summary>
        private void rescan(bool skipOptionsShowing)
        {
            if ((isScanning && !skipOptionsShowing) || isImageImporting) return;            

            List<int> ids = BatchPages.GetSelectedPageIDs();
            if (ids.Count == 0) return;

            try
            {
                HtmlPage.Window.Invoke("ScanPlugin_VerifyLicense");
            }
            catch (Exception e)
            {
                App.ShowLastScanPluginError(e, true);
            }

            try
            {
                if (!skipOptionsShowing)
                {
                    double typesManager = (double)HtmlPage.Window.Invoke("ScanPlugin_KeepBatchType", -2);
                    double batchType = (double)HtmlPage.Window.Invoke("BatchType_KeepScanningOptions", typesManager);
                    double profile = (double)HtmlPage.Window.Invoke("ScanningOptions_KeepScanProfile", batchType);
                    int sourceIndex = (int)(double)HtmlPage.Window.Invoke("ScanProfile_getScanSourceIndex", profile);

                    if (sourceIndex > 0)
                    {
                        double src = (double)HtmlPage.Window.Invoke("ScanPlugin_KeepScanningSource", sourceIndex);
                        HtmlPage.Window.Invoke("ScanningSource_Init", src);

                        bool useNativeUI = (bool)HtmlPage.Window.Invoke("ScanProfile_getUseNativeScannerInterface", profile);
                        bool scannerSettingsFormNeeded = false;
                        if (!useNativeUI)
                            scannerSettingsFormNeeded = (bool)HtmlPage.Window.Invoke("ScanProfile_getShowOptionsBeforeScanning", profile);
                        HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");

                        if (scannerSettingsFormNeeded)
                        {
                            Cursor = null;
                            ScannerSettingsChildWindow form = new ScannerSettingsChildWindow(true, -2);
                            form.Closed += new EventHandler(rescannerSettingsWindowClosed);
                            form.Closed += new EventHandler(returnFocusOnClosed);
                            form.Show();
                            return;
                        }
                    }
                    else
                        HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
                }

                // Selected page IDs are joined with ';' and the trailing separator is dropped, so
                // IDs 12, 15 and 20 become "12;15;20". The earlier empty check ensures Substring
                // has at least one character to remove.
                string val = "";
                foreach (int id in ids)
                    val += id.ToString() + ";";
                val = val.Substring(0, val.Length - 1);

                HtmlPage.Window.Invoke("CurrentBatch_Rescan", val, false);
                addScannedImagesTimer.Start();

                isScanning = true;
                addedPages.Clear();
                importingChildWindow = new ImportingChildWindow(true);
                importingChildWindow.Show();
                updateButtons();
                PagesContent.Focus();
            }
            catch (Exception e)
            {
                Cursor = null;
                App.ShowLastScanPluginError(e, true);
            }

            Cursor = null;
        }

        /// <summary>
        /// Same profile update as scannerSettingsWindowClosed, followed by the rescan with the
        /// options step skipped.
        /// </summary>
        private void rescannerSettingsWindowClosed(object sender, EventArgs e)
        {
            ScannerSettingsChildWindow window = (ScannerSettingsChildWindow)sender;
            if (window.WasComfirmed)
            {
                try
                {
                    double typesManager = (double)HtmlPage.Window.Invoke("ScanPlugin_KeepBatchType", -2);
                    double batchType = (double)HtmlPage.Window.Invoke("BatchType_KeepScanningOptions", typesManager);

                    if ((bool)HtmlPage.Window.Invoke("ScanningOptions_getDontSpecifyForBatchType", batchType) ||
                        !(bool)HtmlPage.Window.Invoke("ScanningOptions_getForbidOperatorToChangeForBatch", batchType))
                    {
                        double profile = (double)HtmlPage.Window.Invoke("ScanningOptions_KeepScanProfile", batchType);
                        if (window.ShowBeforeScanning != (bool)HtmlPage.Window.Invoke("ScanProfile_getShowOptionsBeforeScanning", profile))
                            HtmlPage.Window.Invoke("ScanProfile_setShowOptionsBeforeScanning", profile, window.ShowBeforeScanning);
                    }

                    HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
                    HtmlPage.Window.Invoke("ScanPlugin_CommitBatchTypeChanges", -2);

                    rescan(true);
                }
                catch (Exception except)
                {
                    App.ShowLastScanPluginError(except, true);
                }
            }
            PagesContent.Focus();
        }

        private void rescan()
        {
            rescan(false);
        }

        /// <summary>
        /// Replaces the selected pages from files using the same host call as rescan, but with true
        /// as the second argument, and marks the view as importing rather than scanning.
        /// </summary>
        private void reimport()
        {            
            if (isImageImporting || isScanning) return;

            List<int> ids = BatchPages.GetSelectedPageIDs();
            if (ids.Count == 0) return;

            try
            {
                HtmlPage.Window.Invoke("ScanPlugin_VerifyLicense");
            }
            catch (Exception e)
            {
                App.ShowLastScanPluginError(e, true);
            }

            string val = "";
            foreach (int id in ids)
                val += id.ToString() + ";";
            val = val.Substring(0, val.Length - 1);
            Cursor = Cursors.Wait;
            try
            {
                HtmlPage.Window.Invoke("CurrentBatch_Rescan", val, true);
                addScannedImagesTimer.Start();

                isImageImporting = true;
                addedPages.Clear();
                importingChildWindow = new ImportingChildWindow(false);
                importingChildWindow.Show();
                updateButtons();
                PagesContent.Focus();
            }
            catch (Exception e)
            {
                Cursor = null;
                App.ShowLastScanPluginError(e, true);
            }

            Cursor = null;
        }

        /// <summary>
        /// Only asks the progress window to stop. The busy flags are cleared later in
        /// OnScanComplete.
        /// </summary>
        private void stopScanning()
        {
            if (!isScanning && !isImageImporting) return;

            if (importingChildWindow != null) importingChildWindow.Stop();
        }

        // callback function
        public void OnItemAdded(int id)
        {
            try
            {
                double doc = (double)HtmlPage.Window.Invoke("CurrentBatch_KeepDocumentByID", id);
                // A negative host result means the ID is not a document, so it is tried as a page.
                if (doc >= 0)
                {
                    // document
                    int index = (int)(double)HtmlPage.Window.Invoke("Document_GetIndex", doc);
                    HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
                    addDocument(index);
                    updateDocVisIndices();                   
                    if (isScanning || isImageImporting)
                    {
                        // During scanning, new documents can bring new parameters, so the panel
                        // and the filled check are rebuilt immediately.
                        updateRegParamControls();
                        updateRegParamsFilled();
                    }
                    // Forces layout so the new item has real sizes before ensureThumbnailVisible
                    // and later hit tests measure it.
                    UpdateLayout();
                }
                else
                {
                    double page = (double)HtmlPage.Window.Invoke("CurrentBatch_KeepPageByID", id);
                    if (page >= 0)
                    {
                        int index = (int)(double)HtmlPage.Window.Invoke("Page_GetBatchIndex", page);
                        HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");

                        addPage(index);
                        // Loads the head of the queue immediately, so a newly scanned page shows
                        // its image without waiting for the timer.
                        processThumbnailLoadingQueue();
                        UpdateLayout();

                        if (isDoingUndoRedo)
                        {
                            BatchPages.SelectPage(BatchPages.Content[index], true);
                            // The first undo-restored page takes focus, or any page once focus has
                            // moved off the selection.
                            if (BatchPages.FocusedPage == null || !BatchPages.FocusedPage.IsSelected)
                            {
                                BatchPages.FocusedPage = BatchPages.Content[index];
                                ensureThumbnailVisible(BatchPages.Content[index]);
                            }
                        }
                        else
                        {
                            ensureThumbnailVisible(BatchPages.Content[index]);

                            if (isScanning || isImageImporting)
                                addedPages.Add(BatchPages.Content[index]);
                        }
                        updateTitle();
                        thumbnailLoadingTimer.Start();
                    }
                }
            }
            catch (Exception e)
            {
                App.ShowLastScanPluginError(e, true);
            }
            
            updateButtons();            
        }

        // callback function
        public void OnItemDeleting(int id)
        {
            int index = BatchPages.FindDocumentByID(id);
            if (index >= 0)
            {
                DocumentList.Children.RemoveAt(index);
                BatchPages.Documents.RemoveAt(index);
                updateDocVisIndices();
            }
            else
            {
                index = BatchPages.FindPageByID(id);
                if (index >= 0)
                {
                    if (lastImportedPageID == id)
                        lastImportedPageID = -1;
                    
                    if (ZoomControl.ZoomedPage != null && ZoomControl.ZoomedPage.ID == BatchPages.Content[index].ID)
                    {
                        ZoomControl.SetZoomedPage(null);
                        ZoomTitle.Text = "";
                        ToolTipService.SetToolTip(ZoomTitle, ZoomTitle.Text);
                    }

                    if (BatchPages.FocusedPage != null && BatchPages.FocusedPage.ID == BatchPages.Content[index].ID )
                        BatchPages.FocusedPage = null;

                    int docId = BatchPages.FindDocumentByID(BatchPages.Content[index].DocID);
                    // The position inside the document is computed before the page leaves Content,
                    // because removing it first would shift that position.
                    if (docId >= 0)
                    {                        
                        ((DocumentListItem)DocumentList.Children[docId]).PagesArea.Children.RemoveAt(
                            BatchPages.FindPageInDocumentIndex(id, BatchPages.Content[index].DocID));
                    }
                    
                    BatchPages.Content.RemoveAt(index);

                    if (!isDoingUndoRedo)
                    {
                        updatePagesExported();
                        // Later pages moved up by one, so their exported flags and names are
                        // recomputed from the removed index, except during undo or redo.
                        updatePageNames(index);
                    }

                    updateTitle();
                }
            }

            updateButtons();
        }

        // callback function
        public void OnItemChanged(int id)
        {
            // *for batch
            if (id < 0)
            {
                string batchName = (string)HtmlPage.Window.Invoke("CurrentBatch_getName");
                BatchTitle.Text = StringRes.Batch + " " + batchName;
                ToolTipService.SetToolTip(BatchTitle, batchName);

                // update registration params
                if (regParamsScroll != null)
                {
                    StackPanel mainPanel = (StackPanel)regParamsScroll.Content;
                    for (int i = 0; i < mainPanel.Children.Count; ++i)
                    {
                        if (mainPanel.Children[i] is StackPanel)
                        {
                            StackPanel itemPanel = (StackPanel)mainPanel.Children[i];
                            int docIndex = (int)itemPanel.Tag;
                            TextBlock tb = (TextBlock)itemPanel.Children.First();
                            if (docIndex >= 0)
                                tb.Text = BatchPages.Documents[docIndex].Title;
                            else
                            {
                                try
                                {
                                    tb.Text = batchName;
                                }
                                catch (Exception e)
                                {
                                    App.ShowLastScanPluginError(e, true);
                                }
                            }
                        }
                    }
                }
                return;
            }

            // *for document
            int index = BatchPages.FindDocumentByID(id);
            // A document change refreshes the name, which the zoom title shows.
            if (index >= 0)
            {                
                try
                {
                    double doc = (double)HtmlPage.Window.Invoke("CurrentBatch_KeepDocument", index);
                    BatchPages.Documents[index].Name = (string)HtmlPage.Window.Invoke("Document_getName", doc);
                }
                catch (Exception e)
                {
                    App.ShowLastScanPluginError(e, true);
                }

                updateZoomPanel();
                return;
            }

            // *for page
            index = BatchPages.FindPageByID(id);
            // A page change refreshes the modification number, rescanned flag and description, and
            // queues a new thumbnail. If the page is zoomed, the zoom control receives the updated
            // page info.
            if (index >= 0)
            {
                try
                {
                    double page = (double)HtmlPage.Window.Invoke("CurrentBatch_KeepPage", index);
                    BatchPages.Content[index].ModificationNumber = (int)(double)HtmlPage.Window.Invoke("Page_getModificationNumber", page);
                    BatchPages.Content[index].IsRescanned = isRescanBatch && BatchPages.Content[index].ServerID >= 0 
                        && BatchPages.Content[index].ModificationNumber > 0;
                }
                catch (Exception e)
                {
                    App.ShowLastScanPluginError(e, true);
                }

                updatePageDescription(index);
                thumbnailLoadingQueue.Enqueue(BatchPages.Content[index]);
                thumbnailLoadingTimer.Start();

                // update zoom panel if required
                if (ZoomControl.ZoomedPage != null && ZoomControl.ZoomedPage.ID == id)
                    ZoomControl.SetZoomedPage(BatchPages.Content[index]);

                if (isDoingUndoRedo)
                {
                    BatchPages.SelectPage(BatchPages.Content[index], true);
                    BatchPages.FocusedPage = BatchPages.Content[index];
                }
            }
        }

        // callback function
        public void OnItemMoved(int id)
        {
            // *for document
            int index = BatchPages.FindDocumentByID(id);
            if (index >= 0)
            {
                return;
            }

            // *for page
            index = BatchPages.FindPageByID(id);
            // Mirrors a page move from the host. The existing thumbnail element is removed from
            // its old document area and the PageInfo is reinserted at its new batch index with its
            // new DocID. The same element then goes into the new document's area.
            if (index >= 0)
            {
                if (lastImportedPageID == id)
                    lastImportedPageID = -1;

                try
                {
                    double page = (double)HtmlPage.Window.Invoke("CurrentBatch_KeepPageByID", id);
                    if (page >= 0)
                    {
                        int newBatchIndex = (int)(double)HtmlPage.Window.Invoke("Page_GetBatchIndex", page);
                        int newDocID = (int)(double)HtmlPage.Window.Invoke("Page_getDocumentID", page);
                        HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");

                        // move page container
                        BatchPages.PageInfo itemPage = BatchPages.Content[index];
                        int prevDocIndex = BatchPages.FindDocumentByID(itemPage.DocID);
                        // The old in-document position must be read before DocID changes and
                        // before the page leaves Content.
                        int prevPageIndex = BatchPages.FindPageInDocumentIndex(id, itemPage.DocID);
                        UIElement itemDoc = ((DocumentListItem)DocumentList.Children[prevDocIndex]).PagesArea.Children[prevPageIndex];
                        ((DocumentListItem)DocumentList.Children[prevDocIndex]).PagesArea.Children.RemoveAt(prevPageIndex);

                        // The selection is cleared while the page is out of Content and restored
                        // after it is reinserted.
                        bool isPageSelected = itemPage.IsSelected;
                        itemPage.IsSelected = false;
                        BatchPages.Content.RemoveAt(index);
                        
                        itemPage.DocID = newDocID;
                        BatchPages.Content.Insert(newBatchIndex, itemPage);
                        itemPage.IsSelected = isPageSelected;
   
                        int newDocIndex = BatchPages.FindDocumentByID(newDocID);
                        itemPage.IsContrastTitle = BatchPages.Documents[newDocIndex].IsHighlighted;
                        ((DocumentListItem)DocumentList.Children[newDocIndex]).PagesArea.Children.Insert(
                            BatchPages.FindPageInDocumentIndex(id, newDocID), itemDoc);

                        if (BatchPages.FocusedPage == null || !BatchPages.FocusedPage.IsSelected)
                        {
                            BatchPages.FocusedPage = itemPage;
                            ensureThumbnailVisible(itemPage);
                        }
                    }
                }
                catch (Exception e)
                {
                    App.ShowLastScanPluginError(e, true);
                }
            }
        }

        // callback function
        public void OnScanComplete()
        {
            if (importingChildWindow != null)
            {
                importingChildWindow.Close();
                importingChildWindow = null;
            }

            isScanning = false;
            isImageImporting = false;

            updatePagesExported();
            updateButtons();
            PagesContent.Focus();

            if (addedPages.Count > 0)
            {
                BatchPages.DeselectAll();
                foreach (BatchPages.PageInfo page in addedPages)
                    BatchPages.SelectPage(page, true);
                BatchPages.FocusedPage = addedPages.Last();
                addedPages.Clear();
                updateZoomPanel();
                updateButtons();
            }
        }

        #endregion

        #region Export

        public void ExportButton_Click(object sender, RoutedEventArgs e)
        {
            export();
        }

        /// <summary>
        /// Uploads the batch. It refuses while busy or with no pages. It commits any registration
        /// parameter still being edited and requires every required parameter to be filled. It then
        /// closes the current batch on the host, starts the upload and switches to the batch list.
        /// </summary>
        private void export()
        {
            if (isImageImporting|| isScanning || BatchPages.Content.Count == 0) return;

            try
            {
                HtmlPage.Window.Invoke("ScanPlugin_VerifyLicense");
            }
            catch (Exception e)
            {
                App.ShowLastScanPluginError(e, true);
            }            

            MainPage mainPage = (MainPage)Application.Current.RootVisual;
            if (mainPage.Thumbnails == null) return;

            if (isRegParamVisible)
            {
                // A TextBox still holding focus has not written its value yet, so its LostFocus
                // handler is run by hand before the filled check.
                object focusedElem = FocusManager.GetFocusedElement();
                if (focusedElem != null && focusedElem is TextBox)
                    regParamEdit_LostFocus(focusedElem, new RoutedEventArgs());
                updateRegParamsFilled();
            }

            if (!isRegParamsFilled)
            {
                // With required parameters missing, the panel is opened and the prompt's Closed
                // handler moves focus to the first empty required editor.
                if (!isRegParamVisible)
                    RegParamButton_Click(RegParamPanelButton, new RoutedEventArgs());

                MessageBoxChildWindow mb = new MessageBoxChildWindow(StringRes.FiilParamsPrompt, false, false);
                mb.Closed += new EventHandler(paramsPrompt_Closed);                
                mb.Show();
                return;
            }

            bool changeFormAndClearMemory = false;
            try
            {
                int id = (int)(double)HtmlPage.Window.Invoke("CurrentBatch_getID");
                HtmlPage.Window.Invoke("ScanPlugin_CloseCurrentBatch");
                // The flag is set once the batch is closed, so the view switches to the batch list
                // even if the following upload call throws.
                changeFormAndClearMemory = true;

                HtmlPage.Window.Invoke("ScanPlugin_UploadBatch", id);
                App.LastSentBatchID = id;
            }
            catch (Exception e)
            {
                App.ShowLastScanPluginError(e, true);
            }

            if (changeFormAndClearMemory)
            {
                MainPage mp = (MainPage)Application.Current.RootVisual;
                mp.ShowBatchList();
            }
        }

        /// <summary>
        /// Focuses the first enabled required editor that is empty. Only required titles are
        /// wrapped in a StackPanel with the red asterisk, so a StackPanel child marks a required
        /// parameter and the next child, j + 1, is its edit grid. An empty combo box also opens its
        /// drop-down.
        /// </summary>
        private void paramsPrompt_Closed(object sender, EventArgs e)
        {
            if (regParamsScroll != null)
            {
                StackPanel mainPanel = (StackPanel)regParamsScroll.Content;
                for (int i = 0; i < mainPanel.Children.Count; ++i)
                {
                    if (mainPanel.Children[i] is StackPanel)
                    {
                        StackPanel itemPanel = (StackPanel)mainPanel.Children[i];
                        for (int j = 0; j < itemPanel.Children.Count; ++j)
                        {
                            if (itemPanel.Children[j] is StackPanel)
                            {
                                Control control = (Control)((Grid)itemPanel.Children[j + 1]).Children[0];
                                if (control.IsEnabled)
                                {
                                    if (control is TextBox)
                                    {
                                        if (((TextBox)control).Text.Length == 0)
                                        {
                                            control.Focus();
                                            return;
                                        }
                                    }
                                    else  // (control is ComboBox)
                                    {
                                        if (((ComboBox)control).SelectedIndex < 0)
                                        {
                                            control.Focus();
                                            ((ComboBox)control).IsDropDownOpen = true;
                                            return;
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }
        #endregion

        #region Cut and Paste
        private void CutButton_Click(object sender, RoutedEventArgs e)
        {
            cut();
        }

        /// <summary>
        /// Marks the current selection as cut, replacing any earlier marks. Nothing moves until
        /// paste. Server pages are refused.
        /// </summary>
        private void cut()
        {
            if (isScanning || isImageImporting || !BatchPages.HasSelectedPages()) return;

            try
            {
                HtmlPage.Window.Invoke("ScanPlugin_VerifyLicense");
            }
            catch (Exception e)
            {
                App.ShowLastScanPluginError(e, true);
            }

            List<int> indices = BatchPages.GetSelectedPageIndices();
            if (indices.Count > 0 && hasPagesFromServer(indices))
            {
                MessageBoxChildWindow msg = new MessageBoxChildWindow(StringRes.ServerPageMovingPrompt, false, false);
                msg.Closed += new EventHandler(returnFocusOnClosed);
                msg.Show();
                return;
            }

            foreach (BatchPages.PageInfo thumb in BatchPages.Content)
                thumb.IsCutted = thumb.IsSelected;

            updateButtons();
        }

        private void PasteButton_Click(object sender, RoutedEventArgs e)
        {
            paste();
        }

        /// <summary>
        /// Moves the cut pages after the last selected page, or to the start of the first document
        /// when nothing is selected. The moved pages end up selected and focused, and the cut marks
        /// are cleared.
        /// </summary>
        private void paste()
        {
            if (isScanning || isImageImporting) return;

            List<int> indices = BatchPages.GetCuttedPageIndices();
            if (indices.Count == 0) return;

            try
            {
                HtmlPage.Window.Invoke("ScanPlugin_VerifyLicense");
            }
            catch (Exception e)
            {
                App.ShowLastScanPluginError(e, true);
            }

            List<int> selectedIndices = BatchPages.GetSelectedPageIndices();
            // With nothing selected the target index is 0. Otherwise it is one past the last
            // selected page, and insert-after is passed to needMoving.
            int targetIndex = selectedIndices.Count == 0 ? 0 : selectedIndices.Last() + 1;
            if (!needMoving(targetIndex, indices, selectedIndices.Count > 0))
                return;
            
            List<int> docPageIDs = new List<int>();
            foreach (int i in indices)
                docPageIDs.Add(BatchPages.Content[i].ID);

            // change selection
            BatchPages.SelectPage(BatchPages.Content[indices.First()]);
            for (int i = 1; i < indices.Count(); ++i)
                BatchPages.SelectPage(BatchPages.Content[indices[i]], true);
            BatchPages.FocusedPage = BatchPages.Content[indices.First()];
            BatchPages.ResetCuttedPages();
            // Chaining begins at the first document's ID or at the last selected page, and each
            // later page follows the one moved before it, keeping the cut order.
            int targetDocID = selectedIndices.Count == 0 ? BatchPages.Documents.First().ID : BatchPages.Content[selectedIndices.Last()].ID;

            // perform actual inserting
            try
            {
                HtmlPage.Window.Invoke("CurrentBatch_BeginGroupOperation");
                foreach (int pageID in docPageIDs)
                {
                    HtmlPage.Window.Invoke("CurrentBatch_MovePage", pageID, targetDocID);
                    targetDocID = pageID;
                }
                deleteEmptyDocuments();
                HtmlPage.Window.Invoke("CurrentBatch_EndGroupOperation");
            }
            catch (Exception except)
            {
                App.ShowLastScanPluginError(except, false);
            }

            updatePagesExported();
            updatePageNames();
            updateZoomPanel();
            updateButtons();
        }

        /// <summary>
        /// Tells whether moving the pages in indices to target would change anything. Any gap or
        /// document change inside indices means a move is needed. For a block at 3..5 in one
        /// document, a target of 4 returns false. Inserting after page 2 returns false when page 2
        /// shares the block's document, and true when it belongs to the previous one. Inserting
        /// before page 6 returns true only when page 6 starts another document.
        /// </summary>
        private bool needMoving(int target, List<int> indices, bool dragTargetInsertAfter)
        {
            for (int i = 0; i < indices.Count - 1; ++i)
                if (indices[i] + 1 != indices[i + 1] || BatchPages.Content[indices[i]].DocID != BatchPages.Content[indices[i + 1]].DocID)
                    return true;
            if (target >= indices.First() && target <= indices.Last() + 1
                && (target != indices.First() || !dragTargetInsertAfter || BatchPages.Content[target - 1].DocID == BatchPages.Content[indices.First()].DocID))
                return target == indices.Last() + 1 && !dragTargetInsertAfter && BatchPages.Content[target].DocID != BatchPages.Content[indices.Last()].DocID;
            return true;
        }
        #endregion

        #region Rotation Section

        private void Rotate90Button_Click(object sender, RoutedEventArgs e)
        {
            rotateSelectedPages(90);
        }

        private void Rotate180Button_Click(object sender, RoutedEventArgs e)
        {
            rotateSelectedPages(180);
        }

        private void Rotate270Button_Click(object sender, RoutedEventArgs e)
        {
            rotateSelectedPages(-90);
        }

        /// <summary>
        /// The angle arrives as object because the context menu passes it as a command argument. It
        /// is cast to int for the progress window.
        /// </summary>
        private void rotateSelectedPages(object angle)
        {
            if (isScanning || isImageImporting) return;

            List<int> indices = BatchPages.GetSelectedPageIndices();
            if (indices.Count == 0) return;

            try
            {
                HtmlPage.Window.Invoke("ScanPlugin_VerifyLicense");
            }
            catch (Exception e)
            {
                App.ShowLastScanPluginError(e, true);
            }
            try
            {
                // The group operation opened here stays open while the progress window rotates the
                // pages. pageProcessProgressChildWindowClosed closes it and resets the cursor.
                HtmlPage.Window.Invoke("CurrentBatch_BeginGroupOperation");
            }
            catch (Exception e)
            {
                App.ShowLastScanPluginError(e, false);
            }

            Cursor = Cursors.Wait;

            PageProcessProgressChildWindow rotationWindow = new PageProcessProgressChildWindow(BatchPages.GetSelectedPageIDs(), (int)angle);
            rotationWindow.Closed += new EventHandler(pageProcessProgressChildWindowClosed);
            rotationWindow.Closed += new EventHandler(returnFocusOnClosed);
            rotationWindow.Show();
        }

        /// <summary>
        /// Rotation changes page content, so the exported flags of every page are recomputed before
        /// the group operation is closed.
        /// </summary>
        private void pageProcessProgressChildWindowClosed(object sender, EventArgs e)
        {
            updatePagesExported(0);
            Cursor = null;
            try
            {
                HtmlPage.Window.Invoke("CurrentBatch_EndGroupOperation");
            }
            catch (Exception except)
            {
                App.ShowLastScanPluginError(except, false);
            }
            updateButtons();
        }      

        #endregion

        #region Common

        /// <summary>
        /// Dialogs take the focus. Giving it back to the list lets keyboard shortcuts work again
        /// after they close.
        /// </summary>
        private void returnFocusOnClosed(object sender, EventArgs e)
        {
            PagesContent.Focus();
        }

        #endregion

        #region Regisration Params
        /// <summary>
        /// Toggles the registration panel. Opening saves the plain widths, applies the panel widths
        /// and adds two columns: index 3, auto-sized, for a new splitter, and index 4, at least 150
        /// px, for the panel. Closing saves the panel widths, removes the last two children and
        /// columns, and restores the plain widths. Both paths save the widths.
        /// </summary>
        public void RegParamButton_Click(object sender, RoutedEventArgs e)
        {
            if (isRegParamVisible)
            {
                RegParamPanelButton.BorderThickness = new Thickness(0);

                firstColumnWidthWithRegParams = ContentGrid.ColumnDefinitions.First().Width;
                secondColumnWidthWithRegParams = ContentGrid.ColumnDefinitions[2].Width;
                thirdColumnWidth = ContentGrid.ColumnDefinitions.Last().Width;
                // The splitter and the scroll viewer are the last two children added when the
                // panel opened, so removing the last child twice takes both away.
                ContentGrid.Children.Remove(ContentGrid.Children.Last());
                ContentGrid.Children.Remove(ContentGrid.Children.Last());
                ContentGrid.ColumnDefinitions.Remove(ContentGrid.ColumnDefinitions.Last());
                ContentGrid.ColumnDefinitions.Remove(ContentGrid.ColumnDefinitions.Last());

                ContentGrid.ColumnDefinitions.First().Width = firstColumnWidth;
                ContentGrid.ColumnDefinitions[2].Width = secondColumnWidth;
               
                ContentGrid.Children.Remove(regParamsScroll);
                regParamsScroll = null;

                isRegParamVisible = false;

                Focus();
            }
            else
            {
                RegParamPanelButton.BorderThickness = new Thickness(1);

                firstColumnWidth = ContentGrid.ColumnDefinitions.First().Width;
                secondColumnWidth = ContentGrid.ColumnDefinitions[2].Width;

                ContentGrid.ColumnDefinitions.First().Width = firstColumnWidthWithRegParams;
                ContentGrid.ColumnDefinitions[2].Width = secondColumnWidthWithRegParams;                
                ContentGrid.ColumnDefinitions.Add(new ColumnDefinition());
                ContentGrid.ColumnDefinitions.Last().Width = GridLength.Auto;
                ContentGrid.ColumnDefinitions.Add(new ColumnDefinition());
                ContentGrid.ColumnDefinitions.Last().Width = thirdColumnWidth;
                ContentGrid.ColumnDefinitions.Last().MinWidth = 150;
                GridSplitter gs = new GridSplitter();
                gs.Style = (Style)Resources["VerticalSplitterStyle"];
                gs.LostMouseCapture += new MouseEventHandler(GridSplitter_LostMouseCapture);
                ContentGrid.Children.Add(gs);
                Grid.SetColumn(gs, 3);

                regParamsScroll = new ScrollViewer();
                regParamsScroll.IsTabStop = false;
                regParamsScroll.VerticalScrollBarVisibility = ScrollBarVisibility.Auto;
                regParamsScroll.Background = new SolidColorBrush(Colors.Transparent);
                regParamsScroll.BorderThickness = new Thickness(0);
                regParamsScroll.Padding = new Thickness(0);
                ContentGrid.Children.Add(regParamsScroll);
                Grid.SetColumn(regParamsScroll, 4);

                updateRegParamControls();
                
                isRegParamVisible = true;
            }
            storeColumnWidth();
        }

        /// <summary>
        /// Rebuilds the panel from scratch. The batch section (docIndex -1) comes first, followed
        /// by each explicit document in list order. Sections with no parameters are skipped. When
        /// any parameter exists, the first editor receives focus after layout.
        /// </summary>
        private void updateRegParamControls()
        {
            if (regParamsScroll != null)
            {
                regParamsScroll.Content = null;

                StackPanel mainPanel = new StackPanel();
                mainPanel.Orientation = Orientation.Vertical;
                regParamsScroll.Content = mainPanel;
                mainPanel.Background = new SolidColorBrush(Colors.Transparent);
                mainPanel.MouseLeftButtonDown += new MouseButtonEventHandler(paramsPanel_MouseLeftButtonDown);

                int numRegParams = addBatchItemRegParams(mainPanel, -1);
                for (int i = 0; i < BatchPages.Documents.Count; ++i)
                    if (BatchPages.Documents[i].IsExplicit)
                        numRegParams += addBatchItemRegParams(mainPanel, i); // visible document index in increasing order
                if (numRegParams > 0)
                {
                    UpdateLayout();
                    // IsTabStop property not working for TextBox (SL) so needed select control directly
                    ((Control)((Grid)((StackPanel)mainPanel.Children[0]).Children[2]).Children[0]).Focus();
                }
            }
        }

        private void paramsPanel_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            // Workaround for reseting tool tip when leaving the Reg params panel without entering into a grid control
            e.Handled = true;
        }
        /// <summary>
        /// Builds one section for the batch (docIndex below 0) or one document. It adds a separator
        /// line when earlier sections exist, then a header with the batch name or document title.
        /// Below that come title and edit-grid pairs, required ones first with a red asterisk and
        /// optional ones after, each group sorted by RegParamBlockComparer. It returns the
        /// parameter count, which is 0 when the host reports none or a call fails before the count
        /// is read.
        /// </summary>
        private int addBatchItemRegParams(StackPanel parentPanel, int docIndex)
        {
            int numRegParams = 0;
            try
            {
                double regParams = -1.0D;
                string procName = "";
                if (docIndex < 0)
                {
                    procName = (string)HtmlPage.Window.Invoke("CurrentBatch_getName");
                    regParams = (double)HtmlPage.Window.Invoke("CurrentBatch_KeepRegParams");
                }
                else
                {
                    double doc = (double)HtmlPage.Window.Invoke("CurrentBatch_KeepDocument", docIndex);
                    procName = BatchPages.Documents[docIndex].Title;
                    regParams = (double)HtmlPage.Window.Invoke("Document_KeepRegParams", doc);
                }
                numRegParams = (int)(double)HtmlPage.Window.Invoke("RegistrationParameters_getCount", regParams);
                if (numRegParams == 0)
                    return 0;

                if (parentPanel.Children.Count > 0)
                {
                    Line line = new Line();
                    line.X1 = 0;
                    line.X2 = 1;
                    line.Y1 = 0;
                    line.Y2 = 0;
                    line.Margin = new Thickness(5, 0, 5, 0);
                    line.StrokeThickness = 1;
                    line.Stretch = Stretch.Fill;
                    line.Stroke = new SolidColorBrush(Color.FromArgb(0xFF, 0x2D, 0x51, 0x84));
                    parentPanel.Children.Add(line);
                }

                StackPanel paramsPanel = new StackPanel();
                paramsPanel.Tag = docIndex;
                paramsPanel.Orientation = Orientation.Vertical;
                paramsPanel.Margin = new Thickness(5, 3, 5, 10);
                parentPanel.Children.Add(paramsPanel);
                TextBlock proc = new TextBlock();
                proc.Foreground = new SolidColorBrush(Colors.White);
                proc.FontSize = 14;
                proc.Margin = new Thickness(5, 5, 5, 0);
                proc.Text = procName;
                paramsPanel.Children.Add(proc);

                List<RegParamBlock> requiredParams = new List<RegParamBlock>();
                List<RegParamBlock> optionalParams = new List<RegParamBlock>();

                for (int i = 0; i < numRegParams; ++i)
                {
                    double param = (double)HtmlPage.Window.Invoke("RegistrationParameters_KeepItem", regParams, i);

                    string name = (string)HtmlPage.Window.Invoke("RegistrationParameter_getName", param);
                    bool isRequired = (bool)HtmlPage.Window.Invoke("RegistrationParameter_getIsRequired", param);
                    bool isReadOnly = (bool)HtmlPage.Window.Invoke("RegistrationParameter_getIsReadOnly", param);
                    string curValue = (string)HtmlPage.Window.Invoke("RegistrationParameter_getValue", param);
                    double valueCount = (double)HtmlPage.Window.Invoke("RegistrationParameter_getListValueCount", param);
                    List<string> items = new List<string>();
                    for (int j = 0; j < valueCount; ++j)
                        items.Add((string)HtmlPage.Window.Invoke("RegistrationParameter_GetListValueItem", param, j));

                    // A colon is appended to every title. RegParamBlockComparer removes the last
                    // character again before comparing.
                    name += ":";
                    TextBlock title = new TextBlock();
                    title.Foreground = new SolidColorBrush(Colors.White);
                    title.FontSize = 12;
                    if (!isRequired)
                        title.Margin = new Thickness(10, 5, 10, 0);
                    title.Text = name;

                    Grid editGrid = new Grid();
                    if (items.Count > 0)
                    {
                        ComboBox combo = new ComboBox();
                        combo.FontSize = 12;
                        combo.Margin = new Thickness(10, 0, 10, 0);
                        // See regParamIndexDenom for how this Tag is packed and decoded.
                        combo.Tag = i + regParamIndexDenom * (docIndex + 1);
                        combo.IsEnabled = !isReadOnly;
                        // A current value that is not among the list items leaves SelectedIndex at
                        // -1, so the combo shows empty.
                        int selIndex = -1;
                        for (int j = 0; j < items.Count; ++j)
                        {
                            combo.Items.Add(items[j]);
                            if (curValue == items[j])
                                selIndex = j;
                        }
                        combo.SelectedIndex = selIndex;
                        // SelectionChanged is attached after the initial selection is set, so
                        // building the panel does not write values back to the host.
                        combo.GotFocus += new RoutedEventHandler(regParamEdit_GotFocus);
                        combo.SelectionChanged += new SelectionChangedEventHandler(regParamCombo_SelectionChanged);
                        combo.KeyDown += new KeyEventHandler(regParamEdit_KeyDown);
                        editGrid.Children.Add(combo);
                    }
                    else
                    {
                        TextBox textBox = new TextBox();
                        textBox.Text = curValue;
                        textBox.MaxLength = 255;
                        textBox.FontSize = 12;
                        textBox.Margin = new Thickness(10, 0, 10, 0);
                        textBox.Padding = new Thickness(2, 0, 2, 0);
                        textBox.Tag = i + regParamIndexDenom * (docIndex + 1);
                        textBox.IsEnabled = !isReadOnly;
                        textBox.GotFocus += new RoutedEventHandler(regParamEdit_GotFocus);
                        textBox.LostFocus += new RoutedEventHandler(regParamEdit_LostFocus);
                        textBox.KeyDown += new KeyEventHandler(regParamEdit_KeyDown);
                        editGrid.Children.Add(textBox);
                    }

                    Rectangle editGridEmptyBorder = new Rectangle();
                    editGridEmptyBorder.Margin = new Thickness(10, 0, 10, 0);
                    editGrid.Children.Add(editGridEmptyBorder);

                    // Section layout is header, then pairs of title and edit grid.
                    // regParamEdit_KeyDown steps by 2 and paramsPrompt_Closed reads j + 1 on that
                    // basis.
                    if (isRequired)
                        requiredParams.Add(new RegParamBlock(title, editGrid));
                    else
                        optionalParams.Add(new RegParamBlock(title, editGrid));
                }

                RegParamBlockComparer cmp = new RegParamBlockComparer();
                requiredParams.Sort(cmp);
                foreach (RegParamBlock block in requiredParams)
                {
                    StackPanel titlePanel = new StackPanel();
                    titlePanel.Margin = new Thickness(10, 5, 10, -3);
                    titlePanel.Orientation = Orientation.Horizontal;
                    TextBlock asterisk = new TextBlock();
                    asterisk.FontSize = 14;
                    asterisk.Text = "*";
                    asterisk.Foreground = new SolidColorBrush(Colors.Red);
                    titlePanel.Children.Add(asterisk);
                    titlePanel.Children.Add(block.Title);

                    paramsPanel.Children.Add(titlePanel);
                    paramsPanel.Children.Add(block.EditGrid);
                }

                optionalParams.Sort(cmp);
                foreach (RegParamBlock block in optionalParams)
                {
                    paramsPanel.Children.Add(block.Title);
                    paramsPanel.Children.Add(block.EditGrid);
                }
            }
            catch (Exception e)
            {
                App.ShowLastScanPluginError(e, true);
            }

            return numRegParams;
        }

        /// <summary>
        /// Pairs a parameter's title with its edit grid so both can be sorted together.
        /// </summary>
        class RegParamBlock
        {
            public RegParamBlock(TextBlock title, Grid editGrid)
            {
                Title = title;
                EditGrid = editGrid;
            }

            public TextBlock Title { get; set; }

            public Grid EditGrid { get; set; }
        }

        /// <summary>
        /// Natural order of parameter titles, with the trailing colon removed. Each title is split
        /// into digit and non-digit runs. Digit runs that fit in an int compare as numbers; other
        /// runs compare as strings. If all shared runs match, the title with fewer runs sorts
        /// first.
        /// </summary>
        class RegParamBlockComparer : IComparer<RegParamBlock>
        {
            public int Compare(RegParamBlock x, RegParamBlock y)
            {
                // behavior changed from VB7 to VB8 in the VB-function StrComp(..., vbTextCompare) for comparison of control char and the letters case insensitive
                // to keep names like Name13 and Name14 in increasing order

                if (x.Title.Text == y.Title.Text) // string equality case
                    return 0;

                // "Name13:" becomes ["Name", "13"] and "Name2:" becomes ["Name", "2"]. 13 > 2 puts
                // Name2 first, where plain string comparison would put Name13 first.
                List<string> xTokens = new List<string>(from txt in Regex.Split(x.Title.Text.Substring(0, x.Title.Text.Length - 1), @"([0-9]+)")
                        where !string.IsNullOrEmpty(txt)
                        select txt);
                List<string> yTokens = new List<string>(from txt in Regex.Split(y.Title.Text.Substring(0, y.Title.Text.Length - 1), @"([0-9]+)")
                        where !string.IsNullOrEmpty(txt)
                        select txt);
                for (int i = 0; i < xTokens.Count && i < yTokens.Count; ++i)
                {
                    if (xTokens[i] != yTokens[i])
                    {
                        if (isDigit(xTokens[i][0]) && isDigit(yTokens[i][0]))
                        {
                            int xi = 0, yi = 0;
                            // Digit runs too long for an int fall back to the string comparison
                            // below.
                            if (Int32.TryParse(xTokens[i], out xi) && Int32.TryParse(yTokens[i], out yi))
                                return xi.CompareTo(yi);
                        }
                        return xTokens[i].CompareTo(yTokens[i]);
                    }
                }

                return xTokens.Count.CompareTo(yTokens.Count);
            }

            private bool isDigit(char c)
            {
                return c >= '0' && c <= '9';
            }
        }

        /// <summary>
        /// Writes a changed combo value to the host. The write happens only when the value differs
        /// from the stored one, inside one group operation that first records the batch or document
        /// properties with CurrentBatch_KeepPropertiesForUndo. A batch-level change also updates
        /// the batch name from its parameters. An empty selection writes an empty string.
        /// </summary>
        private void regParamCombo_SelectionChanged(object sender, SelectionChangedEventArgs e)
        {
            if (((MainPage)Application.Current.RootVisual).Thumbnails == null) return;

            ComboBox comboRegWord = (ComboBox)sender;
            
            int data = (int)comboRegWord.Tag;
            int docIndex = data / regParamIndexDenom - 1;
            int regParamIndex = data % regParamIndexDenom;

            try
            {
                double regParams = -1.0D;
                if (docIndex < 0)
                {
                    regParams = (double)HtmlPage.Window.Invoke("CurrentBatch_KeepRegParams");
                }
                else
                {
                    double doc = (double)HtmlPage.Window.Invoke("CurrentBatch_KeepDocument", docIndex);
                    regParams = (double)HtmlPage.Window.Invoke("Document_KeepRegParams", doc);
                }
                double param = (double)HtmlPage.Window.Invoke("RegistrationParameters_KeepItem", regParams, regParamIndex);
                string value = comboRegWord.SelectedIndex < 0 ? "" : (string)comboRegWord.SelectedValue;
                if (value != (string)HtmlPage.Window.Invoke("RegistrationParameter_getValue", param))
                {
                    HtmlPage.Window.Invoke("CurrentBatch_BeginGroupOperation");
                    HtmlPage.Window.Invoke("CurrentBatch_KeepPropertiesForUndo", docIndex < 0 ? -1 : BatchPages.Documents[docIndex].ID, true);
                    HtmlPage.Window.Invoke("RegistrationParameter_setValue", param, value);
                    if (docIndex < 0)
                        HtmlPage.Window.Invoke("CurrentBatch_UpdateNameByParams");
                    HtmlPage.Window.Invoke("CurrentBatch_EndGroupOperation");
                }
                
                HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
            }
            catch (Exception except)
            {
                App.ShowLastScanPluginError(except, true);
            }
            updateRegParamsFilled();
            updateButtons();
        }

        /// <summary>
        /// Scrolls the panel so the focused editor and a title-height strip above it stay in view,
        /// with a 5 px margin at the top and bottom.
        /// </summary>
        private void regParamEdit_GotFocus(object sender, RoutedEventArgs e)
        {
            if (((MainPage)Application.Current.RootVisual).Thumbnails == null) return;

            FrameworkElement focusedEdit = (FrameworkElement)sender;
            Grid editGrid = (Grid)focusedEdit.Parent;
            StackPanel itemPanel = (StackPanel)editGrid.Parent;
            StackPanel mainPanel = (StackPanel)itemPanel.Parent;
            ScrollViewer scroll = (ScrollViewer)mainPanel.Parent;
            if (scroll == null)
                return;

            double titleHeight = ((FrameworkElement)itemPanel.Children[1]).ActualHeight;
            Rect focusedRect = new Rect(0, -titleHeight, focusedEdit.ActualWidth, focusedEdit.ActualHeight + titleHeight);
            GeneralTransform gt = focusedEdit.TransformToVisual(scroll);
            focusedRect = gt.TransformBounds(focusedRect);
            if (focusedRect.Top < 5)
                scroll.ScrollToVerticalOffset(scroll.VerticalOffset + focusedRect.Top - 5);
            else if (focusedRect.Bottom > ScrollDocumentContainer.ActualHeight - 5)
                scroll.ScrollToVerticalOffset(scroll.VerticalOffset + focusedRect.Bottom - scroll.ActualHeight + 5);
        }

        /// <summary>
        /// Same write-back as regParamCombo_SelectionChanged, for text editors, taking the value
        /// when focus leaves. Export calls it by hand for an editor that still has focus.
        /// </summary>
        private void regParamEdit_LostFocus(object sender, RoutedEventArgs e)
        {
            if (((MainPage)Application.Current.RootVisual).Thumbnails == null) return;

            TextBox textRegParam = (TextBox)sender;
            int data = (int)textRegParam.Tag;
            int docIndex = data / regParamIndexDenom - 1;
            int regParamIndex = data % regParamIndexDenom;
            
            try
            {
                double regParams = -1.0D;
                if (docIndex < 0)
                {
                    regParams = (double)HtmlPage.Window.Invoke("CurrentBatch_KeepRegParams");
                }
                else
                {
                    double doc = (double)HtmlPage.Window.Invoke("CurrentBatch_KeepDocument", docIndex);
                    regParams = (double)HtmlPage.Window.Invoke("Document_KeepRegParams", doc);
                }
                double param = (double)HtmlPage.Window.Invoke("RegistrationParameters_KeepItem", regParams, regParamIndex);
                string value = textRegParam.Text;
                if (value != (string)HtmlPage.Window.Invoke("RegistrationParameter_getValue", param))
                {
                    HtmlPage.Window.Invoke("CurrentBatch_BeginGroupOperation");
                    HtmlPage.Window.Invoke("CurrentBatch_KeepPropertiesForUndo", docIndex < 0 ? -1 : BatchPages.Documents[docIndex].ID, true);
                    HtmlPage.Window.Invoke("RegistrationParameter_setValue", param, value);
                    if (docIndex < 0)
                        HtmlPage.Window.Invoke("CurrentBatch_UpdateNameByParams");
                    HtmlPage.Window.Invoke("CurrentBatch_EndGroupOperation");
                }

                HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");                
            }
            catch (Exception except)
            {
                App.ShowLastScanPluginError(except, true);
            }
            updateRegParamsFilled();
            updateButtons();
        }

        /// <summary>
        /// Enter moves focus to the next enabled editor. Within a section it steps two children at
        /// a time over title and edit-grid pairs. At the section end it jumps two children in the
        /// outer panel to skip the separator line and continues at child 2 of the next section.
        /// Past the last editor nothing happens.
        /// </summary>
        private void regParamEdit_KeyDown(object sender, KeyEventArgs e)
        {
            if (((MainPage)Application.Current.RootVisual).Thumbnails == null) return;

            if (e.Key == Key.Enter)
            {
                FrameworkElement focusedEdit = (FrameworkElement)sender;
                Grid curGrid = (Grid)focusedEdit.Parent;
                StackPanel mainPanel = (StackPanel)curGrid.Parent;

                int curGridIndex = mainPanel.Children.IndexOf(curGrid);
                int nextChildIndex = curGridIndex + 2;

                // search the next grid
                while (true)
                {
                    // search the control that is enabled        
                    if (nextChildIndex < mainPanel.Children.Count)
                    {
                        Control control = (Control)((Grid)mainPanel.Children[nextChildIndex]).Children[0];
                        if (control.IsEnabled)
                        {
                            control.Focus();
                            break;
                        }
                    }
                    else // (nextChildIndex == mainPanel.Children.Count)
                    {
                        // move up to the list item                        
                        StackPanel panel = (StackPanel)mainPanel.Parent;
                        int mainPanelIndex = panel.Children.IndexOf(mainPanel);

                        if ((mainPanelIndex + 2) < panel.Children.Count)
                        {
                            mainPanel = (StackPanel)panel.Children[mainPanelIndex + 2];
                            nextChildIndex = 2;
                            continue;
                        }
                        else
                            break;
                    }
                    nextChildIndex += 2;
                }

                e.Handled = true;
            }
        }

        // to update Export button availability
        private void updateRegParamsFilled(int docIndex = -1)
        {
            isRegParamsFilled = true;

            try
            {
                double regParams = -1;
                if (docIndex < 0)
                {
                    regParams = (double)HtmlPage.Window.Invoke("CurrentBatch_KeepRegParams");
                }
                else
                {
                    double doc = (double)HtmlPage.Window.Invoke("CurrentBatch_KeepDocument", docIndex);
                    regParams = (double)HtmlPage.Window.Invoke("Document_KeepRegParams", doc);
                }

                int numRegParams = (int)(double)HtmlPage.Window.Invoke("RegistrationParameters_getCount", regParams);
                for (int i = 0; i < numRegParams; ++i)
                {
                    double param = (double)HtmlPage.Window.Invoke("RegistrationParameters_KeepItem", regParams, i);
                    bool isRequired = (bool)HtmlPage.Window.Invoke("RegistrationParameter_getIsRequired", param);
                    if (isRequired)
                    {
                        string curValue = (string)HtmlPage.Window.Invoke("RegistrationParameter_getValue", param);
                        if (string.IsNullOrEmpty(curValue))
                        {
                            isRegParamsFilled = false;
                            break;
                        }
                    }
                }
                HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");                
            }
            catch (Exception except)
            {
                App.ShowLastScanPluginError(except, true);
            }            

            if (isRegParamsFilled && docIndex == -1)
                for (int i = 0; i < BatchPages.Documents.Count; ++i)
                    if (BatchPages.Documents[i].IsExplicit)
                    {
                        updateRegParamsFilled(i);
                        if (!isRegParamsFilled) break;
                    }
        }
        #endregion

        #region Zoom Panel

        /// <summary>
        /// Toggles column 2 between zero and its remembered width. The width is remembered
        /// separately for the layouts with and without the registration panel, so reopening
        /// restores the width that layout last had.
        /// </summary>
        private void ZoomPanelButton_Click(object sender, RoutedEventArgs e)
        {
            if (ContentGrid.ColumnDefinitions[2].Width.Value == 0.0)
            {
                if (isRegParamVisible)
                    secondColumnWidthWithRegParams = secondNotZeroColumnWidthWithRegParams;
                else
                    secondColumnWidth = secondNotZeroColumnWidth;

                ContentGrid.ColumnDefinitions[2].Width = isRegParamVisible ? secondNotZeroColumnWidthWithRegParams : secondNotZeroColumnWidth;
            }
            else
            {
                if (isRegParamVisible)
                {
                    secondNotZeroColumnWidthWithRegParams = ContentGrid.ColumnDefinitions[2].Width;
                    secondColumnWidthWithRegParams = new GridLength(0, GridUnitType.Star);
                }
                else
                {
                    secondNotZeroColumnWidth = ContentGrid.ColumnDefinitions[2].Width;
                    secondColumnWidth = new GridLength(0, GridUnitType.Star);
                }
                ContentGrid.ColumnDefinitions[2].Width = new GridLength(0, GridUnitType.Star);
            }
            storeColumnWidth();
        }

        /// <summary>
        /// Resizing the zoom column refreshes the panel, which clears the zoomed page once it is
        /// narrower than minZoomPanelWidth.
        /// </summary>
        private void ZoomControl_SizeChanged(object sender, SizeChangedEventArgs e)
        {
            updateZoomPanel();
        }

        #endregion

        #region Undo/Redo Section

        private void UndoButton_Click(object sender, RoutedEventArgs e)
        {
            undo();
        }

        private void RedoButton_Click(object sender, RoutedEventArgs e)
        {
            redo();
        }

        /// <summary>
        /// Undoes one host step. The selection is cleared first so that the callbacks, running with
        /// isDoingUndoRedo set, select exactly the pages the undo touches. The panels, exported
        /// flags, names and zoom are then refreshed once.
        /// </summary>
        private void undo()
        {
            if (isScanning || isImageImporting) return;

            try
            {
                HtmlPage.Window.Invoke("ScanPlugin_VerifyLicense");
            }
            catch (Exception e)
            {
                App.ShowLastScanPluginError(e, true);
            }

            try
            {
                if ((bool)HtmlPage.Window.Invoke("CurrentBatch_CanUndo"))
                {
                    BatchPages.DeselectAll();
                    isDoingUndoRedo = true;
                    HtmlPage.Window.Invoke("CurrentBatch_Undo");
                    isDoingUndoRedo = false;

                    updateRegParamControls();
                    updateRegParamsFilled();
                    updatePagesExported();
                    updatePageNames();
                    updateZoomPanel();
                }
            }
            catch (Exception e)
            {
                App.ShowLastScanPluginError(e, false);
            }

            updateButtons();
        }

        /// <summary>
        /// Same sequence as undo, for redo.
        /// </summary>
        private void redo()
        {
            if (isScanning || isImageImporting) return;
            
            try
            {
                HtmlPage.Window.Invoke("ScanPlugin_VerifyLicense");
            }
            catch (Exception e)
            {
                App.ShowLastScanPluginError(e, true);
            }

            try
            {
                if ((bool)HtmlPage.Window.Invoke("CurrentBatch_CanRedo"))
                {
                    BatchPages.DeselectAll();
                    isDoingUndoRedo = true;
                    HtmlPage.Window.Invoke("CurrentBatch_Redo");
                    isDoingUndoRedo = false;

                    updateRegParamControls();
                    updateRegParamsFilled();
                    updatePagesExported();
                    updatePageNames();
                    updateZoomPanel();
                }
            }
            catch (Exception e)
            {
                App.ShowLastScanPluginError(e, false);
            }

            updateButtons();
        }

        #endregion

        #region Properties button

        private void PropertiesButton_Click(object sender, RoutedEventArgs e)
        {
            showPageProperties();
        }

        /// <summary>
        /// Shows properties of the first selected page. Its description is loaded first if needed,
        /// since the window reads values such as ColorMode from the page info.
        /// </summary>
        private void showPageProperties()
        {
            List<int> indices = BatchPages.GetSelectedPageIndices();
            if (indices.Count == 0) return;

            // initialize thumbnail, important for ColorMode
            if (!BatchPages.Content[indices[0]].DescriptionInitialized)
                updatePageDescription(indices[0]);

            PagePropertiesChildWindow propPage = new PagePropertiesChildWindow(indices[0]);
            propPage.Closed += new EventHandler(returnFocusOnClosed);            
            propPage.Show();
        }

        private void DocPropertiesButton_Click(object sender, RoutedEventArgs e)
        {
            showDocProperties();
        }

        /// <summary>
        /// Shows properties of the first selected document. On close, the registration panel and
        /// the filled check are rebuilt, since the dialog can change parameters.
        /// </summary>
        private void showDocProperties()
        {
            List<int> indices = BatchPages.GetSelectedDocumentIndices();
            if (indices.Count == 0) return;

            DocumentPropertiesChildWindow dlg = new DocumentPropertiesChildWindow(indices[0]);
            dlg.Closed += new EventHandler(PropertiesChildWindow_Closed);
            dlg.Closed += new EventHandler(returnFocusOnClosed);
            dlg.Show();
        }

        public void PropertiesChildWindow_Closed(object sender, EventArgs e)
        {
            updateRegParamControls();
            updateRegParamsFilled();
            updateButtons();
        }
        #endregion

        /// <summary>
        /// Records the widths after a splitter drag into the set that matches the current layout,
        /// then saves them.
        /// </summary>
        private void GridSplitter_LostMouseCapture(object sender, MouseEventArgs e)
        {
            if (isRegParamVisible)
            {
                firstColumnWidthWithRegParams = ContentGrid.ColumnDefinitions.First().Width;
                secondColumnWidthWithRegParams = ContentGrid.ColumnDefinitions[2].Width;
                thirdColumnWidth = ContentGrid.ColumnDefinitions.Last().Width;
            }
            else
            {
                firstColumnWidth = ContentGrid.ColumnDefinitions.First().Width;
                secondColumnWidth = ContentGrid.ColumnDefinitions[2].Width;
            }
            storeColumnWidth();
        }

        /// <summary>
        /// Writes the seven widths on one line, separated by ';', in the order restoreColumnWidth
        /// reads them back. Any storage error is ignored, so the widths simply are not saved.
        /// </summary>
        private void storeColumnWidth()
        {
            try
            {
                string str = String.Join(";", firstColumnWidth, secondColumnWidth, secondNotZeroColumnWidth, firstColumnWidthWithRegParams, secondColumnWidthWithRegParams, secondNotZeroColumnWidthWithRegParams, thirdColumnWidth);
                using (IsolatedStorageFile isoFile = IsolatedStorageFile.GetUserStoreForSite())
                {
                    using (IsolatedStorageFileStream isoStream = isoFile.OpenFile(columnWidthsFileName, FileMode.Create, FileAccess.Write))
                    {
                        using (StreamWriter writer = new StreamWriter(isoStream))
                            writer.WriteLine(str);
                    }
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Reads the saved line and applies it only when it has exactly seven fields. A missing
        /// file, a bad value or any other error leaves the defaults in place, because the exception
        /// is swallowed and the fields are assigned only after a successful parse.
        /// </summary>
        private void restoreColumnWidth()
        {
            try
            {
                using (IsolatedStorageFile isoFile = IsolatedStorageFile.GetUserStoreForSite())
                {
                    if (isoFile.FileExists(columnWidthsFileName))
                        using (IsolatedStorageFileStream isoStream = isoFile.OpenFile(columnWidthsFileName, FileMode.Open))
                        {
                            using (StreamReader reader = new StreamReader(isoStream))
                            {
                                string str = reader.ReadLine();
                                reader.Close();

                                string[] columnWidth = str.Split(';');
                                if (columnWidth.Length == 7)
                                {
                                    firstColumnWidth = GenerateGridLengthFromString(columnWidth[0]);
                                    secondColumnWidth = GenerateGridLengthFromString(columnWidth[1]);
                                    secondNotZeroColumnWidth = GenerateGridLengthFromString(columnWidth[2]);
                                    firstColumnWidthWithRegParams = GenerateGridLengthFromString(columnWidth[3]);
                                    secondColumnWidthWithRegParams = GenerateGridLengthFromString(columnWidth[4]);
                                    secondNotZeroColumnWidthWithRegParams = GenerateGridLengthFromString(columnWidth[5]);
                                    thirdColumnWidth = GenerateGridLengthFromString(columnWidth[6]);
                                }
                            }
                        }
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Parses the forms GridLength writes: "Auto" becomes auto, a trailing '*' gives a star
        /// length, and anything else is pixels. "2.5*" gives star 2.5, and "250" gives 250 pixels.
        /// An empty string throws.
        /// </summary>
        public static GridLength GenerateGridLengthFromString(string str)
        {
            if (string.IsNullOrEmpty(str))
                throw new ArgumentException();
            else if (str == GridLength.Auto.ToString())
                return GridLength.Auto;

            GridUnitType type = GridUnitType.Pixel;
            if (str.Last() == '*')
            {
                type = GridUnitType.Star;
                str = str.Substring(0, str.Length - 1);
            }

            return new GridLength(double.Parse(str), type);
        }

        /// <summary>
        /// Opens the zoom menu, but only when a page is zoomed. It lists best fit, which passes
        /// -1.0 to SetScale, and each predefined scale. The entry matching GetScale is checked,
        /// followed by page properties.
        /// </summary>
        private void ZoomControl_MouseRightButtonDown(object sender, MouseButtonEventArgs e)
        {
            ResetMouseOperations();
            PagesContent.Focus();

            if (ZoomControl.ZoomedPage != null)
            {
                // Show Popup Menu
                PagesContent.Focus();
                if (contextPopup == null)
                {
                    contextPopup = new PopupMenu(true);
                    contextPopup.Popup.Closed += new EventHandler(contextPopup_Closed);
                    contextPopup.AddCommandWithCheck(StringRes.TipZoomBestFit, ZoomControl.SetScale, -1.0, ZoomControl.GetScale() == -1);
                    contextPopup.AddSeparator();
                    foreach (int scale in predefinedScales)
                        contextPopup.AddCommandWithCheck(scale.ToString() + "%", ZoomControl.SetScale, (double)scale, ZoomControl.GetScale() == scale);
                    contextPopup.AddSeparator();
                    contextPopup.AddCommandWithCheck(StringRes.TipPageProperties, showPageProperties, false);

                    double appWidth = ((MainPage)Application.Current.RootVisual).ActualWidth;
                    double appHeight = ((MainPage)Application.Current.RootVisual).ActualHeight;
                    Point v = e.GetPosition(Application.Current.RootVisual);
                    contextPopup.Show(v);
                    double width = contextPopup.GetWidth();
                    double height = contextPopup.GetHeight();
                    if (v.X + width > appWidth)
                        contextPopup.Popup.HorizontalOffset = Math.Max(0, appWidth - width);
                    if (v.Y + height > appHeight)
                        contextPopup.Popup.VerticalOffset = Math.Max(0, appHeight - height);
                }

                e.Handled = true;
            }
        }
        #region Inserted Functions
        /// <summary>
        /// Maps a batch index to its thumbnail through the page's document item and its position
        /// inside that document. This only works while Content, Documents and DocumentList.Children
        /// are aligned.
        /// </summary>
        private PageThumbnail getThumbnail(int index)
        {
            int docIndex = BatchPages.FindDocumentByID(BatchPages.Content[index].DocID);
            return (PageThumbnail)getDocItem(docIndex).PagesArea.Children[BatchPages.FindPageInDocumentIndex(
                BatchPages.Content[index].ID, BatchPages.Content[index].DocID)];
        }

        private DocumentListItem getDocItem(int index)
        {
            return (DocumentListItem)DocumentList.Children[index];
        }
        #endregion

        #region Document-level Functions
        private void CreateDocumentButton_Click(object sender, RoutedEventArgs e)
        {
            createDocument();
        }

        /// <summary>
        /// Moves the selected pages into a new document. When the selection starts inside a
        /// document and also ends in it, that document is split into three: the pages before the
        /// selection stay, the selection goes into a new document after it, and the pages after the
        /// selection go into a second new document. Server pages, selected or in the split-off
        /// tail, refuse the operation.
        /// </summary>
        private void createDocument()
        {
            List<int> pageIDs = BatchPages.GetSelectedPageIDs();
            if (pageIDs.Count == 0) return;  // button not enabled

            try
            {
                HtmlPage.Window.Invoke("ScanPlugin_VerifyLicense");
            }
            catch (Exception e)
            {
                App.ShowLastScanPluginError(e, true);
            }

            List<int> pageIndices = BatchPages.GetSelectedPageIndices();
            if (hasPagesFromServer(pageIndices))
            {
                MessageBoxChildWindow msg = new MessageBoxChildWindow(StringRes.ServerPageMovingPrompt, false, false);
                msg.Closed += new EventHandler(returnFocusOnClosed);
                msg.Show();
                return;
            }

            try
            {
                // at least one selected page exists
                int docIndex = BatchPages.Content[BatchPages.FindPageByID(pageIDs.First())].DocID;
                List<int> pages = BatchPages.GetDocumentPages(docIndex);
                int docPosition = BatchPages.FindDocumentByID(docIndex);
                int lastDocID = BatchPages.Content[BatchPages.FindPageByID(pageIDs.Last())].DocID;
                bool lastDocIsImplicit = !BatchPages.Documents[BatchPages.FindDocumentByID(lastDocID)].IsExplicit;
                // The document is split when the selection does not begin at its first page.
                bool selectedDocSplitted = pageIDs.First() != pages.First();

                if (selectedDocSplitted && (docIndex == lastDocID))
                {
                    // Leading pages are dropped so pages holds the pages from the first selected
                    // one on. The tail left after the selection may contain no server page,
                    // because it would have to move.
                    while (pageIDs.First() != pages.First())
                        pages.RemoveAt(0);
                    foreach (int pageId in pages)
                        if ((pageIDs.IndexOf(pageId) < 0) && (BatchPages.Content[BatchPages.FindPageByID(pageId)].ServerID >= 0))
                        {
                            MessageBoxChildWindow msg = new MessageBoxChildWindow(StringRes.ServerPageMovingPrompt, false, false);
                            msg.Closed += new EventHandler(returnFocusOnClosed);
                            msg.Show();
                            return;
                        }
                }

                HtmlPage.Window.Invoke("CurrentBatch_BeginGroupOperation");
                int targetDocID = (int)(double)HtmlPage.Window.Invoke("CurrentBatch_CreateDocument", selectedDocSplitted ? docPosition + 1 : docPosition, false);
                foreach (int pageID in pageIDs)
                {
                    HtmlPage.Window.Invoke("CurrentBatch_MovePage", pageID, targetDocID);
                    targetDocID = pageID;
                    // Selected pages are taken out of pages as they move, so only the tail remains
                    // afterwards.
                    if ((docIndex == lastDocID) && pages.IndexOf(pageID) >= 0)
                        pages.Remove(pageID);
                }
                if (docIndex == lastDocID)
                {
                    // For document pages [A, B, C, D, E] with B and C selected, A stays, B and C
                    // go into a new document at docPosition + 1, and D and E go into another at
                    // docPosition + 2. That second document takes the implicit state of the
                    // document where the selection ended.
                    if (selectedDocSplitted && pages.Count > 0)
                    {
                        targetDocID = (int)(double)HtmlPage.Window.Invoke("CurrentBatch_CreateDocument", docPosition + 2, lastDocIsImplicit);
                        foreach (int pageID in pages)
                        {
                            HtmlPage.Window.Invoke("CurrentBatch_MovePage", pageID, targetDocID);
                            targetDocID = pageID;
                        }
                    }
                }
                deleteEmptyDocuments();
                HtmlPage.Window.Invoke("CurrentBatch_EndGroupOperation");
            }
            catch (Exception except)
            {
                App.ShowLastScanPluginError(except, false);
            }

            updatePagesExported();
            updatePageNames();
            updateZoomPanel();
            updateButtons();
        }

        private void DisassembleDocumentButton_Click(object sender, RoutedEventArgs e)
        {
            disassembleDocument();
        }

        /// <summary>
        /// Dissolves each selected document. Its pages are moved into a new document created at the
        /// same index, the emptied original is deleted, and runs of implicit documents are merged.
        /// Documents are processed from the last index to the first, so documents created at higher
        /// indices do not shift the ones still to be processed.
        /// </summary>
        private void disassembleDocument()
        {
            try
            {
                HtmlPage.Window.Invoke("ScanPlugin_VerifyLicense");
            }
            catch (Exception e)
            {
                App.ShowLastScanPluginError(e, true);
            }

            List<int> contrastPageIndices = BatchPages.GetContrastPageIndices();
            // The operation is refused when any page from GetContrastPageIndices comes from the
            // server.
            if (contrastPageIndices.Count > 0 && hasPagesFromServer(contrastPageIndices))
            {
                MessageBoxChildWindow msg = new MessageBoxChildWindow(StringRes.ServerPageMovingPrompt, false, false);
                msg.Closed += new EventHandler(returnFocusOnClosed);
                msg.Show();
                return;
            }

            List<int> selectedDocIndices = BatchPages.GetSelectedDocumentIndices();

            try
            {
                HtmlPage.Window.Invoke("CurrentBatch_BeginGroupOperation");
                for (int i = selectedDocIndices.Count - 1; i >= 0; --i)
                {
                    List<int> docPages = BatchPages.GetDocumentPages(BatchPages.Documents[selectedDocIndices[i]].ID);
                    int targetDocID = (int)(double)HtmlPage.Window.Invoke("CurrentBatch_CreateDocument", selectedDocIndices[i], true);
                    foreach (int pageID in docPages)
                    {
                        HtmlPage.Window.Invoke("CurrentBatch_MovePage", pageID, targetDocID);
                        targetDocID = pageID;
                    }
                }

                deleteEmptyDocuments();
                mergeImplicitDocs();

                HtmlPage.Window.Invoke("CurrentBatch_EndGroupOperation");
            }
            catch (Exception except)
            {
                App.ShowLastScanPluginError(except, false);
            }

            updatePagesExported();
            updatePageNames();
            updateZoomPanel();
            updateButtons();
        }

        /// <summary>
        /// True only for a non-empty run of consecutive batch indices: [3, 4, 5] passes and [3, 5]
        /// fails.
        /// </summary>
        private bool canAssemblePages(List<int> indices)
        {
            if (indices.Count == 0) return false;
            for (int i = 0; i < indices.Count - 1; ++i)
                if (indices[i] + 1 != indices[i + 1]) return false;
            return true;
        }

        // merge sequential implicit documents
        private void mergeImplicitDocs()
        {
            int curDocID = -1;
            for (int i = 0; i < BatchPages.Documents.Count; ++i)
                if (BatchPages.Documents[i].IsExplicit)
                    curDocID = -1;
                else
                {
                    if (curDocID == -1)
                        curDocID = BatchPages.Documents[i].ID;
                    else
                    {
                        List<int> docPages = BatchPages.GetDocumentPages(BatchPages.Documents[i].ID);
                        List<int> curDocPages = BatchPages.GetDocumentPages(curDocID);
                        int targetPageID = curDocPages.Count > 0 ? curDocPages.Last() : curDocID;
                        foreach (int pageID in docPages)
                        {
                            HtmlPage.Window.Invoke("CurrentBatch_MovePage", pageID, targetPageID);
                            targetPageID = pageID;
                        }
                    }
                }

            deleteEmptyDocuments();
        }

        #endregion
    }
}
