/*
 * Runs the thumbnail page where a user checks and edits the documents of a batch, and chains the
 * startup loads one callback after another. When the page loads it requests templates. When they
 * arrive it creates the ThumbnailPresenter, subscribes to its events and requests the documents.
 * It then either rebinds the DocumentControl objects already held in App.DocumentControls or
 * builds new ones and loads each document's XML in turn, using _loadedXmlCount as the cursor.
 * documentsLoaded then fills the panels, totals the errors and fetches batch integrity errors.
 * Toolbar buttons and keyboard shortcuts pass their work to the presenter, and the presenter's
 * events recompute which buttons are enabled.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Browser;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Media.Imaging;
using Torlatix.WelleLia.WebStations.Verification;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServer;
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.TaskView
{
    public partial class ThumbnailPage : UserControl
    {
        /// <summary>
        /// Null until templatesReceived succeeds, like _thumbnailPresenter below, so any member
        /// that reads either must not run before the templates arrive.
        /// </summary>
        ProjectTemplates _templates;
        ThumbnailPresenter _thumbnailPresenter;
        /// <summary>
        /// Exposed through DeletedPages; the list instance is created once here and never replaced,
        /// so callers can keep a reference to it.
        /// </summary>
        readonly List<PageControl> _deletedPages = new List<PageControl>();
        /// <summary>
        /// Written only by updateErrorCount; read by documentsLoaded to decide on the "no errors"
        /// notice and by exportButtonClicked to decide whether to prompt.
        /// </summary>
        bool _hasBatchAnyErrors;
        /// <summary>
        /// Index into App.DocumentControls of the next document whose XML is to be loaded; reset to
        /// 0 before the sequential load chain starts.
        /// </summary>
        int _loadedXmlCount;
        /// <summary>
        /// A single static slot shared by every child window opened through keepFocus; opening a
        /// second one before the first closes overwrites the saved control.
        /// </summary>
        static Control focusControl;

        public ThumbnailPage()
        {
            InitializeComponent();

            // The host page's gsGetAttribute result is compared case-insensitively with
            // bool.TrueString, so "true" or "TRUE" switch to the customized header and footer, and
            // any other value keeps the defaults.
            if (string.Equals((string)HtmlPage.Window.Invoke("gsGetAttribute", "enableCustomization"), bool.TrueString, StringComparison.OrdinalIgnoreCase))
            {
                HeaderGrid.Visibility = Visibility.Collapsed;
                TORLATIXFooter.Visibility = Visibility.Visible;
            }

            Loaded += pageLoaded;
            KeyDown += keyPressed;
            SizeChanged += pageSizeChanged;

            // Shows the login when no full user name is available, whether it is null or empty.
            if (string.IsNullOrEmpty(App.GeneralInformation.FullUserName))
            {
                UserTextBlock.Text = App.GeneralInformation.UserLogin;
            }
            else
            {
                UserTextBlock.Text = App.GeneralInformation.FullUserName;
            }
            ProjectTextBlock.Text = App.GeneralInformation.ProjectName;
            HtmlPage.Document.SetProperty(NonLocalizedStrings.HtmlTitle, StrRes.ThumbnailViewTitle);

            // Losing mouse capture marks the end of a splitter drag, which is when the new column
            // width is saved.
            VerticalSplitter.LostMouseCapture += verticalSplitterLostMouseCapture;
        }

        public List<PageControl> DeletedPages
        {
            get { return _deletedPages; }
        }

        public ProjectTemplates Templates
        {
            get { return _templates; }
        }

        public ThumbnailPresenter Presenter
        {
            get { return _thumbnailPresenter; }
        }

        /// <summary>
        /// Enables the section button only when documents exist, the active document's current
        /// template has a body in _templates, and every selected page belongs to the active
        /// document. An empty selection passes the page check.
        /// </summary>
        public void SetSectionButtonIsEnabled()
        {
            if (App.DocumentControls.IsEmpty())
            {
                SectionButton.IsEnabled = false;
                return;
            }

            // A null body means the template was never registered through AddTemplateBody during
            // loading, so there are no sections to offer.
            if (_templates.GetTemplateBody(_thumbnailPresenter.ActiveDocument.CurrentTemplateId) == null)
            {
                SectionButton.IsEnabled = false;
                return;
            }

            foreach (PageControl page in _thumbnailPresenter.SelectedPages)
            {
                if (page.Document != _thumbnailPresenter.ActiveDocument)
                {
                    SectionButton.IsEnabled = false;
                    return;
                }
            }

            SectionButton.IsEnabled = true;
        }

        /// <summary>
        /// First step of the load chain; the rest runs from templatesReceived, documentsReceived
        /// and documentLoaded.
        /// </summary>
        void pageLoaded(object sender, RoutedEventArgs e)
        {
            var asyncAppServer = new AsyncApplicationServer();
            asyncAppServer.TemplatesReceived += templatesReceived;
            asyncAppServer.ExecuteGetTemplates();

            ApplicationLogger.WriteMessageToLog("Start loading templates...");

            // Zero means no width was saved, so the column keeps its XAML width.
            if (App.CurrentUserSettings.PageImageViewColumnWidth != 0)
            {
                PageImageViewColumn.Width = new GridLength(App.CurrentUserSettings.PageImageViewColumnWidth);
            }
        }

        void pageSizeChanged(object sender, RoutedEventArgs e)
        {
            // Leaves room for the splitter and the thumbnail column's minimum. With ViewGrid 1000,
            // splitter 5 and thumbnail minimum 300, MaxWidth becomes 695. Math.Max keeps MaxWidth
            // from falling below MinWidth on narrow windows.
            PageImageViewColumn.MaxWidth = Math.Max(PageImageViewColumn.MinWidth,
                ViewGrid.ActualWidth - VerticalSplitter.ActualWidth - ThumbnailViewColumn.MinWidth);
        }

        /// <summary>
        /// Remembers the focused element (null if it is not a Control) and gives focus back to it
        /// when the window closes, since a child window takes focus away from the page.
        /// </summary>
        static void keepFocus(ChildWindow wnd)
        {
            focusControl = FocusManager.GetFocusedElement() as Control;
            wnd.Closed += returnFocusOnClosed;
        }

        static void returnFocusOnClosed(object sender, EventArgs e)
        {
            // The slot is cleared after use so that a later window closing without its own
            // keepFocus call does not move focus again.
            if (focusControl != null)
            {
                focusControl.Focus();
                focusControl = null;
            }
        }

        /// <summary>
        /// On failure, hides the waiting window and shows an error whose closing runs the
        /// close-button path. On success, stores the templates and creates the presenter, wiring
        /// its events before any document exists so that no button-state change is missed.
        /// </summary>
        void templatesReceived(object sender, TemplatesReceivedEventArgs e)
        {
            if (e.Error != null)
            {
                ApplicationLogger.WriteMessageToLog("Exception during receiving templates.");
                ApplicationLogger.WriteExceptionToLog(e.Error);

                App.HideWaitingWindow();

                var errorWindow = new UnexpectedErrorChildWindow(StrRes.UnexpectedErrorTitle,
                    StrRes.DocumentXmlLoadingError);
                keepFocus(errorWindow);
                errorWindow.Closed += errorWindowClosed;
                errorWindow.Show();
                return;
            }

            ApplicationLogger.WriteMessageToLog("Templates loaded.");

            _templates = e.Templates;
            _thumbnailPresenter = new ThumbnailPresenter(this);
            _thumbnailPresenter.CanPastePagesFromClipboardChanged += clipboardChanged;
            _thumbnailPresenter.UndoableOperations.OperationUndoOrRedoed += operationUndoOrRedoed;
            _thumbnailPresenter.UndoableOperations.ListChanged += undoableOperationsChanged;
            _thumbnailPresenter.IsSplittingDocumentsChanged += isSplittingDocumentsChanged;
            _thumbnailPresenter.SelectionChanged += selectionChanged;

            // The thumbnail panel is initialized before documents are requested because
            // documentsLoaded later adds documents to it or updates it.
            PageThumbnails.Initialize(this);
            var asyncAppServer = new AsyncApplicationServer();
            asyncAppServer.DocumentsReceived += documentsReceived;
            asyncAppServer.ExecuteGetDocuments();

            ApplicationLogger.WriteMessageToLog("Start loading document properties...");
        }

        /// <summary>
        /// Takes one of two paths. If App.DocumentControls already holds controls, they are reused
        /// and the request's result is not used. Otherwise the result is turned into new controls
        /// and their XML is loaded.
        /// </summary>
        void documentsReceived(object sender, DocumentsReceivedEventArgs e)
        {
            ApplicationLogger.WriteMessageToLog("Document properties loaded.");

            // Focus on the plugin to allow the key events be handled.
            HtmlPage.Plugin.Focus();
            Focus();

            if (!App.DocumentControls.IsEmpty())
            {
                ApplicationLogger.WriteMessageToLog("Use saved document controls.");
                ApplicationLogger.WriteMessageToLog("Update parent page in document controls.");

                // Reused documents register their templates again because _templates is the fresh
                // set from this page's request, and each control is rebound to this page instance.
                foreach (DocumentControl document in App.DocumentControls)
                {
                    if (document.DocumentXml != null && document.DocumentXml.Template != null)
                    {
                        _templates.AddTemplateBody(document.DocumentXml.Template);
                    }

                    document.UpdateThumbnailPage(this);
                }

                // False tells documentsLoaded to update the existing thumbnails instead of adding
                // documents to the panel.
                documentsLoaded(false);
            }
            else
            {
                if (e.Error != null)
                {
                    ApplicationLogger.WriteMessageToLog("Exception during receiving document information.");
                    ApplicationLogger.WriteExceptionToLog(e.Error);

                    App.HideWaitingWindow();

                    var confirmWindow = new UnexpectedErrorChildWindow(StrRes.UnexpectedErrorTitle, StrRes.DocumentXmlLoadingError);
                    keepFocus(confirmWindow);
                    confirmWindow.Closed += errorWindowClosed;
                    confirmWindow.Show();
                    return;
                }

                // Reset here so the chain below starts from the first document.
                _loadedXmlCount = 0;

                // When the response has no document list, no controls are added and
                // loadNextDocumentXml goes straight to documentsLoaded(true) with an empty batch.
                if (e.Documents != null && e.Documents.Documents != null)
                {
                    ApplicationLogger.WriteMessageToLog("Count = " + e.Documents.Documents.Count);
                    ApplicationLogger.WriteMessageToLog("Xml count = " + _loadedXmlCount);

                    // Each server document becomes a DocumentControl holding one PageControl per
                    // page, in the order the server returned them.
                    foreach (Verification.ApplicationServer.TaskDocument document in e.Documents.Documents)
                    {
                        var pages = new List<PageControl>();

                        foreach (TaskPage page in document.Pages)
                        {
                            pages.Add(new PageControl(page.PageId, page.Version, this));
                        }

                        App.DocumentControls.Add(new DocumentControl(document.DocumentId, pages, this));
                    }
                }

                loadNextDocumentXml();
            }
        }

        /// <summary>
        /// Loads the documents strictly one at a time. With three documents, indices 0, 1 and 2 are
        /// loaded in turn, then the count reaches 3 and documentsLoaded(true) runs. Because only
        /// one load is in flight, _loadedXmlCount identifies which document the response belongs
        /// to.
        /// </summary>
        void loadNextDocumentXml()
        {
            if (_loadedXmlCount < App.DocumentControls.Count)
            {
                loadOneDocumentXml();
            }
            else
            {
                documentsLoaded(true);
            }
        }

        void loadOneDocumentXml()
        {
            ApplicationLogger.WriteMessageToLog("Start loading document xml...");

            // Reads the document at the cursor; documentLoaded stores its result back at the same
            // index.
            DocumentControl document = App.DocumentControls[_loadedXmlCount];

            ApplicationLogger.WriteMessageToLog("Document index = " + _loadedXmlCount);
            ApplicationLogger.WriteMessageToLog("Project id = " + App.GeneralInformation.ProjectId);
            ApplicationLogger.WriteMessageToLog("Document id = " + document.Id);

            // Each value is passed to the loader as a string, taken from the shared session
            // information plus this document's id.
            var documentInformation = new DocumentInformation(App.GeneralInformation.FileServiceUri.AbsoluteUri,
                                                              App.GeneralInformation.DatabaseGuid.ToString(),
                                                              App.GeneralInformation.SessionId.ToString(),
                                                              App.GeneralInformation.ProjectId.ToString(),
                                                              App.GeneralInformation.ProjectGuid.ToString(),
                                                              App.GeneralInformation.BatchId.ToString(),
                                                              document.Id.ToString(),
                                                              0.ToString(),
                                                              App.GeneralInformation.TaskId.ToString(),
                                                              App.GeneralInformation.UserId.ToString(),
                                                              App.GeneralInformation.UserDomainAndLogin,
                                                              App.GeneralInformation.MachineName,
                                                              App.GeneralInformation.UserLogin,
                                                              App.GeneralInformation.UserDomain,
                                                              App.GeneralInformation.UserPassword);
            var loader = new VerificationDocumentLoader(documentInformation, false, null);
            loader.DocumentLoaded += documentLoaded;
            loader.Load();
        }

        /// <summary>
        /// On error the chain stops, so later documents stay without XML and the close path runs
        /// when the error window is dismissed. On success the result is stored, its template
        /// registered, and the next load started.
        /// </summary>
        void documentLoaded(object sender, RequestCompletedEventArgs e)
        {
            if (e.Error != null)
            {
                ApplicationLogger.WriteMessageToLog("Exception during loading document.");
                ApplicationLogger.WriteExceptionToLog(e.Error);

                App.HideWaitingWindow();

                var confirmWindow = new UnexpectedErrorChildWindow(StrRes.UnexpectedErrorTitle,
                    StrRes.DocumentXmlLoadingError);
                keepFocus(confirmWindow);
                confirmWindow.Closed += errorWindowClosed;
                confirmWindow.Show();
                return;
            }

            ApplicationLogger.WriteMessageToLog("Document xml loaded.");

            var loader = (VerificationDocumentLoader)sender;

            if (loader.Document.Template != null)
                _templates.AddTemplateBody(loader.Document.Template);

            // Relies on _loadedXmlCount not having moved since loadOneDocumentXml, which holds
            // because loads are sequential.
            App.DocumentControls[_loadedXmlCount].DocumentXml = loader.Document;

            ApplicationLogger.WriteMessageToLog("Document id = " + loader.Document.Information.DocumentId);

            // Advanced before continuing so the next call picks the following document or ends the
            // chain.
            _loadedXmlCount++;
            loadNextDocumentXml();
        }

        /// <summary>
        /// Routes every startup error window into closeButtonClicked, which asks about unsaved
        /// changes if any, or else closes the task.
        /// </summary>
        void errorWindowClosed(object sender, EventArgs e)
        {
            closeButtonClicked(this, null);
        }

        /// <summary>
        /// Final step of the load chain. needCreateDocuments is true for a fresh load and false
        /// when saved controls were reused.
        /// </summary>
        void documentsLoaded(bool needCreateDocuments)
        {
            ApplicationLogger.WriteMessageToLog("Xml for all documents loaded.");

            if (needCreateDocuments)
            {
                PageThumbnails.AddDocumentsToPanel();

                // A fresh, non-empty batch starts with the first page of the first document
                // active. An empty batch instead refreshes the toolbar directly, which disables
                // every button that needs documents.
                if (!App.DocumentControls.IsEmpty())
                {
                    Presenter.MakeFirstPageOfDocumentActive(App.DocumentControls[0]);
                }
                else
                {
                    undoableOperationsChanged(null, EventArgs.Empty);
                }
            }
            else
            {
                PageThumbnails.UpdateDocuments();
            }

            // Must run before the check of _hasBatchAnyErrors below, since it is what sets that
            // field.
            updateErrorCount();
            PageImageControl.Initialize(this);

            App.HideWaitingWindow();

            // Notify that there are no any errors if so.
            if (!_hasBatchAnyErrors)
            {
                // A batch with no errors and no documents is exported at once, and the method
                // returns without fetching batch integrity errors.
                if (App.DocumentControls.Count == 0)
                {
                    _thumbnailPresenter.ExportTask();
                    return;
                }
                else
                {
                    var messageWindow = new NotificationChildWindow(StrRes.BatchHasNoErrors, 1500);
                    keepFocus(messageWindow);
                    messageWindow.Show();
                }
            }

            // Reached when the batch has errors or after the "no errors" notification is shown.
            showBatchIntegrityErrors();
        }

        /// <summary>
        /// The width is truncated to an int before comparing, so 412.7 is compared and saved as
        /// 412; nothing is saved when it matches the stored value.
        /// </summary>
        void verticalSplitterLostMouseCapture(object sender, RoutedEventArgs e)
        {
            if ((int)PageImageViewColumn.ActualWidth != App.CurrentUserSettings.PageImageViewColumnWidth)
            {
                savePageImageViewColumnWidth();
            }
        }

        void savePageImageViewColumnWidth()
        {
            var newWidth = (int)PageImageViewColumn.ActualWidth;
            // Widths below the column minimum are not stored.
            if (newWidth >= PageImageViewColumn.MinWidth)
            {
                App.CurrentUserSettings.PageImageViewColumnWidth = newWidth;
            }
        }

        void clipboardChanged(object sender, EventArgs e)
        {
            PasteButton.IsEnabled = _thumbnailPresenter.CanPastePagesFromClipboard;
        }

        void cutButtonClicked(object sender, RoutedEventArgs e)
        {
            _thumbnailPresenter.CutSelectedPagesToClipboard();
        }

        void pasteButtonClicked(object sender, RoutedEventArgs e)
        {
            _thumbnailPresenter.PastePagesFromClipboard();
        }

        void verifyButtonClicked(object sender, RoutedEventArgs e)
        {
            _thumbnailPresenter.RunDataVerification();
        }

        /// <summary>
        /// The prompt's default button is Yes; only a Yes answer in deletePromptClosed deletes the
        /// selected pages.
        /// </summary>
        void deleteButtonClicked(object sender, RoutedEventArgs e)
        {
            YesNoWindow promptWindow = new YesNoWindow(StrRes.DeletePrompt, DialogButton.Yes);
            promptWindow.Closed += deletePromptClosed;
            promptWindow.Show();
        }

        void deletePromptClosed(object sender, EventArgs e)
        {
            var window = (YesNoWindow)sender;
            if (window.UserChoice == DialogButton.Yes)
            {
                _thumbnailPresenter.DeleteSelectedPages();
            }
        }

        void rotateCwButtonClicked(object sender, RoutedEventArgs e)
        {
            _thumbnailPresenter.RotateSelectedPagesClockwise();
            temporarilyDisableRotations();
        }

        void rotate180ButtonClicked(object sender, RoutedEventArgs e)
        {
            _thumbnailPresenter.RotateSelectedPages180();
            temporarilyDisableRotations();
        }

        /// <summary>
        /// Disables the rotate and undo buttons for 300 ms after each rotation button click. Each
        /// call starts its own timer, which fires once because the tick handler stops it and
        /// detaches.
        /// </summary>
        void temporarilyDisableRotations()
        {
            RotateCcwButton.IsEnabled = false;
            RotateCwButton.IsEnabled = false;
            Rotate180Button.IsEnabled = false;
            UndoButton.IsEnabled = false;

            var timer = new System.Windows.Threading.DispatcherTimer();
            timer.Tick += rotationTimerTicked;
            timer.Interval = TimeSpan.FromMilliseconds(300);
            timer.Start();
        }

        void rotationTimerTicked(object sender, EventArgs e)
        {
            var timer = (System.Windows.Threading.DispatcherTimer)sender;
            timer.Stop();
            timer.Tick -= rotationTimerTicked;

            // Buttons are re-enabled from the current state rather than restored to their earlier
            // values: rotation whenever any document exists, undo only if CanUndo.
            RotateCcwButton.IsEnabled = ! App.DocumentControls.IsEmpty();
            RotateCwButton.IsEnabled = ! App.DocumentControls.IsEmpty();
            Rotate180Button.IsEnabled = ! App.DocumentControls.IsEmpty();
            UndoButton.IsEnabled = _thumbnailPresenter.UndoableOperations.CanUndo;
        }

        void rotateCcwButtonClicked(object sender, RoutedEventArgs e)
        {
            _thumbnailPresenter.RotateSelectedPagesCounterclockwise();
            temporarilyDisableRotations();
        }

        void undoButtonClicked(object sender, RoutedEventArgs e)
        {
            // Checks CanUndo before undoing, matching the enabled state kept by the handlers
            // below.
            Assertions.OperationValid(_thumbnailPresenter.UndoableOperations.CanUndo);
            _thumbnailPresenter.UndoableOperations.Undo();
        }

        void redoButtonClicked(object sender, RoutedEventArgs e)
        {
            Assertions.OperationValid(_thumbnailPresenter.UndoableOperations.CanRedo);
            _thumbnailPresenter.UndoableOperations.Redo();
        }

        void selectAllButtonClicked(object sender, RoutedEventArgs e)
        {
            _thumbnailPresenter.SelectAllPages();
        }

        /// <summary>
        /// Recomputes the same set of button states as undoableOperationsChanged, so the toolbar is
        /// consistent after undo, redo or any change to the operation list.
        /// </summary>
        void operationUndoOrRedoed(object sender, OperationUndoOrRedoedPageEventArgs e)
        {
            PasteButton.IsEnabled = _thumbnailPresenter.CanPastePagesFromClipboard;
            UndoButton.IsEnabled = _thumbnailPresenter.UndoableOperations.CanUndo;
            RedoButton.IsEnabled = _thumbnailPresenter.UndoableOperations.CanRedo;
            DeleteButton.IsEnabled = ! App.DocumentControls.IsEmpty();
            CutButton.IsEnabled = !App.DocumentControls.IsEmpty();
            RotateCcwButton.IsEnabled = !App.DocumentControls.IsEmpty();
            RotateCwButton.IsEnabled = !App.DocumentControls.IsEmpty();
            Rotate180Button.IsEnabled = !App.DocumentControls.IsEmpty();
            ChangeTemplateButton.IsEnabled = canChangeTemplate();
            SplitButton.IsEnabled = ! App.DocumentControls.IsEmpty();
            NextErrorButton.IsEnabled = ! App.DocumentControls.IsEmpty();
            PreviousErrorButton.IsEnabled = ! App.DocumentControls.IsEmpty();
            MergeButton.IsEnabled = _thumbnailPresenter.CanMergeDocuments;
            VerifyButton.IsEnabled = ! App.DocumentControls.IsEmpty();
            SetSectionButtonIsEnabled();
        }

        /// <summary>
        /// Also called directly by documentsLoaded with a null sender when the batch is empty.
        /// </summary>
        void undoableOperationsChanged(object sender, EventArgs e)
        {
            PasteButton.IsEnabled = _thumbnailPresenter.CanPastePagesFromClipboard;
            UndoButton.IsEnabled = _thumbnailPresenter.UndoableOperations.CanUndo;
            RedoButton.IsEnabled = _thumbnailPresenter.UndoableOperations.CanRedo;
            DeleteButton.IsEnabled = !App.DocumentControls.IsEmpty();
            CutButton.IsEnabled = !App.DocumentControls.IsEmpty();
            RotateCcwButton.IsEnabled = !App.DocumentControls.IsEmpty();
            RotateCwButton.IsEnabled = !App.DocumentControls.IsEmpty();
            Rotate180Button.IsEnabled = !App.DocumentControls.IsEmpty();
            ChangeTemplateButton.IsEnabled = canChangeTemplate();
            SplitButton.IsEnabled = ! App.DocumentControls.IsEmpty();
            NextErrorButton.IsEnabled = ! App.DocumentControls.IsEmpty();
            PreviousErrorButton.IsEnabled = ! App.DocumentControls.IsEmpty();
            MergeButton.IsEnabled = _thumbnailPresenter.CanMergeDocuments;
            VerifyButton.IsEnabled = ! App.DocumentControls.IsEmpty();
            SetSectionButtonIsEnabled();
        }

        // Returns true, if selected documents can be assigned to a template.
        bool canChangeTemplate()
        {
            // Documents with Id 0 are excluded along with an empty batch and a missing active
            // document.
            return !App.DocumentControls.IsEmpty() && _thumbnailPresenter.ActiveDocument != null && _thumbnailPresenter.ActiveDocument.Id != 0;
        }

        /// <summary>
        /// Clears App.ShouldConfirmCloseBrowser before leaving the page, as every navigation path
        /// in this page does.
        /// </summary>
        void navigateToSelectProject()
        {
            App.ShouldConfirmCloseBrowser = false;
            HtmlPage.Window.Navigate(new Uri(App.GetPageUrl("SelectProjectPage.aspx")));
        }

        void promptNavigateToSelectProjectClosed(object sender, EventArgs e)
        {
            var promptWindow = (YesNoWindow)sender;
            if (promptWindow.UserChoice == DialogButton.Yes)
            {
                navigateToSelectProject();
            }
        }

        /// <summary>
        /// Runs once the server has closed the session, then leaves for the login page.
        /// </summary>
        void sessionClosed(object sender, RequestCompletedEventArgs e)
        {
            App.ShouldConfirmCloseBrowser = false;
            HtmlPage.Window.Navigate(new Uri(App.XapFullPath + "Login.aspx"));
        }

        void endSessionAndNavigateToLogin()
        {
            var appService = new AsyncApplicationServer();
            appService.SessionClosed += sessionClosed;
            appService.ExecuteCloseSession();
        }

        void promptLogOffClosed(object sender, EventArgs e)
        {
            var promptWindow = (YesNoWindow)sender;
            if (promptWindow.UserChoice == DialogButton.Yes)
            {
                endSessionAndNavigateToLogin();
            }
        }

        /// <summary>
        /// Counts the batch as changed if any document is flagged changed or any document has been
        /// deleted. Only then does it show a prompt defaulting to No, whose handler decides;
        /// otherwise it navigates at once.
        /// </summary>
        static void promptNavigateAwayWithoutSaving(EventHandler promptClosed, Action navigateAway)
        {
            var isChanged = false;
            foreach (DocumentControl document in App.DocumentControls)
            {
                if (document.IsChanged)
                {
                    isChanged = true;
                    break;
                }
            }

            if (!App.DeletedDocuments.IsEmpty())
            {
                isChanged = true;
            }

            if (isChanged)
            {
                var promptWindow = new YesNoWindow(StrRes.PromptClose, DialogButton.No);
                promptWindow.Closed += promptClosed;
                promptWindow.Show();
            }
            else
            {
                navigateAway();
            }
        }

        void selectProjectClicked(object sender, RoutedEventArgs e)
        {
            // The same check serves both exits; only the prompt handler and the navigation action
            // differ.
            promptNavigateAwayWithoutSaving(promptNavigateToSelectProjectClosed, navigateToSelectProject);
        }

        void logOffClicked(object sender, RoutedEventArgs e)
        {
            promptNavigateAwayWithoutSaving(promptLogOffClosed, endSessionAndNavigateToLogin);
        }

        void deleteBatchButtonClicked(object sender, RoutedEventArgs e)
        {
            // Deleting the whole batch is confirmed first; batchDeleted navigates to the task page
            // when the server call completes.
            YesNoWindow promptWindow = new YesNoWindow(StrRes.PromptDeleteBatch, DialogButton.Yes);
            promptWindow.Closed += promptDeleteBatchClosed;
            promptWindow.Show();
        }

        void batchPropertiesButtonClicked(object sender, RoutedEventArgs e)
        {
            BatchPropertiesChildWindow batchPropertiesChildWindow = new BatchPropertiesChildWindow();
            keepFocus(batchPropertiesChildWindow);
            batchPropertiesChildWindow.Show();
        }

        void promptDeleteBatchClosed(object sender, EventArgs e)
        {
            var promptWindow = (YesNoWindow)sender;
            if (promptWindow.UserChoice == DialogButton.Yes)
            {
                var appService = new AsyncApplicationServer();
                appService.BatchDeleted += batchDeleted;
                appService.ExecuteDeleteBatch();
            }
        }

        void batchDeleted(object sender, RequestCompletedEventArgs e)
        {
            App.ShouldConfirmCloseBrowser = false;
            HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(NonLocalizedStrings.GetTaskPage)));
        }

        /// <summary>
        /// Uses the same change test as promptNavigateAwayWithoutSaving, but asks with a
        /// Yes/No/Cancel window defaulting to Yes.
        /// </summary>
        void closeButtonClicked(object sender, RoutedEventArgs e)
        {
            bool isChanged = false;
            foreach (DocumentControl document in App.DocumentControls)
            {
                if (document.IsChanged)
                {
                    isChanged = true;
                    break;
                }
            }

            if (!App.DeletedDocuments.IsEmpty())
            {
                isChanged = true;
            }

            if (isChanged)
            {
                var promptWindow = new YesNoCancelWindow(StrRes.PromptSaveBatchChanges, DialogButton.Yes);
                promptWindow.Closed += promptCloseClosed;
                promptWindow.Show();
            }
            else
            {
                closeTask();
            }
        }

        /// <summary>
        /// Yes runs the assembling error check, and both its failure and its success lead to
        /// closeTask. No closes at once, and any other choice (Cancel) leaves the page open.
        /// </summary>
        void promptCloseClosed(object sender, EventArgs e)
        {
            var promptWindow = (YesNoCancelWindow)sender;
            if (promptWindow.UserChoice == DialogButton.Yes)
            {
                var checker = new AssemblingErrorChecker(this);
                checker.CheckFailed += rulesCheckedBeforeQuit;
                checker.ErrorsChecked += rulesCheckedBeforeQuit;
                checker.CheckAssemblingErrors();
            }
            else if (promptWindow.UserChoice == DialogButton.No)
            {
                closeTask();
            }
        }

        void rulesCheckedBeforeQuit(object sender, EventArgs e)
        {
            closeTask();
        }

        /// <summary>
        /// Shows a waiting window and closes the session; sessionClosedForCancel navigates once the
        /// server responds.
        /// </summary>
        void closeTask()
        {
            App.ShouldConfirmCloseBrowser = false;
            App.ShowWaitingWindow(StrRes.ClosingDocument);

            var appService = new AsyncApplicationServer();
            appService.SessionClosed += sessionClosedForCancel;
            appService.ExecuteCloseSession();
        }

        void sessionClosedForCancel(object sender, RequestCompletedEventArgs e)
        {
            HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(NonLocalizedStrings.GetTaskPage)));
        }

        /// <summary>
        /// Non-null only while GroupPagesIntoSection runs its synchronous call to
        /// applyChangesButtonClicked.
        /// </summary>
        public List<PageControl> PagesToGroupIntoSection { get; set; }

        /// <summary>
        /// Sets the pages, runs the same apply step as the toolbar button, then clears the property
        /// again.
        /// </summary>
        public void GroupPagesIntoSection(List<PageControl> pages)
        {
            PagesToGroupIntoSection = pages;
            applyChangesButtonClicked(this, null);
            PagesToGroupIntoSection = null;
        }

        /// <summary>
        /// Chooses between recognizing the task again and only checking rules. Recognition is
        /// needed when a document with a positive Id has a pending template change
        /// (ChangedTemplateId &gt;= 0) or is not on the last template version, or when any page has
        /// a non-empty section that differs from its initial one. A page whose section was cleared
        /// to "" does not count.
        /// </summary>
        void applyChangesButtonClicked(object sender, RoutedEventArgs e)
        {
            bool isChanged = false;
            foreach (DocumentControl document in App.DocumentControls)
            {
                if (document.Id > 0 && (document.ChangedTemplateId >= 0 || !document.IsLastTemplateVersion))
                {
                    isChanged = true;
                    break;
                }

                // This break leaves only the page loop; the check after it carries the result out
                // of the document loop.
                foreach (PageControl page in document.Pages)
                {
                    if (page.SectionName != page.InitialSectionName && !string.IsNullOrEmpty(page.SectionName))
                    {
                        isChanged = true;
                        break;
                    }
                }

                if (isChanged)
                    break;
            }

            if (isChanged)
            {
                _thumbnailPresenter.RecognizeTask();
            }
            else
            {
                _thumbnailPresenter.CheckRules();
            }
        }

        /// <summary>
        /// With errors the user confirms export in a prompt defaulting to No; without errors export
        /// runs directly.
        /// </summary>
        void exportButtonClicked(object sender, RoutedEventArgs e)
        {
            if (_hasBatchAnyErrors)
            {
                YesNoWindow promptWindow = new YesNoWindow(StrRes.ExportPrompt, DialogButton.No);
                promptWindow.Closed += exportPromptClosed;
                promptWindow.Show();
            }
            else
            {
                _thumbnailPresenter.ExportTask();
            }
        }

        void exportPromptClosed(object sender, EventArgs e)
        {
            var promptWindow = (YesNoWindow)sender;
            if (promptWindow.UserChoice == DialogButton.Yes)
            {
                _thumbnailPresenter.ExportTask();
            }
        }

        /// <summary>
        /// The presenter's IsSplittingDocuments is the source of truth; isSplittingDocumentsChanged
        /// feeds it back to the toggle, so the button follows even when the presenter changes the
        /// mode itself.
        /// </summary>
        void splitButtonChecked(object sender, RoutedEventArgs e)
        {
            _thumbnailPresenter.IsSplittingDocuments = true;
        }

        void splitButtonUnchecked(object sender, RoutedEventArgs e)
        {
            _thumbnailPresenter.IsSplittingDocuments = false;
        }

        void isSplittingDocumentsChanged(object sender, EventArgs e)
        {
            SplitButton.IsChecked = _thumbnailPresenter.IsSplittingDocuments;
            SplitButton.Background = _thumbnailPresenter.IsSplittingDocuments ? App.GetXamlBrush("SplitModeBrush") : ColorTools.TransparentBrush;
        }

        void mergeButtonClicked(object sender, RoutedEventArgs e)
        {
            _thumbnailPresenter.MergeSelectedDocuments();
        }

        void selectionChanged(object sender, EventArgs e)
        {
            MergeButton.IsEnabled = _thumbnailPresenter.CanMergeDocuments;
            ChangeTemplateButton.IsEnabled = canChangeTemplate();
            SetSectionButtonIsEnabled();
        }

        void changeTemplateClicked(object sender, RoutedEventArgs e)
        {
            showTemplateWindow();
        }

        /// <summary>
        /// Requires an active document; the keyboard shortcut checks for one, and the button's
        /// enabled state follows canChangeTemplate.
        /// </summary>
        void showTemplateWindow()
        {
            var window = new TemplateChildWindow(this, _thumbnailPresenter.ActiveDocument.CurrentTemplateId);
            keepFocus(window);
            window.Closed += templateWindowClosed;
            window.Show();
        }

        /// <summary>
        /// A negative SelectedTemplateId means nothing was chosen. Otherwise each selected document
        /// on a different template records an undo step with its previous ChangedTemplateId and
        /// IsChanged, then takes the new id.
        /// </summary>
        void templateWindowClosed(object sender, EventArgs e)
        {
            var window = (TemplateChildWindow)sender;
            var newTemplateId = window.SelectedTemplateId;
            if (newTemplateId >= 0)
            {
                var undoableOperations = new List<IUndoablePageOperation>();
                foreach (DocumentControl document in App.DocumentControls)
                {
                    if (document.State.IsSelected() && document.CurrentTemplateId != newTemplateId)
                    {
                        undoableOperations.Add(new ChangeTemplateOperation(document, document.ChangedTemplateId, newTemplateId, document.IsChanged));
                        document.ChangedTemplateId = newTemplateId;

                        // Template id 0 has no sections, so every non-empty section name on the
                        // document's pages is cleared, with the old values recorded for undo.
                        if (newTemplateId == 0)
                        {
                            foreach (PageControl page in document.Pages)
                            {
                                if (page.SectionName != "")
                                {
                                    var changeSectionOperation = new ChangeSectionOperation(page, page.SectionName, "", page.IsChanged, page.Document.IsChanged);
                                    undoableOperations.Add(changeSectionOperation);
                                    page.SectionName = "";
                                    page.IsChanged = true;
                                    page.Document.IsChanged = true;
                                }
                            }
                        }
                    }
                }

                // All changes from one dialog form a single group so one undo reverts them
                // together; nothing is added when no document changed.
                if (!undoableOperations.IsEmpty())
                {
                    _thumbnailPresenter.UndoableOperations.AddOperation(new UndoableOperationGroup(undoableOperations.ToArray()));
                }
            }
        }

        void sectionButtonClicked(object sender, RoutedEventArgs e)
        {
            showSectionWindow();
        }

        void previousErrorClicked(object sender, RoutedEventArgs e)
        {
            _thumbnailPresenter.GoToPreviousError();
        }

        void nextErrorClicked(object sender, RoutedEventArgs e)
        {
            _thumbnailPresenter.GoToNextError();
        }

        void showSectionWindow()
        {
            var window = new SectionChildWindow(_thumbnailPresenter.ActivePage, this);
            keepFocus(window);
            window.Closed += sectionWindowClosed;
            window.Show();
        }

        void sectionWindowClosed(object sender, EventArgs e)
        {
            var window = (SectionChildWindow)sender;
            //Dialog result == true - user clicked OK, false - user clicked Cancel, null = the dialog was closed by pressing Close Button or "ESC"
            if (window.DialogResult == true)
            {
                _thumbnailPresenter.ChangeSectionsOfSelectedPages(window.SelectedSection);
            }
        }

        /// <summary>
        /// Ignores keys while a waiting window is shown, and handles arrow keys first. Shortcuts
        /// using HasAllKeys also fire with extra modifiers held (Ctrl+Shift+A still selects all),
        /// while those compared with == need exactly the listed modifiers.
        /// </summary>
        void keyPressed(object sender, KeyEventArgs e)
        {
            if (App.IsWaitingWindowShowing())
            {
                return;
            }

            if (moveActivePage(e.Key))
            {
                return;
            }

            switch (e.Key)
            {
                // Delete prompts regardless of modifiers or selection, exactly as the toolbar
                // button does.
                case Key.Delete:
                    YesNoWindow promptWindow = new YesNoWindow(StrRes.DeletePrompt, DialogButton.Yes);
                    promptWindow.Closed += deletePromptClosed;
                    promptWindow.Show();
                    break;
                case Key.A:
                    if (Keyboard.Modifiers.HasAllKeys(ModifierKeys.Control))
                        _thumbnailPresenter.SelectAllPages();
                    break;
                case Key.B:
                    if (Keyboard.Modifiers == (ModifierKeys.Shift | ModifierKeys.Control))
                        closeButtonClicked(this, null);
                    break;
                case Key.F9:
                    if (!App.DocumentControls.IsEmpty())
                    {
                        _thumbnailPresenter.RunDataVerification();
                    }

                    break;
                case Key.M:
                    if (Keyboard.Modifiers.HasAllKeys(ModifierKeys.Alt | ModifierKeys.Control) && _thumbnailPresenter.CanMergeDocuments)
                    {
                        _thumbnailPresenter.MergeSelectedDocuments();
                    }

                    break;
                case Key.Q:
                    if (Keyboard.Modifiers.HasAllKeys(ModifierKeys.Alt | ModifierKeys.Control))
                    {
                        showLogWindow();
                    }

                    break;
                // Both rotation shortcuts are gated by rotate button states, so they are blocked
                // during the 300 ms pause after a button rotation; they do not start that pause
                // themselves.
                case Key.R:
                    if (Keyboard.Modifiers.HasAllKeys(ModifierKeys.Alt | ModifierKeys.Control) && RotateCwButton.IsEnabled)
                    {
                        _thumbnailPresenter.RotateSelectedPagesCounterclockwise();
                    }
                    else if (Keyboard.Modifiers.HasAllKeys(ModifierKeys.Shift | ModifierKeys.Control) && RotateCcwButton.IsEnabled)
                    {
                        _thumbnailPresenter.RotateSelectedPagesClockwise();
                    }

                    break;
                case Key.S:
                    if (Keyboard.Modifiers.HasAllKeys(ModifierKeys.Shift | ModifierKeys.Control))
                    {
                        applyChangesButtonClicked(this, null);
                    }

                    break;
                case Key.T:
                    if (Keyboard.Modifiers.HasAllKeys(ModifierKeys.Alt | ModifierKeys.Control) && _thumbnailPresenter.ActiveDocument != null)
                    {
                        showTemplateWindow();
                    }

                    break;
                case Key.U:
                    if (Keyboard.Modifiers == ModifierKeys.Control)
                    {
                        exportButtonClicked(this, null);
                    }

                    break;
                case Key.V:
                    if (Keyboard.Modifiers.HasAllKeys(ModifierKeys.Control) && _thumbnailPresenter.CanPastePagesFromClipboard)
                    {
                        _thumbnailPresenter.PastePagesFromClipboard();
                    }

                    break;
                case Key.X:
                    if (Keyboard.Modifiers.HasAllKeys(ModifierKeys.Control) && CutButton.IsEnabled)
                    {
                        _thumbnailPresenter.CutSelectedPagesToClipboard();
                    }

                    break;
                case Key.Y:
                    if (Keyboard.Modifiers.HasAllKeys(ModifierKeys.Control) && _thumbnailPresenter.UndoableOperations.CanRedo)
                    {
                        _thumbnailPresenter.UndoableOperations.Redo();
                    }

                    break;
                case Key.Z:
                    if (Keyboard.Modifiers.HasAllKeys(ModifierKeys.Control) && _thumbnailPresenter.UndoableOperations.CanUndo)
                    {
                        _thumbnailPresenter.UndoableOperations.Undo();
                    }

                    break;
                case Key.Add:
                    if (Keyboard.Modifiers == ModifierKeys.Control)
                    {
                        PageImageControl.ChangeZoom(true, null);
                    }

                    break;
                case Key.Subtract:
                    if (Keyboard.Modifiers == ModifierKeys.Control)
                    {
                        PageImageControl.ChangeZoom(false, null);
                    }

                    break;
                // Exactly Shift+F8 goes to the previous error; F8 with any other modifier state
                // goes to the next.
                case Key.F8:
                    if (Keyboard.Modifiers == ModifierKeys.Shift)
                    {
                        _thumbnailPresenter.GoToPreviousError();
                    }
                    else
                    {
                        _thumbnailPresenter.GoToNextError();
                    }

                    break;
            }
        }

        // Moves the active page or extends the selection (if shift key is held down) and returns true if a navigation key was pressed.
        bool moveActivePage(Key key)
        {
            // Returns true for the four arrow keys whatever the presenter did, so keyPressed stops
            // there; Shift is tested with HasAllKeys, so Ctrl+Shift+arrow also extends the
            // selection.
            switch (key)
            {
                case Key.Left:
                    if (Keyboard.Modifiers.HasAllKeys(ModifierKeys.Shift))
                        _thumbnailPresenter.ExtendSelectionHorizontally(false);
                    else
                        _thumbnailPresenter.MoveActivePageHorizontally(false);
                    return true;
                case Key.Right:
                    if (Keyboard.Modifiers.HasAllKeys(ModifierKeys.Shift))
                        _thumbnailPresenter.ExtendSelectionHorizontally(true);
                    else
                        _thumbnailPresenter.MoveActivePageHorizontally(true);
                    return true;
                case Key.Up:
                    if (Keyboard.Modifiers.HasAllKeys(ModifierKeys.Shift))
                        _thumbnailPresenter.ExtendSelectionVertically(false);
                    else
                        _thumbnailPresenter.MoveActivePageVertically(false);
                    return true;
                case Key.Down:
                    if (Keyboard.Modifiers.HasAllKeys(ModifierKeys.Shift))
                        _thumbnailPresenter.ExtendSelectionVertically(true);
                    else
                        _thumbnailPresenter.MoveActivePageVertically(true);
                    return true;
                default:
                    return false;
            }
        }

        void showLogWindow()
        {
            var window = new LogChildWindow();
            keepFocus(window);
            window.Show();
        }

        void settingsButtonMouseEnter(object sender, MouseEventArgs e)
        {
            SettingsButton.Background = App.GetXamlBrush("SettingsButtonBrush");
        }

        void settingsButtonMouseLeave(object sender, MouseEventArgs e)
        {
            SettingsButton.Background = ColorTools.TransparentBrush;
        }

        void settingsButtonClicked(object sender, RoutedEventArgs e)
        {
            // Maps the button's top-left corner into the current page and adds its size to reach
            // its bottom-right corner. A 24x24 button at (800, 10) opens the menu at (824, 34).
            GeneralTransform point = SettingsButton.TransformToVisual(App.ControlTreeRoot.CurrentPage);
            App.ControlTreeRoot.ShowMainMenu(new Point(point.Transform(new Point()).X + SettingsButton.ActualWidth,
                                                       point.Transform(new Point()).Y + SettingsButton.ActualHeight));
        }

        /// <summary>
        /// Totals the error counts of every document whose XML is loaded and skips the rest. Format
        /// errors include format warnings, and uncertainty adds uncertain fields and characters.
        /// </summary>
        void updateErrorCount()
        {
            int assemblingErrorCount = 0;
            int ruleErrorCount = 0;
            int ruleWarningCount = 0;
            int formatErrorCount = 0;
            int unmatchedErrorCount = 0;
            int uncertainErrorCount = 0;

            foreach (DocumentControl document in App.DocumentControls)
            {
                if (document.DocumentXml != null)
                {
                    var documentErrorCount = document.DocumentXml.CalculateErrorCount();
                    assemblingErrorCount += documentErrorCount.AssemblingErrorCount;
                    ruleErrorCount += documentErrorCount.RuleErrorCount;
                    ruleWarningCount += documentErrorCount.RuleWarningCount;
                    formatErrorCount += documentErrorCount.FormatErrorCount + documentErrorCount.FormatWarningCount;
                    unmatchedErrorCount += documentErrorCount.UnmatchedErrorCount;
                    uncertainErrorCount += documentErrorCount.UncertainFieldCount + documentErrorCount.UncertainCharacterCount;
                }
            }

            setErrorCount(assemblingErrorCount, AssemblingErrorImage, AssemblingErrorTextBlock);

            // The error icon wins over the warning icon; with neither, the previous image source
            // is kept.
            if (ruleErrorCount > 0)
            {
                RuleErrorImage.Source = new BitmapImage(new Uri("../Images/RuleError.png", UriKind.Relative));
            }
            else if (ruleWarningCount > 0)
            {
                RuleErrorImage.Source = new BitmapImage(new Uri("../Images/RuleWarning.png", UriKind.Relative));
            }

            // Visibility follows ruleErrorCount only, so rule warnings alone leave the rule
            // indicator hidden.
            setErrorCount(ruleErrorCount, RuleErrorImage, RuleErrorTextBlock);
            setErrorCount(formatErrorCount, FormatErrorImage, FormatErrorTextBlock);
            setErrorCount(unmatchedErrorCount, UnmatchedErrorImage, UnmatchedErrorTextBlock);
            setErrorCount(uncertainErrorCount, UncertaintyImage, UncertaintyTextBlock);

            // Rule warnings do not make the batch count as having errors, but format warnings do
            // because they were added into formatErrorCount.
            _hasBatchAnyErrors = assemblingErrorCount > 0 || ruleErrorCount > 0 || formatErrorCount > 0
                || unmatchedErrorCount > 0 || uncertainErrorCount > 0;
        }

        /// <summary>
        /// Hides the image and text when the count is zero or less; the text is updated either way.
        /// </summary>
        static void setErrorCount(int errorCount, Image errorImage, TextBlock errorTextBlock)
        {
            errorImage.Visibility = errorCount > 0 ? Visibility.Visible : Visibility.Collapsed;
            errorTextBlock.Visibility = errorCount > 0 ? Visibility.Visible : Visibility.Collapsed;
            errorTextBlock.Text = errorCount.ToString();
        }

        /// <summary>
        /// Asynchronous; the result only affects the integrity error text block.
        /// </summary>
        void showBatchIntegrityErrors()
        {
            var appService = new AsyncApplicationServer();
            appService.BatchProperties2Received += batchErrorsReceived;
            appService.ExecuteGetBatchProperties2();
        }

        void batchErrorsReceived(object sender, ResultReceivedEventArgs<Verification.ApplicationServer.DetailedBatch2> e)
        {
            // A failed request is treated like an empty error text, so the block is collapsed.
            var errorText = e.IsSuccessful ? e.Result.ErrorText : string.Empty;
            if (string.IsNullOrEmpty(errorText))
            {
                BatchIntegrityErrorTextBlock.Visibility = Visibility.Collapsed;
            }
            else
            {
                BatchIntegrityErrorTextBlock.Visibility = Visibility.Visible;
                BatchIntegrityErrorTextBlock.Text = errorText;
            }
        }
    }
}
