/*
 * Drives the thumbnail view of a batch task. Loading is a chain of asynchronous server calls, each
 * completion handler starting the next: batch type, then templates, then the document list, then
 * each document's XML one at a time, and only then the thumbnail panel, error counts and toolbar.
 * A failure at any loading step shows an error window, and closing it runs the Close path. Once
 * loaded, toolbar buttons and keyboard shortcuts forward to a ThumbnailPresenter, which holds
 * selection, clipboard and the undo list, and this page listens to its events to keep button
 * states current. Closing, cancelling, postponing, exporting or routing the task ends by
 * navigating the browser away, with a prompt first when any document is changed or deleted.
 */
using System;
using System.Windows;
using System.Windows.Browser;
using System.Windows.Controls;
using System.Windows.Input;
using System.Collections.Generic;
using System.Windows.Media;
using System.Windows.Threading;
using Torlatix.WelleLia.WebStations.Verification;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.TaskView
{
    public partial class ThumbnailPage : UserControl
    {
        /// <summary>
        /// Set once templatesReceived succeeds, and the template body of every loaded document XML
        /// is added to it afterwards. It is null until then, so SetSectionButtonIsEnabled and the
        /// Templates property assume loading has reached that point.
        /// </summary>
        ProjectTemplates _templates;

        /// <summary>
        /// Created in templatesReceived and null before the templates arrive. Toolbar handlers,
        /// keyPressed and the update methods all dereference it, so they rely on it already
        /// existing.
        /// </summary>
        ThumbnailPresenter _thumbnailPresenter;
        /// <summary>
        /// Recomputed by updateErrorCount from the summed counts, and rule warnings alone never set
        /// it. documentsLoaded reads it to choose between auto-export and the no-errors notice, and
        /// exportButtonClicked reads it to decide whether to ask first.
        /// </summary>
        bool _hasBatchAnyErrors;
        /// <summary>
        /// Both the index of the next document whose XML is fetched and the number fetched so far.
        /// documentLoaded stores each XML at this index before incrementing, which keeps the
        /// fetched XML aligned with DocumentControls.
        /// </summary>
        int _loadedXmlCount;
        /// <summary>
        /// Held by this page, unlike the document lists kept on App, so it starts empty each time
        /// the page is constructed.
        /// </summary>
        List<PageControl> _deletedPages = new List<PageControl>();

        /// <summary>
        /// Static because keepFocus and returnFocusOnClosed are static, so it is shared by all
        /// instances. Only one remembered control is held: a later keepFocus replaces the earlier
        /// one, and the first window to close restores focus to it and clears it.
        /// </summary>
        static Control focusControl;

        public ThumbnailPage()
        {
            InitializeComponent();

            // Calls a script function on the hosting page with the argument "enableCustomization".
            // Only a case-insensitive match with "True" hides the header and shows the footer; a
            // null or any other result keeps the default layout.
            if (String.Equals((string)HtmlPage.Window.Invoke("gsGetAttribute", "enableCustomization"), bool.TrueString, StringComparison.OrdinalIgnoreCase))
            {
                HeaderGrid.Visibility = Visibility.Collapsed;
                TORLATIXFooter.Visibility = Visibility.Visible;
            }

            // pageLoaded reads RootGrid.ActualHeight, which is zero until layout has run, so the
            // loading chain is hooked to Loaded rather than started in the constructor.
            Loaded += new RoutedEventHandler(pageLoaded);
            KeyDown += new KeyEventHandler(keyPressed);
            SizeChanged += new SizeChangedEventHandler(pageSizeChanged);

            // Shows the full user name when there is one and falls back to the login for a null or
            // empty full name.
            if (String.IsNullOrEmpty(App.GeneralInformation.FullUserName))
            {
                UserTextBlock.Text = App.GeneralInformation.UserLogin;
            }
            else
            {
                UserTextBlock.Text = App.GeneralInformation.FullUserName;
            }
            ProjectTextBlock.Text = App.GeneralInformation.ProjectName;

            HtmlPage.Document.SetProperty(NonLocalizedStrings.HtmlTitle, StrRes.ThumbnailViewTitle);

            // The column width is saved when the splitter releases the mouse, once per drag rather
            // than on every move.
            VerticalSplitter.LostMouseCapture += new MouseEventHandler(verticalSplitterLostMouseCapture);
        }

        /// <summary>
        /// The document lists live on App, so they outlast this page; documentsReceived reuses them
        /// whenever they are not empty.
        /// </summary>
        public List<DocumentControl> DocumentControls
        {
            get { return App.DocumentControls; }
        }

        public List<PageControl> DeletedPages
        {
            get { return _deletedPages; }
        }

        public List<DocumentControl> DeletedDocuments
        {
            get { return App.DeletedDocuments; }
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
        /// The section button is enabled only when all of these hold: there is a document, layout
        /// may be modified, the active document's current template has a body in _templates, and
        /// every selected page belongs to the active document. The first failing check disables the
        /// button and returns. Called from updateButtonIsEnabled and selectionChanged.
        /// </summary>
        public void SetSectionButtonIsEnabled()
        {
            if (DocumentControls.IsEmpty() || !App.CanModifyDocumentLayout)
            {
                SectionButton.IsEnabled = false;
                return;
            }

            // A template without a loaded body offers no sections. This check reads ActiveDocument
            // without a null test, so it relies on one being set whenever documents exist.
            if (_templates.GetTemplateBody(_thumbnailPresenter.ActiveDocument.CurrentTemplateId) == null)
            {
                SectionButton.IsEnabled = false;
                return;
            }

            // A selection that spans documents disables the button. For example, one page in the
            // active document plus one page in another document gives false.
            foreach (PageControl pageControl in _thumbnailPresenter.SelectedPages)
            {
                if (pageControl.Document != _thumbnailPresenter.ActiveDocument)
                {
                    SectionButton.IsEnabled = false;
                    return;
                }
            }

            SectionButton.IsEnabled = true;
        }

        /// <summary>
        /// Starts the loading chain. If the batch type is not cached yet, it subscribes and
        /// requests it. Otherwise it calls the completion handler directly with a null error, so
        /// both paths continue the same way.
        /// </summary>
        void pageLoaded(object sender, RoutedEventArgs e)
        {
            if (App.BatchTypes.GetBatchType(App.GeneralInformation.BatchTypeId) == null)
            {
                App.BatchTypes.BatchTypeLoaded += currentBatchTypeLoaded;
                App.BatchTypes.LoadBatchType(App.GeneralInformation.BatchTypeId);
                ApplicationLogger.WriteMessageToLog("Start loading batch type...");
            }
            else
            {
                currentBatchTypeLoaded(this, new RequestCompletedEventArgs(null));
            }

            // Caps the comment area at a quarter of the page height, for example 200 for an
            // 800-pixel root grid.
            CommentTextBlock.MaxHeight = RootGrid.ActualHeight / 4;
        }

        /// <summary>
        /// Continues the chain once the batch type is available. It unsubscribes first, so a later
        /// BatchTypeLoaded does not re-enter this method, and then requests the templates. The
        /// column width and task buttons are set up while the templates load; initTaskButtons needs
        /// the batch type to be cached, because canSendToRescanning reads it.
        /// </summary>
        void currentBatchTypeLoaded(object sender, RequestCompletedEventArgs e)
        {
			App.BatchTypes.BatchTypeLoaded -= currentBatchTypeLoaded;
			
			// On failure the waiting window is hidden and an information window is shown; closing
			// that window runs closeButtonClicked, which leaves the page.
			if (e.Error != null)
            {
                ApplicationLogger.WriteMessageToLog("Exception during receiving batch type.");
                ApplicationLogger.WriteExceptionToLog(e.Error);
                App.HideWaitingWindow();

                InformationChildWindow confirmationWindow = new InformationChildWindow(StrRes.DocumentXmlLoadingError);
                keepFocus(confirmationWindow);
                confirmationWindow.Closed += errorWindowClosed;
                confirmationWindow.Show();
                return;
            }

            AsyncApplicationServer asyncServer = new AsyncApplicationServer();
            asyncServer.TemplatesReceived += templatesReceived;
            asyncServer.ExecuteGetTemplates();
            ApplicationLogger.WriteMessageToLog("Start loading templates...");

            // A stored width of zero keeps the width defined in XAML.
            if (App.CurrentUserSettings.PageImageViewColumnWidth != 0)
			{
                PageImageViewColumn.Width = new GridLength(App.CurrentUserSettings.PageImageViewColumnWidth);
            }

            initTaskButtons();
        }

        /// <summary>
        /// Keeps the image column from growing so wide that the thumbnail column falls below its
        /// minimum. For example, a 1000-pixel grid, a 6-pixel splitter and a 200-pixel thumbnail
        /// minimum give a maximum of 794. If the difference drops below the image column's own
        /// MinWidth, Math.Max keeps MaxWidth equal to MinWidth, so the two limits never conflict.
        /// </summary>
        void pageSizeChanged(object sender, RoutedEventArgs e)
        {
            PageImageViewColumn.MaxWidth = Math.Max(PageImageViewColumn.MinWidth, ViewGrid.ActualWidth - VerticalSplitter.ActualWidth - ThumbnailViewColumn.MinWidth);
        }

        /// <summary>
        /// Second loading step. It stores the templates, builds the presenter and wires its events,
        /// hands this page to PageThumbnails.Initialize, and then requests the document list. The
        /// presenter is created before that Initialize call, so it is already available through
        /// Presenter.
        /// </summary>
        void templatesReceived(object sender, TemplatesReceivedEventArgs e)
        {
			if (e.Error != null)
            {
                ApplicationLogger.WriteMessageToLog("Exception during receiving templates.");
                ApplicationLogger.WriteExceptionToLog(e.Error);
                App.HideWaitingWindow();

                UnexpectedErrorChildWindow unexpectedErrorWindow = new UnexpectedErrorChildWindow(StrRes.UnexpectedErrorTitle, StrRes.DocumentXmlLoadingError);
                keepFocus(unexpectedErrorWindow);
                unexpectedErrorWindow.Closed += errorWindowClosed;
                unexpectedErrorWindow.Show();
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
            PageThumbnails.Initialize(this);

            AsyncApplicationServer asyncServer = new AsyncApplicationServer();
            asyncServer.DocumentsReceived += documentsReceived;
            asyncServer.ExecuteGetDocuments();
            ApplicationLogger.WriteMessageToLog("Start loading document properties...");
        }

        /// <summary>
        /// Third loading step. Focus moves to the plugin and then to this control, so key presses
        /// reach keyPressed, which is attached to this control's KeyDown.
        /// </summary>
        void documentsReceived(object sender, DocumentsReceivedEventArgs e)
        {
            ApplicationLogger.WriteMessageToLog("Document properties loaded.");

            HtmlPage.Plugin.Focus();
            Focus();

            // When App already holds document controls, those are reused. Their template bodies
            // are added to the new _templates, each is pointed at this page instance, and
            // documentsLoaded(false) refreshes the existing panel instead of fetching XML again.
            // The received document list is used only when no controls exist.
            if (!App.DocumentControls.IsEmpty())
            {
                ApplicationLogger.WriteMessageToLog("Use saved document controls.");
                ApplicationLogger.WriteMessageToLog("Update parent page in document controls.");
                foreach (DocumentControl documentControl in App.DocumentControls)
                {
                    if (documentControl.DocumentXml != null && documentControl.DocumentXml.Template != null)
                    {
                        _templates.AddTemplateBody(documentControl.DocumentXml.Template);
                    }
                    documentControl.UpdateThumbnailPage(this);
                }

                documentsLoaded(false);
            }
            else
            {
                // A failed request ends the chain here, showing an error window that leaves the
                // page when closed.
                if (e.Error != null)
                {
                    ApplicationLogger.WriteMessageToLog("Exception during receiving document information.");
                    ApplicationLogger.WriteExceptionToLog(e.Error);
                    App.HideWaitingWindow();

                    UnexpectedErrorChildWindow errorWindow = new UnexpectedErrorChildWindow(StrRes.UnexpectedErrorTitle, StrRes.DocumentXmlLoadingError);
                    errorWindow.Closed += errorWindowClosed;
                    keepFocus(errorWindow);
                    errorWindow.Show();
					return;
                }
				
                // Reset so the fetch starts with the first document. A null result or a null list
                // creates no controls, and loadNextDocumentXml then finishes at once with zero
                // documents.
                _loadedXmlCount = 0;
                if (e.Documents != null && e.Documents.Documents != null)
                {
                    ApplicationLogger.WriteMessageToLog("Count = " + e.Documents.Documents.Count);
                    ApplicationLogger.WriteMessageToLog("Xml count = " + _loadedXmlCount);
                    foreach (TaskDocument taskDocument in e.Documents.Documents)
                    {
                        List<PageControl> pages = new List<PageControl>();
                        // Each page control is built from its page id and version, and the
                        // document control receives its pages in the order the server returned
                        // them.
                        foreach (TaskPage page in taskDocument.Pages)
                        {
                            pages.Add(new PageControl(page.PageId, page.Version, this));
                        }
                        DocumentControls.Add(new DocumentControl(taskDocument.DocumentId, pages, this));
                    }
                }
                loadNextDocumentXml();
            }
        }

        /// <summary>
        /// Loop step of the sequential XML fetch. With three documents it loads indices 0, 1 and 2;
        /// when _loadedXmlCount reaches 3 it calls documentsLoaded(true). With no documents it
        /// finishes immediately.
        /// </summary>
        void loadNextDocumentXml()
        {
            if (_loadedXmlCount >= DocumentControls.Count)
            {
                documentsLoaded(true);
                return;
            }

            loadOneDocumentXml();
        }

        /// <summary>
        /// Builds the request for the document at _loadedXmlCount from the session-wide values in
        /// App.GeneralInformation plus this document's id and version, all passed as strings. It
        /// then starts the loader, and documentLoaded resumes the loop.
        /// </summary>
        void loadOneDocumentXml()
        {
            ApplicationLogger.WriteMessageToLog("Start loading document xml...");

            DocumentControl documentControl = DocumentControls[_loadedXmlCount];

            ApplicationLogger.WriteMessageToLog("Document index = " + _loadedXmlCount);
            ApplicationLogger.WriteMessageToLog("Project id = " + App.GeneralInformation.ProjectId);
            ApplicationLogger.WriteMessageToLog("Document id = " + documentControl.Id);

            DocumentInformation docInfo = new DocumentInformation(
                App.GeneralInformation.FileServiceUri.AbsoluteUri,
                App.GeneralInformation.DatabaseGuid.ToString(),
                App.GeneralInformation.SessionId.ToString(),
                App.GeneralInformation.ProjectId.ToString(),
                App.GeneralInformation.ProjectGuid.ToString(),
                App.GeneralInformation.BatchId.ToString(),
                documentControl.Id.ToString(),
                documentControl.Version.ToString(),
                App.GeneralInformation.TaskId.ToString(),
                App.GeneralInformation.UserId.ToString(),
                App.GeneralInformation.UserDomainAndLogin,
                App.GeneralInformation.MachineName,
                App.GeneralInformation.UserLogin,
                App.GeneralInformation.UserDomain,
                App.GeneralInformation.UserPassword);

            VerificationDocumentLoader loader = new VerificationDocumentLoader(
                docInfo,
                false,
                null);
            loader.DocumentLoaded += documentLoaded;
            loader.Load();
        }

        /// <summary>
        /// Stores the loaded XML on the control at the current index, adds the document's template
        /// body when there is one, and then advances to the next document. An error stops the loop,
        /// so documents after the failing one are not fetched.
        /// </summary>
        void documentLoaded(object sender, RequestCompletedEventArgs e)
        {
            if (e.Error != null)
            {
                ApplicationLogger.WriteMessageToLog("Exception during loading document.");
                ApplicationLogger.WriteExceptionToLog(e.Error);
                App.HideWaitingWindow();

                UnexpectedErrorChildWindow errorWindow = new UnexpectedErrorChildWindow(StrRes.UnexpectedErrorTitle, StrRes.DocumentXmlLoadingError);
                keepFocus(errorWindow);
                errorWindow.Closed += errorWindowClosed;
                errorWindow.Show();
				return;
            }

            ApplicationLogger.WriteMessageToLog("Document xml loaded.");

            // The sender is the loader created in loadOneDocumentXml, so this cast holds.
            VerificationDocumentLoader loader = (VerificationDocumentLoader)sender;
            if (loader.Document.Template != null)
            {
                _templates.AddTemplateBody(loader.Document.Template);
            }
            // Written at _loadedXmlCount before the increment below, which ties this XML to the
            // control it was requested for.
            App.DocumentControls[_loadedXmlCount].DocumentXml = loader.Document;
            ApplicationLogger.WriteMessageToLog("Document id = " + loader.Document.Information.DocumentId);

            _loadedXmlCount++;
            loadNextDocumentXml();
        }

        /// <summary>
        /// Every loading-failure window routes here, so closing one behaves like pressing Close:
        /// with no changes the session is closed and the browser navigates away.
        /// </summary>
        void errorWindowClosed(object sender, EventArgs e)
        {
            closeButtonClicked(this, null);
        }

        /// <summary>
        /// Final loading step. needCreateDocuments is true for freshly fetched documents, which
        /// fills the panel and activates the first page of the first document. It is false for
        /// reused controls, which only refreshes the panel. Error counts are computed before
        /// anything below reads _hasBatchAnyErrors.
        /// </summary>
        void documentsLoaded(bool needCreateDocuments)
        {
            ApplicationLogger.WriteMessageToLog("Xml for all documents loaded.");

            if (needCreateDocuments)
            {
                PageThumbnails.AddDocumentsToPanel();
                if (!DocumentControls.IsEmpty())
                {
                    _thumbnailPresenter.MakeFirstPageOfDocumentActive(DocumentControls[0]);
                }
            }
            else
            {
                PageThumbnails.UpdateDocuments();
            }            
            updateErrorCount();

            PageImageControl.Initialize(this);
            App.HideWaitingWindow();
            // When an e-form is needed and the first document is not unprocessed, the document
            // editor opens for it and none of the toolbar setup below runs.
            if (DocumentControls.Count > 0 && App.GeneralInformation.NeedEForm && !DocumentControls[0].DocumentXml.IsUnprocessed)
            {
                App.OpenDocumentEditor(DocumentControls[0].Id);
            }
            else
            {
                // With no errors, an empty batch is exported straight away and setup stops there.
                // Otherwise a notification reports that the batch has no errors, and setup
                // continues.
                if (!_hasBatchAnyErrors)
                {
                    if (DocumentControls.Count == 0)
                    {
                        _thumbnailPresenter.ExportTask();
                        return;
                    }
                    else
                    {
                        NotificationChildWindow wnd = new NotificationChildWindow(StrRes.BatchHasNoErrors, 1500);
                        keepFocus(wnd);
                        wnd.Show();
                    }
                }
                // Button states, the Apply label, the batch integrity message and the task comment
                // are set last. The last two are asynchronous and fill in when their replies
                // arrive.
                updateButtonIsEnabled();
                updateApplyButtonText();
                showBatchIntegrityErrors();
                showComment();
            }
        }

        /// <summary>
        /// Remembers the focused control so that returnFocusOnClosed can give focus back when this
        /// window closes. If the focused element is not a Control, the cast yields null and nothing
        /// is restored.
        /// </summary>
        static void keepFocus(ChildWindow wnd)
        {
            focusControl = FocusManager.GetFocusedElement() as Control;
            wnd.Closed += returnFocusOnClosed;
        }

        /// <summary>
        /// Restores focus to the remembered control and clears it; with nothing remembered it does
        /// nothing.
        /// </summary>
        static void returnFocusOnClosed(object sender, EventArgs e)
        {
            if (focusControl != null)
            {
                focusControl.Focus();
                focusControl = null;
            }
        }

        /// <summary>
        /// Saves only when the width has changed, comparing the truncated ActualWidth with the
        /// stored integer. For example, 412.7 truncates to 412, which equals a stored 412, so
        /// nothing is saved.
        /// </summary>
        void verticalSplitterLostMouseCapture(object sender, RoutedEventArgs e)
        {
            if ((int)PageImageViewColumn.ActualWidth != App.CurrentUserSettings.PageImageViewColumnWidth)
            {
                savePageImageViewColumnWidth();
            }
        }

        /// <summary>
        /// Widths below the column minimum are not stored, so a saved width is at least the
        /// MinWidth that applied when it was saved.
        /// </summary>
        void savePageImageViewColumnWidth()
        {
            int width = (int)PageImageViewColumn.ActualWidth;
            if (width >= PageImageViewColumn.MinWidth)
            {
                App.CurrentUserSettings.PageImageViewColumnWidth = width;
            }
        }

        /// <summary>
        /// Mirrors the presenter's paste availability whenever its clipboard state changes.
        /// </summary>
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

        /// <summary>
        /// Deletion asks first, with Yes as the default, and deletePromptClosed acts only on Yes.
        /// The Delete key opens the same prompt.
        /// </summary>
        void deleteButtonClicked(object sender, RoutedEventArgs e)
        {
            YesNoWindow deletionPromptWindow = new YesNoWindow(StrRes.DeletePrompt, DialogButton.Yes);
            deletionPromptWindow.Closed += deletePromptClosed;
            deletionPromptWindow.Show();
        }

        void deletePromptClosed(object sender, EventArgs e)
        {
            YesNoWindow deletionPromptWindow = (YesNoWindow)sender;
            if (deletionPromptWindow.UserChoice == DialogButton.Yes)
            {
                _thumbnailPresenter.DeleteSelectedPages();
            }
        }

        /// <summary>
        /// Each rotation button locks the rotation and Undo buttons for 300 ms. Only the buttons
        /// are locked; the keyboard rotation shortcuts call the presenter without this delay.
        /// </summary>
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
        /// Each call creates its own timer. The tick handler stops that timer and detaches itself,
        /// so each timer fires once.
        /// </summary>
        void temporarilyDisableRotations()
        {
            RotateCcwButton.IsEnabled = false;
            RotateCwButton.IsEnabled = false;
            Rotate180Button.IsEnabled = false;
            UndoButton.IsEnabled = false;

            DispatcherTimer releaseTimer = new DispatcherTimer();
            releaseTimer.Tick += rotationTimerTicked;
            releaseTimer.Interval = TimeSpan.FromMilliseconds(300);
            releaseTimer.Start();
        }

        /// <summary>
        /// After the delay, the rotation buttons follow setRotationButtonsIsEnabled and Undo
        /// follows the undo list, matching what updateButtonIsEnabled sets for these buttons.
        /// </summary>
        void rotationTimerTicked(object sender, EventArgs e)
        {
            DispatcherTimer releaseTimer = (DispatcherTimer)sender;
            releaseTimer.Stop();
            releaseTimer.Tick -= rotationTimerTicked;
            setRotationButtonsIsEnabled();
            UndoButton.IsEnabled = _thumbnailPresenter.UndoableOperations.CanUndo;
        }

        /// <summary>
        /// Rotation needs at least one document and the right to modify the batch.
        /// </summary>
        void setRotationButtonsIsEnabled()
        {
            bool rotationIsEnabled = !DocumentControls.IsEmpty() && App.CanModifyBatch;
            RotateCcwButton.IsEnabled = rotationIsEnabled;
            RotateCwButton.IsEnabled = rotationIsEnabled;
            Rotate180Button.IsEnabled = rotationIsEnabled;
        }

        void rotateCcwButtonClicked(object sender, RoutedEventArgs e)
        {
            _thumbnailPresenter.RotateSelectedPagesCounterclockwise();
            temporarilyDisableRotations();
        }

        /// <summary>
        /// Undo and redo assert that the operation is available, since the buttons are disabled
        /// otherwise. The Ctrl+Z and Ctrl+Y shortcuts test CanUndo and CanRedo themselves.
        /// </summary>
        void undoButtonClicked(object sender, RoutedEventArgs e)
        {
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
        /// After an undo or redo, the same refresh runs as after a change to the undo list:
        /// buttons, the Apply label and the visibility of the image viewer.
        /// </summary>
        void operationUndoOrRedoed(object sender, OperationUndoOrRedoedPageEventArgs e)
        {
            updateButtonIsEnabled();
            updateApplyButtonText();
            updatePageImageIsVisible();
        }

        /// <summary>
        /// Recomputes every toolbar button from permissions, the document list and presenter state.
        /// Delete, cut, split and rotation need CanModifyBatch and at least one document. Error
        /// navigation needs only documents. Apply is enabled when any one of the three modification
        /// rights is granted.
        /// </summary>
        void updateButtonIsEnabled()
        {
            PasteButton.IsEnabled = _thumbnailPresenter.CanPastePagesFromClipboard;
            UndoButton.IsEnabled = _thumbnailPresenter.UndoableOperations.CanUndo;
            RedoButton.IsEnabled = _thumbnailPresenter.UndoableOperations.CanRedo;

            bool itemsAreEnabled = App.CanModifyBatch && !DocumentControls.IsEmpty();
            DeleteButton.IsEnabled = itemsAreEnabled;
            CutButton.IsEnabled = itemsAreEnabled;

            setRotationButtonsIsEnabled();

            ChangeTemplateButton.IsEnabled = canChangeTemplate();

            SplitButton.IsEnabled = App.CanModifyBatch && !DocumentControls.IsEmpty();

            NextErrorButton.IsEnabled = !DocumentControls.IsEmpty();
            PreviousErrorButton.IsEnabled = !DocumentControls.IsEmpty();

            MergeButton.IsEnabled = _thumbnailPresenter.CanMergeDocuments;
            SetSectionButtonIsEnabled();

            setDocumentsToStageButtonIsEnabled();

            ApplyChangesButton.IsEnabled = App.CanModifyDocumentData || App.CanModifyBatch || App.CanModifyDocumentLayout;
        }

        /// <summary>
        /// Sending documents to a stage needs the right to create tasks, at least one document, and
        /// no selected page whose document has unsaved changes. For example, selecting one page of
        /// a changed document disables the button. With documents present and nothing selected, the
        /// button is enabled.
        /// </summary>
        public void setDocumentsToStageButtonIsEnabled()
        {
            if (!App.CanCreateTasks || DocumentControls.IsEmpty())
            {
                SendDocumentsToStageButton.IsEnabled = false;
            }
            else
            {
                foreach (PageControl pageControl in _thumbnailPresenter.SelectedPages)
                {
                    if (pageControl.Document.IsChanged)
                    {
                        SendDocumentsToStageButton.IsEnabled = false;
                        return;
                    }
                }
                SendDocumentsToStageButton.IsEnabled = true;
            }
        }

        /// <summary>
        /// Apply becomes Recognize when shouldRerecognize reports a template change, an outdated
        /// template version or a changed section; the tooltip follows the same choice.
        /// </summary>
        void updateApplyButtonText()
        {
            bool shouldRerecognize = this.shouldRerecognize();
            ApplyButtonTextBlock.Text = shouldRerecognize ? StrRes.RecognizeButton : StrRes.ApplyChangesButton;
            ToolTipService.SetToolTip(ApplyChangesButton, shouldRerecognize ? StrRes.RecognizeToolTip : StrRes.ApplyChangesToolTip);
        }

        /// <summary>
        /// The image viewer is hidden whenever the document list is empty.
        /// </summary>
        void updatePageImageIsVisible()
        {
            PageImageControl.Visibility = DocumentControls.IsEmpty() ? Visibility.Collapsed : Visibility.Visible;
        }

        void undoableOperationsChanged(object sender, EventArgs e)
        {
            updateButtonIsEnabled();
            updateApplyButtonText();
            updatePageImageIsVisible();
        }

        /// <summary>
        /// Changing the template needs layout rights, at least one document, an active document,
        /// and an active document id other than zero.
        /// </summary>
        bool canChangeTemplate()
        {
            return App.CanModifyDocumentLayout && !DocumentControls.IsEmpty() && _thumbnailPresenter.ActiveDocument != null && _thumbnailPresenter.ActiveDocument.Id != 0;
        }

        /// <summary>
        /// Leaves for project selection, choosing the page by mode: the e-form case first, then the
        /// plain user role, and otherwise the page that also selects a role.
        /// ShouldConfirmCloseBrowser is cleared before navigating, as on every navigating path in
        /// this file.
        /// </summary>
        void navigateToSelectProject()
        {
            App.ShouldConfirmCloseBrowser = false;
            if (App.GeneralInformation.NeedEForm)
            {
                HtmlPage.Window.Navigate(new Uri(App.GetPageUrl("SelectProjectAndTemplate.aspx?noRedirect=true")));
            }
            else if (App.GeneralInformation.CurrentRole == (int)RoleType.UserRole)
            {
                HtmlPage.Window.Navigate(new Uri(App.GetPageUrl("SelectProjectPage.aspx")));
            }
            else
            {
                HtmlPage.Window.Navigate(new Uri(App.GetPageUrl("SelectProjectAndRole.aspx?noRedirect=true")));
            }
        }

        /// <summary>
        /// Navigates only on Yes; any other choice stays on the page.
        /// </summary>
        void promptNavigateToSelectProjectClosed(object sender, EventArgs e)
        {
            YesNoWindow window = (YesNoWindow)sender;
            if (window.UserChoice == DialogButton.Yes)
            {
                navigateToSelectProject();
            }
        }

        /// <summary>
        /// Once the server has closed the session, goes to the login page beside the XAP, adding
        /// the e-form flag in e-form mode. It navigates whatever the reply contains.
        /// </summary>
        void sessionClosed(object sender, RequestCompletedEventArgs e)
        {
            App.ShouldConfirmCloseBrowser = false;
            HtmlPage.Window.Navigate(new Uri(App.XapFullPath + "Login.aspx" + (App.GeneralInformation.NeedEForm ? "?EForm=true" : String.Empty)));
        }

        void endSessionAndNavigateToLogin()
        {
            AsyncApplicationServer asyncServer = new AsyncApplicationServer();
            asyncServer.SessionClosed += sessionClosed;
            asyncServer.ExecuteCloseSession();
        }

        void promptLogOffClosed(object sender, EventArgs e)
        {
            YesNoWindow promptLogOffWindow = (YesNoWindow)sender;
            if (promptLogOffWindow.UserChoice == DialogButton.Yes)
            {
                endSessionAndNavigateToLogin();
            }
        }

        /// <summary>
        /// Shared by Select Project and Log Off. The user is asked only when a document is changed
        /// or App holds deleted documents, with No as the default. With no changes navigateAway
        /// runs at once; otherwise promptClosed acts on the reply.
        /// </summary>
        void promptNavigateAwayWithoutSaving(EventHandler promptClosed, Action navigateAway)
        {
            bool hasChanges = false;
            foreach (DocumentControl document in DocumentControls)
            {
                if (document.IsChanged)
                {
                    hasChanges = true;
                    break;
                }
            }

            if (!DeletedDocuments.IsEmpty())
            {
                hasChanges = true;
            }

            if (hasChanges)
            {
                YesNoWindow promptWindow = new YesNoWindow(StrRes.PromptClose, DialogButton.No);
                promptWindow.Closed += promptClosed;
                promptWindow.Show();
                return;
            }
            navigateAway();
        }

        /// <summary>
        /// Same change check, but with a Yes/No/Cancel prompt defaulting to Yes. In the handlers
        /// used by Cancel and Postpone, Yes runs the assembling-error check first, No acts without
        /// it, and Cancel does nothing.
        /// </summary>
        void promptSaveChangesAndNavigateAway(EventHandler promptClosed, Action navigateAway)
        {
            bool hasChanges = false;
            foreach (DocumentControl document in DocumentControls)
            {
                if (document.IsChanged)
                {
                    hasChanges = true;
                    break;
                }
            }

            if (!DeletedDocuments.IsEmpty())
            {
                hasChanges = true;
            }

            if (hasChanges)
            {
                YesNoCancelWindow promptWindow = new YesNoCancelWindow(StrRes.PromptSaveBatchChanges, DialogButton.Yes);
                promptWindow.Closed += promptClosed;
                promptWindow.Show();
                return;
            }
            navigateAway();
        }

        void selectProjectClicked(object sender, RoutedEventArgs e)
        {
            promptNavigateAwayWithoutSaving(promptNavigateToSelectProjectClosed, navigateToSelectProject);
        }

        void logOffClicked(object sender, RoutedEventArgs e)
        {
            promptNavigateAwayWithoutSaving(promptLogOffClosed, endSessionAndNavigateToLogin);
        }

        /// <summary>
        /// Deleting the batch asks first. On Yes the server deletes the batch and batchDeleted
        /// navigates away.
        /// </summary>
        void deleteBatchButtonClicked(object sender, RoutedEventArgs e)
        {
            YesNoWindow deletionPromptWindow = new YesNoWindow(StrRes.PromptDeleteBatch, DialogButton.Yes);
            deletionPromptWindow.Closed += promptDeleteBatchClosed;
            deletionPromptWindow.Show();
        }

        void batchPropertiesButtonClicked(object sender, RoutedEventArgs e)
        {
            BatchPropertiesChildWindow wnd = new BatchPropertiesChildWindow();
            keepFocus(wnd);
            wnd.Show();
        }

        void promptDeleteBatchClosed(object sender, EventArgs e)
        {
            YesNoWindow deletionPromptWindow = (YesNoWindow)sender;
            if (deletionPromptWindow.UserChoice == DialogButton.Yes)
            {
                AsyncApplicationServer asyncServer = new AsyncApplicationServer();
                asyncServer.BatchDeleted += batchDeleted;
                asyncServer.ExecuteDeleteBatch();
            }
        }

        /// <summary>
        /// Chooses the destination in a fixed order: the e-form task page, then the get-task page
        /// for the plain user role, then the documents page when returning to the document view,
        /// and otherwise the queue list. The reply's outcome does not change the destination.
        /// </summary>
        void batchDeleted(object sender, RequestCompletedEventArgs e)
        {
            App.ShouldConfirmCloseBrowser = false;
            if (App.GeneralInformation.NeedEForm)
            {
                HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(NonLocalizedStrings.EFormTaskPage)));
            }
            else if (App.GeneralInformation.CurrentRole == (int)RoleType.UserRole)
            {
                HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(NonLocalizedStrings.GetTaskPage)));
            }
            else if (App.GeneralInformation.ShouldReturnToDocView)
            {
                HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(NonLocalizedStrings.DocumentsPage)));
            }
            else
            {
                HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(NonLocalizedStrings.QueueListPage)));
            }
        }

        /// <summary>
        /// Close repeats the change check with a Yes/No/Cancel prompt. With no changes, the task
        /// session is closed straight away. The loading-failure windows also call this method.
        /// </summary>
        void closeButtonClicked(object sender, RoutedEventArgs e)
        {
            bool hasChanges = false;
            foreach (DocumentControl document in DocumentControls)
            {
                if (document.IsChanged)
                {
                    hasChanges = true;
                    break;
                }
            }

            if (!DeletedDocuments.IsEmpty())
            {
                hasChanges = true;
            }

            if (hasChanges)
            {
                YesNoCancelWindow promptWindow = new YesNoCancelWindow(StrRes.PromptSaveBatchChanges, DialogButton.Yes);
                promptWindow.Closed += promptCloseClosed;
                promptWindow.Show();
                return;
            }
            closeTask();
        }
         
		/// <summary>
		/// Yes runs the assembling-error check and then closes the task whether the check fails or
		/// completes, because both events lead to rulesCheckedBeforeQuit. No closes without the
		/// check; Cancel does nothing.
		/// </summary>
		void promptCloseClosed(object sender, EventArgs e)
        {
            YesNoCancelWindow window = (YesNoCancelWindow)sender;
			if (window.UserChoice == DialogButton.Yes)
            {
                AssemblingErrorChecker checker = new AssemblingErrorChecker(this);
                checker.CheckFailed += rulesCheckedBeforeQuit;
                checker.ErrorsChecked += rulesCheckedBeforeQuit;
                checker.CheckAssemblingErrors();
            }
            else if (window.UserChoice == DialogButton.No)
            {
                closeTask();
            }
        }

        void rulesCheckedBeforeQuit(object sender, EventArgs e)
        {
            closeTask();
        }

        /// <summary>
        /// Shows a waiting window and closes the session; sessionClosedForCancel then navigates in
        /// the same order as batchDeleted.
        /// </summary>
        void closeTask()
        {
            App.ShouldConfirmCloseBrowser = false;
            App.ShowWaitingWindow(StrRes.ClosingDocument);
            AsyncApplicationServer asyncServer = new AsyncApplicationServer();
            asyncServer.SessionClosed += sessionClosedForCancel;
            asyncServer.ExecuteCloseSession();
        }

        void sessionClosedForCancel(object sender, RequestCompletedEventArgs e)
        {
            if (App.GeneralInformation.NeedEForm)
            {
                HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(NonLocalizedStrings.EFormTaskPage)));
            }
            else if (App.GeneralInformation.CurrentRole == (int)RoleType.UserRole)
            {
                HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(NonLocalizedStrings.GetTaskPage)));
            }
            else if (App.GeneralInformation.ShouldReturnToDocView)
            {
                HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(NonLocalizedStrings.DocumentsPage)));
            }
            else
            {
                HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(NonLocalizedStrings.QueueListPage)));
            }
        }

        /// <summary>
        /// Holds the pages passed to GroupPagesIntoSection while that request is pending. It is
        /// reset to null after recognition starts, after CheckRules, or when the recognition prompt
        /// closes.
        /// </summary>
        public List<PageControl> PagesToGroupIntoSection { get; set; }

        /// <summary>
        /// Records the pages, then follows the Apply logic. When recognition is needed, the plain
        /// user role starts it at once and other roles are asked first; otherwise the rules are
        /// checked. While the prompt is open the pages stay recorded, and recognitionClosed clears
        /// them.
        /// </summary>
        public void GroupPagesIntoSection(List<PageControl> pages)
        {
            PagesToGroupIntoSection = pages;
            if (shouldRerecognize())
            {
                if (App.GeneralInformation.CurrentRole == (int)RoleType.UserRole)
                {
                    _thumbnailPresenter.RecognizeTask();
                    PagesToGroupIntoSection = null;
                    return;
                }

                YesNoWindow recognitionPromptWindow = new YesNoWindow(StrRes.SendToRecognitionPrompt, DialogButton.Yes);
                recognitionPromptWindow.Closed += recognitionClosed;
                recognitionPromptWindow.Show();
            }
            else
            {
                _thumbnailPresenter.CheckRules();
                PagesToGroupIntoSection = null;
            }
        }

        /// <summary>
        /// Same branching as GroupPagesIntoSection but without recording pages. Ctrl+Shift+S also
        /// calls this method.
        /// </summary>
        void applyChangesButtonClicked(object sender, RoutedEventArgs e)
        {
            if (shouldRerecognize())
            {
                if (App.GeneralInformation.CurrentRole == (int)RoleType.UserRole)
                {
                    _thumbnailPresenter.RecognizeTask();
                    return;
                }

                YesNoWindow recognitionPromptWindow = new YesNoWindow(StrRes.SendToRecognitionPrompt, DialogButton.Yes);
                recognitionPromptWindow.Closed += recognitionClosed;
                recognitionPromptWindow.Show();
            }
            else
            {
                _thumbnailPresenter.CheckRules();
            }
        }

        /// <summary>
        /// Returns true at the first document that needs recognition again. That is a document with
        /// an Id above zero and either a nonnegative ChangedTemplateId or a template that is not
        /// the latest version, or any document with a page whose section differs from its initial
        /// one and is not empty. A page moved from section A to B returns true; a page cleared to
        /// an empty section does not.
        /// </summary>
        bool shouldRerecognize()
        {
            foreach (DocumentControl document in DocumentControls)
            {
                if (document.Id > 0 && (document.ChangedTemplateId >= 0 || !document.IsLastTemplateVersion))
                {
                    return true;
                }
                foreach (PageControl page in document.Pages)
                {
                    if (page.SectionName != page.InitialSectionName && !String.IsNullOrEmpty(page.SectionName))
                    {
                        return true;
                    }
                }
            }
            return false;
        }

        /// <summary>
        /// On Yes, a DocumentRouter closes the task and recognizeTaskClosed handles the reply.
        /// Either way, the pending pages are cleared.
        /// </summary>
        void recognitionClosed(object sender, EventArgs e)
        {
            YesNoWindow recognitionPromptWindow = (YesNoWindow)sender;
            if (recognitionPromptWindow.UserChoice == DialogButton.Yes)
            {
                DocumentRouter router = new DocumentRouter(this, 200, true);
                router.TaskClosed += recognizeTaskClosed;
                router.CloseTask();
            }
            PagesToGroupIntoSection = null;
        }

        /// <summary>
        /// On failure it logs the error, hides the waiting window and reports the failure, and the
        /// page stays open. On success it navigates to the e-form page, the documents page or the
        /// queue list; unlike batchDeleted, there is no branch for the user role.
        /// </summary>
        void recognizeTaskClosed(object sender, RequestCompletedEventArgs e)
        {
            if (!e.IsSuccessful)
            {
                ApplicationLogger.WriteExceptionToLog(e.Error);
                App.HideWaitingWindow();

                InformationChildWindow errorWindow = new InformationChildWindow(StrRes.ClosingTaskFailed);
                keepFocus(errorWindow);
                errorWindow.Show();
				return;
            }

            App.ShouldConfirmCloseBrowser = false;
            if (App.GeneralInformation.NeedEForm)
            {
                HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(NonLocalizedStrings.EFormTaskPage)));
            }
            else if (App.GeneralInformation.ShouldReturnToDocView)
            {
                HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(NonLocalizedStrings.DocumentsPage)));
            }
            else
            {
                HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(NonLocalizedStrings.QueueListPage)));
            }
        }

        /// <summary>
        /// Export runs directly when updateErrorCount found no errors; otherwise the user confirms
        /// first, with No as the default. The Close Task button and Ctrl+U take this same path.
        /// </summary>
        void exportButtonClicked(object sender, RoutedEventArgs e)
        {
            if (_hasBatchAnyErrors)
            {
                YesNoWindow exportPromptWindow = new YesNoWindow(StrRes.ExportPrompt, DialogButton.No);
                exportPromptWindow.Closed += exportPromptClosed;
                exportPromptWindow.Show();
            }
            else
            {
                _thumbnailPresenter.ExportTask();
            }
        }

        void exportPromptClosed(object sender, EventArgs e)
        {
            YesNoWindow exportPromptWindow = (YesNoWindow)sender;
            if (exportPromptWindow.UserChoice == DialogButton.Yes)
            {
                _thumbnailPresenter.ExportTask();
            }
        }

        /// <summary>
        /// The toggle and the presenter stay in sync both ways: the button sets
        /// IsSplittingDocuments, and isSplittingDocumentsChanged writes IsChecked back, which also
        /// covers Ctrl+Insert.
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

            // Split mode paints the button with a named brush from the XAML resources; leaving
            // split mode restores the toolbar background.
            SplitButton.Background = _thumbnailPresenter.IsSplittingDocuments ? App.GetXamlBrush("SplitModeBrush") : ToolbarPanel.Background;
        }

        void mergeButtonClicked(object sender, RoutedEventArgs e)
        {
            _thumbnailPresenter.MergeSelectedDocuments();
        }

        /// <summary>
        /// Selection affects merge, template and section availability, so only those three buttons
        /// are recomputed here.
        /// </summary>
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
        /// Opens the template chooser on the active document's current template;
        /// templateWindowClosed applies the choice.
        /// </summary>
        void showTemplateWindow()
        {
            TemplateChildWindow templateWindow = new TemplateChildWindow(this, _thumbnailPresenter.ActiveDocument.CurrentTemplateId);
            keepFocus(templateWindow);
            templateWindow.Closed += templateWindowClosed;
            templateWindow.Show();
        }

        /// <summary>
        /// Applies the chosen template to every selected document whose current template differs,
        /// all as one undoable group. A negative id does nothing. Each operation is built before
        /// the change, so it captures the previous ChangedTemplateId and IsChanged flag for undo.
        /// </summary>
        void templateWindowClosed(object sender, EventArgs e)
        {
            TemplateChildWindow window = (TemplateChildWindow)sender;

            int selectedTemplateId = window.SelectedTemplateId;
            if (selectedTemplateId >= 0)
            {
                List<IUndoablePageOperation> operations = new List<IUndoablePageOperation>();

                foreach (DocumentControl document in DocumentControls)
                {
                    if (document.State.IsSelected() && document.CurrentTemplateId != selectedTemplateId)
                    {
                        operations.Add(new ChangeTemplateOperation(document, document.ChangedTemplateId, selectedTemplateId, document.IsChanged));

                        document.ChangedTemplateId = selectedTemplateId;

                        // Choosing template 0 also clears the section of every page that has one.
                        // Each clear is recorded as its own operation and marks the page and its
                        // document changed. For example, two differing selected documents, one
                        // with three sectioned pages, give five operations in one group.
                        if (selectedTemplateId == 0)
                        {
                            foreach (PageControl page in document.Pages)
                            {
                                if (page.SectionName != String.Empty)
                                {
                                    ChangeSectionOperation operation = new ChangeSectionOperation(page, page.SectionName, string.Empty, page.IsChanged, page.Document.IsChanged);
                                    operations.Add(operation);
                                    page.SectionName = String.Empty;
                                    page.IsChanged = true;
                                    page.Document.IsChanged = true;
                                }
                            }
                        }
                    }
                }

                // An empty list adds no group, so choosing a template that every selected document
                // already has leaves the undo list untouched.
                if (!operations.IsEmpty())
                {
                    _thumbnailPresenter.UndoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));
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
            SectionChildWindow window = new SectionChildWindow(_thumbnailPresenter.ActivePage, this);
            keepFocus(window);
            window.Closed += sectionWindowClosed;
            window.Show();
        }

        /// <summary>
        /// Sections change only when the dialog result is true; null or false leaves the pages as
        /// they are.
        /// </summary>
        void sectionWindowClosed(object sender, EventArgs e)
        {
            SectionChildWindow window = (SectionChildWindow)sender;
            if (window.DialogResult != null && window.DialogResult.Value)
            {
                _thumbnailPresenter.ChangeSectionsOfSelectedPages(window.SelectedSection);
            }
        }

        /// <summary>
        /// Shortcut guard: the button must exist, be visible and be enabled, so these shortcuts
        /// follow the toolbar's own state.
        /// </summary>
        bool testButton(Button button)
        {
            return button != null && button.Visibility == Visibility.Visible && button.IsEnabled;
        }

        /// <summary>
        /// Keys are ignored while the waiting window shows. Arrow keys go first to moveActivePage,
        /// which consumes them. The other keys map to toolbar actions: cases compared with == need
        /// exactly those modifiers, while the others use HasAllKeys.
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
                // Ctrl+Insert only turns split mode on; it never turns it off.
                case Key.Insert:
                    if (System.Windows.Input.Keyboard.Modifiers == ModifierKeys.Control && !_thumbnailPresenter.IsSplittingDocuments &&
                        SplitButton.Visibility == Visibility.Visible && SplitButton.IsEnabled)
                    {
                        _thumbnailPresenter.IsSplittingDocuments = true;
                    }
                    break;
                case Key.Delete:
                    // Delete opens the same confirmation as the Delete button, and only when that
                    // button passes testButton.
                    if (testButton(DeleteButton))
                    {
                        YesNoWindow deletionPromptWindow = new YesNoWindow(StrRes.DeletePrompt, DialogButton.Yes);
                        deletionPromptWindow.Closed += deletePromptClosed;
                        deletionPromptWindow.Show();
                    }
                    break;
                // Both the 8 key and numpad * toggle the comment panel with Ctrl+Shift, provided
                // the toggle is enabled.
                case Key.D8:
                case Key.Multiply:
                    if (System.Windows.Input.Keyboard.Modifiers.HasAllKeys(ModifierKeys.Control | ModifierKeys.Shift) && ShowCommentButton.IsEnabled)
                    {
                        ShowCommentButton.IsChecked = !ShowCommentButton.IsChecked;
                    }
                    break;
                // A selects all pages without any modifier check.
                case Key.A:
                    _thumbnailPresenter.SelectAllPages();
                    break;
                case Key.D:
                    if (System.Windows.Input.Keyboard.Modifiers.HasAllKeys(ModifierKeys.Control | ModifierKeys.Alt) && testButton(SendDocumentsToStageButton))
                    {
                        sendDocumentsToStageButtonClicked(this, null);
                    }
                    break;
                case Key.F:
                    if (System.Windows.Input.Keyboard.Modifiers.HasAllKeys(ModifierKeys.Control | ModifierKeys.Alt) && testButton(SendToStageButton))
                    {
                        sendToStageButtonClicked(this, null);
                    }
                    break;
                case Key.J:
                    if (System.Windows.Input.Keyboard.Modifiers.HasAllKeys(ModifierKeys.Control | ModifierKeys.Alt) && testButton(CancelButton))
                    {
                        cancelButtonClicked(this, null);
                    }
                    break;
                case Key.L:
                    if (System.Windows.Input.Keyboard.Modifiers.HasAllKeys(ModifierKeys.Control | ModifierKeys.Alt) && testButton(PostponeButton))
                    {
                        postponeButtonClicked(this, null);
                    }
                    break;
                case Key.M:
                    if (System.Windows.Input.Keyboard.Modifiers.HasAllKeys(ModifierKeys.Control | ModifierKeys.Alt) && _thumbnailPresenter.CanMergeDocuments && testButton(MergeButton))
                    {
                        _thumbnailPresenter.MergeSelectedDocuments();
                    }
                    break;
                case Key.P:
                    if (System.Windows.Input.Keyboard.Modifiers.HasAllKeys(ModifierKeys.Control | ModifierKeys.Alt) && testButton(SendToRescanningButton))
                    {
                        sendToRescanningButtonClicked(this, null);
                    }
                    break;
                case Key.Q:
                    if (System.Windows.Input.Keyboard.Modifiers.HasAllKeys(ModifierKeys.Control | ModifierKeys.Alt))
                    {
                        showLogSettings();
                    }
                    break;
                // Ctrl+Alt+R rotates counter-clockwise and Ctrl+Shift+R clockwise. Unlike the
                // buttons, these shortcuts do not start the 300 ms rotation lock.
                case Key.R:
                    if (System.Windows.Input.Keyboard.Modifiers.HasAllKeys(ModifierKeys.Control | ModifierKeys.Alt))
                    {
                        if (testButton(RotateCcwButton))
                        {
                            _thumbnailPresenter.RotateSelectedPagesCounterclockwise();
                        }
                    }
                    else if (System.Windows.Input.Keyboard.Modifiers.HasAllKeys(ModifierKeys.Control | ModifierKeys.Shift) && testButton(RotateCwButton))
                    {
                        _thumbnailPresenter.RotateSelectedPagesClockwise();
                    }
                    break;
                case Key.S:
                    if (System.Windows.Input.Keyboard.Modifiers.HasAllKeys(ModifierKeys.Control | ModifierKeys.Shift))
                    {
                        applyChangesButtonClicked(this, null);
                    }
                    break;
                case Key.T:
                    if (System.Windows.Input.Keyboard.Modifiers.HasAllKeys(ModifierKeys.Control | ModifierKeys.Alt) && testButton(ChangeTemplateButton))
                    {
                        showTemplateWindow();
                    }
                    break;
                case Key.U:
                    // Ctrl+U needs Control alone and goes through the same export path as the
                    // Close Task button.
                    if (System.Windows.Input.Keyboard.Modifiers == ModifierKeys.Control && testButton(CloseTaskButton))
                    {
                        closeTaskButtonClicked(this, null);
                    }
                    break;
                case Key.V:
                    // Ctrl+V pastes when the presenter allows it, without checking the Paste
                    // button.
                    if (System.Windows.Input.Keyboard.Modifiers.HasAllKeys(ModifierKeys.Control) && _thumbnailPresenter.CanPastePagesFromClipboard)
                    {
                        _thumbnailPresenter.PastePagesFromClipboard();
                    }
                    break;
                // Ctrl+Alt+X sends the task to exceptions; Ctrl+X without Alt cuts the selected
                // pages.
                case Key.X:
                    if (System.Windows.Input.Keyboard.Modifiers.HasAllKeys(ModifierKeys.Control))
                    {
                        if (System.Windows.Input.Keyboard.Modifiers.HasAllKeys(ModifierKeys.Alt))
                        {
                            if (testButton(SendToExceptionsButton))
                            {
                                sendToExceptionsButtonClicked(this, null);
                            }
                        }
                        else if (testButton(CutButton))
                        {
                            _thumbnailPresenter.CutSelectedPagesToClipboard();
                        }
                    }
                    break;
                case Key.Y:
                    if (System.Windows.Input.Keyboard.Modifiers.HasAllKeys(ModifierKeys.Control) && _thumbnailPresenter.UndoableOperations.CanRedo)
                    {
                        _thumbnailPresenter.UndoableOperations.Redo();
                    }
                    break;
                case Key.Z:
                    if (System.Windows.Input.Keyboard.Modifiers.HasAllKeys(ModifierKeys.Control) && _thumbnailPresenter.UndoableOperations.CanUndo)
                    {
                        _thumbnailPresenter.UndoableOperations.Undo();
                    }
                    break;
                // Numpad + and - change the page image zoom, and only when Control is the sole
                // modifier.
                case Key.Add:
                    if (System.Windows.Input.Keyboard.Modifiers == ModifierKeys.Control)
                    {
                        PageImageControl.ChangeZoom(true, null);
                    }
                    break;
                case Key.Subtract:
                    if (System.Windows.Input.Keyboard.Modifiers == ModifierKeys.Control)
                    {
                        PageImageControl.ChangeZoom(false, null);
                    }
                    break;
                // Shift+F8 goes to the previous error; F8 with no modifier or any other modifier
                // goes to the next.
                case Key.F8:
                    if (System.Windows.Input.Keyboard.Modifiers == ModifierKeys.Shift)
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

        /// <summary>
        /// Arrow keys move the active page, or extend the selection when Shift is held. Returning
        /// true tells keyPressed the key was used. The bool argument gives the direction: false for
        /// left and up, true for right and down.
        /// </summary>
        bool moveActivePage(Key key)
        {
            switch (key)
            {
                case Key.Left: /* Left key */
                    if (System.Windows.Input.Keyboard.Modifiers.HasAllKeys(ModifierKeys.Shift))
                    {
                        _thumbnailPresenter.ExtendSelectionHorizontally(false);
                    }
                    else
                    {
                        _thumbnailPresenter.MoveActivePageHorizontally(false);
                    }
                    return true;
                case Key.Right: /*  Right key */
                    if (System.Windows.Input.Keyboard.Modifiers.HasAllKeys(ModifierKeys.Shift))
                    {
                        _thumbnailPresenter.ExtendSelectionHorizontally(true);
                    }
                    else
                    {
                        _thumbnailPresenter.MoveActivePageHorizontally(true);
                    }
                    return true;
                case Key.Up: /* Up key */
                    if (System.Windows.Input.Keyboard.Modifiers.HasAllKeys(ModifierKeys.Shift))
                    {
                        _thumbnailPresenter.ExtendSelectionVertically(false);
                    }
                    else
                    {
                        _thumbnailPresenter.MoveActivePageVertically(false);
                    }
                    return true;
                case Key.Down: /* Down key */
                    if (System.Windows.Input.Keyboard.Modifiers.HasAllKeys(ModifierKeys.Shift))
                    {
                        _thumbnailPresenter.ExtendSelectionVertically(true);
                    }
                    else
                    {
                        _thumbnailPresenter.MoveActivePageVertically(true);
                    }
                    return true;
            }
            return false;
        }

        /// <summary>
        /// Ctrl+Alt+Q opens the log settings regardless of toolbar state, and keepFocus restores
        /// focus when the window closes.
        /// </summary>
        static void showLogSettings()
        {
            LogChildWindow window = new LogChildWindow();
            keepFocus(window);
            window.Show();
        }

        void settingsButtonMouseEnter(object sender, System.Windows.Input.MouseEventArgs e)
        {
            SettingsButton.Background = App.GetXamlBrush("SettingsButtonBrush");
        }

        void settingsButtonMouseLeave(object sender, System.Windows.Input.MouseEventArgs e)
        {
            SettingsButton.Background = ColorTools.TransparentBrush;
        }

        /// <summary>
        /// Opens the main menu at the settings button's bottom-right corner, in the current page's
        /// coordinates. For example, a button at (900, 10) that is 32 wide and 24 high opens the
        /// menu at (932, 34).
        /// </summary>
        void settingsButtonClicked(object sender, RoutedEventArgs e)
        {
            var topLeft = SettingsButton.TransformToVisual(App.ControlTreeRoot.CurrentPage).Transform(new Point(0, 0));
            App.ControlTreeRoot.ShowMainMenu(new Point(topLeft.X + SettingsButton.ActualWidth, topLeft.Y + SettingsButton.ActualHeight));
        }

        /// <summary>
        /// Checked shows the full comment up to a quarter of the page height; unchecked clamps it
        /// to 30 with word ellipsis.
        /// </summary>
        void showCommentButtonChecked(object sender, RoutedEventArgs e)
        {
            CommentTextBlock.MaxHeight = RootGrid.ActualHeight / 4;
            CommentTextBlock.TextTrimming = TextTrimming.None;
        }

        void showCommentButtonUnchecked(object sender, RoutedEventArgs e)
        {
            CommentTextBlock.MaxHeight = 30;
            CommentTextBlock.TextTrimming = TextTrimming.WordEllipsis;
        }

        /// <summary>
        /// Sums error counts over the documents whose XML is loaded. Format errors and warnings
        /// share one total, as do uncertain fields and characters. Rule errors and warnings share
        /// one badge, whose icon shows errors when there are any and warnings otherwise. For
        /// example, 0 rule errors and 2 warnings show the warning icon with 2, but leave
        /// _hasBatchAnyErrors false when every other total is zero.
        /// </summary>
        void updateErrorCount()
        {
            int totalAssemblingErrorCount = 0;
            int totalRuleErrorCount = 0;
            int totalRuleWarningCount = 0;
            int totalFormatErrorCount = 0;
            int totalUnmatchedErrorCount = 0;
            int totalUncertainErrorCount = 0;

            foreach (DocumentControl documentControl in DocumentControls)
            {
                if (documentControl.DocumentXml != null)
                {
                    DocumentErrorCount errorCount = documentControl.DocumentXml.CalculateErrorCount();
                    totalAssemblingErrorCount += errorCount.AssemblingErrorCount;
                    totalRuleErrorCount += errorCount.RuleErrorCount;
                    totalRuleWarningCount += errorCount.RuleWarningCount;
                    totalFormatErrorCount += errorCount.FormatErrorCount + errorCount.FormatWarningCount;
                    totalUnmatchedErrorCount += errorCount.UnmatchedErrorCount;
                    totalUncertainErrorCount += errorCount.UncertainFieldCount + errorCount.UncertainCharacterCount;
                }
            }

            setErrorCount(totalAssemblingErrorCount, AssemblingErrorImage, AssemblingErrorTextBlock);

            // With neither rule errors nor warnings the image source is left unchanged;
            // setErrorCount hides the image anyway.
            if (totalRuleErrorCount > 0)
            {
                RuleErrorImage.Source = new System.Windows.Media.Imaging.BitmapImage(new Uri("../Images/RuleError.png", UriKind.Relative));
            }
            else if (totalRuleWarningCount > 0)
            {
                RuleErrorImage.Source = new System.Windows.Media.Imaging.BitmapImage(new Uri("../Images/RuleWarning.png", UriKind.Relative));
            }
            setErrorCount(totalRuleErrorCount + totalRuleWarningCount, RuleErrorImage, RuleErrorTextBlock);

            setErrorCount(totalFormatErrorCount, FormatErrorImage, FormatErrorTextBlock);

            setErrorCount(totalUnmatchedErrorCount, UnmatchedErrorImage, UnmatchedErrorTextBlock);

            setErrorCount(totalUncertainErrorCount, UncertaintyImage, UncertaintyTextBlock);

            // Format warnings count here because they were added into totalFormatErrorCount; rule
            // warnings do not count.
            _hasBatchAnyErrors = totalAssemblingErrorCount > 0 || totalRuleErrorCount > 0 || totalFormatErrorCount > 0 || totalUnmatchedErrorCount > 0 || totalUncertainErrorCount > 0;
        }

        /// <summary>
        /// A zero count hides both the icon and the number, though the text is still set.
        /// </summary>
        void setErrorCount(int errorCount, Image errorImage, TextBlock errorTextBlock)
        {
            errorImage.Visibility = errorCount > 0 ? Visibility.Visible : Visibility.Collapsed;
            errorTextBlock.Visibility = errorCount > 0 ? Visibility.Visible : Visibility.Collapsed;
            errorTextBlock.Text = errorCount.ToString();
        }

        /// <summary>
        /// Requests the batch properties; batchErrorsReceived shows the error text they carry, if
        /// any.
        /// </summary>
        void showBatchIntegrityErrors()
        {
            AsyncApplicationServer asyncServer = new AsyncApplicationServer();
            asyncServer.BatchProperties2Received += batchErrorsReceived;
            asyncServer.ExecuteGetBatchProperties2();
        }

        /// <summary>
        /// A failed request is treated like an empty error text and hides the message.
        /// </summary>
        void batchErrorsReceived(object sender, ResultReceivedEventArgs<DetailedBatch2> e)
        {
            string errorText = e.IsSuccessful ? e.Result.ErrorText : string.Empty;
            if (String.IsNullOrEmpty(errorText))
            {
                BatchIntegrityErrorTextBlock.Visibility = Visibility.Collapsed;
            }
            else
            {
                BatchIntegrityErrorTextBlock.Visibility = Visibility.Visible;
                BatchIntegrityErrorTextBlock.Text = errorText;
            }
        }

        void showComment()
        {
            AsyncApplicationServer asyncServer = new AsyncApplicationServer();
            asyncServer.TaskPropertiesReceived += taskCommentReceived;
            asyncServer.ExecuteGetTaskProperties(App.GeneralInformation.TaskId);
        }

        /// <summary>
        /// A failed request or an empty comment hides the panel. Otherwise the size handler is
        /// attached before the text is set, so it sees the resize that follows, and the toggle
        /// starts checked, showing the full text.
        /// </summary>
        void taskCommentReceived(object sender, ResultReceivedEventArgs<TaskExt> e)
        {
            string commentText = e.IsSuccessful ? e.Result.Comment : string.Empty;
            if (String.IsNullOrEmpty(commentText))
            {
                CommentGrid.Visibility = Visibility.Collapsed;
            }
            else
            {
                CommentGrid.Visibility = Visibility.Visible;
                CommentTextBlock.SizeChanged += commentSizeChanged;
                CommentTextBlock.Text = commentText;
                ShowCommentButton.IsChecked = true;
            }
        }

        /// <summary>
        /// The toggle is enabled only when the text is taller than its minimum height.
        /// </summary>
        void commentSizeChanged(object sender, EventArgs e)
        {
            ShowCommentButton.IsEnabled = CommentTextBlock.ActualHeight > CommentTextBlock.MinHeight;
        }

        /// <summary>
        /// Postpone is visible only with the postpone right. Rescanning availability comes from the
        /// cached batch type.
        /// </summary>
        void initTaskButtons()
        {
            int role = App.GeneralInformation.CurrentRole;

            bool canPostpone = App.CanPostponeTasks;
            PostponeButton.Visibility = canPostpone ? Visibility.Visible : Visibility.Collapsed;

            // True for every stage type except Failure, so Close Task is hidden only in the
            // Failure stage.
            bool isMachineLearningStage = !(App.GeneralInformation.TaskStageType == (int)ProcessingStageType.Failure);
            CloseTaskButton.Visibility = isMachineLearningStage ? Visibility.Visible : Visibility.Collapsed;

            SendToRescanningButton.IsEnabled = canSendToRescanning();
        }

        /// <summary>
        /// Rescanning is possible only when the batch type has a Rescanning stage. Users who may
        /// ignore routing can then always rescan; others can only when the task's stage is found
        /// and is not limited to routing exits. Returns false when the batch type is not cached.
        /// </summary>
        bool canSendToRescanning()
        {
            BatchTypeProperties batchType = App.BatchTypes.GetBatchType(App.GeneralInformation.BatchTypeId);
            if (batchType == null)
            {
                return false;
            }

            bool hasRescanningStage = false;
            foreach (ProcessingStage processingStage in batchType.ProcessingStages)
            {
                if (processingStage.StageType == ProcessingStageType.Rescanning)
                {
                    hasRescanningStage = true;
                    break;
                }
            }

            if (!hasRescanningStage)
            {
                return false;
            }

            if (App.CanIgnoreRouting)
            {
                return true;
            }

            ProcessingStage taskStage = batchType.FindProcessingStage(App.GeneralInformation.TaskExternalStageId);
            return taskStage != null && !taskStage.CanUseRoutingExitsOnly;
        }

        /// <summary>
        /// Cancel asks to save when there are changes and otherwise cancels at once.
        /// </summary>
        void cancelButtonClicked(object sender, RoutedEventArgs e)
        {
            promptSaveChangesAndNavigateAway(promptCancelTaskClosed, cancelTask);
        }

        /// <summary>
        /// On Yes, cancelTask runs only after ErrorsChecked is raised; No cancels immediately and
        /// Cancel does nothing.
        /// </summary>
        void promptCancelTaskClosed(object sender, EventArgs e)
        {
            YesNoCancelWindow window = (YesNoCancelWindow)sender;
            if (window.UserChoice == DialogButton.Yes)
            {
                AssemblingErrorChecker checker = new AssemblingErrorChecker(this);

                checker.ErrorsChecked += changesSavedBeforeCancel;
                checker.CheckAssemblingErrors();
            }
            else if (window.UserChoice == DialogButton.No)
            {
                cancelTask();
            }
        }

        /// <summary>
        /// Hides the waiting window before sending the cancel request.
        /// </summary>
        void changesSavedBeforeCancel(object sender, EventArgs e)
        {
            App.HideWaitingWindow();
            cancelTask();
        }

        /// <summary>
        /// Cancels the task on the server; taskClosed handles the reply and the navigation.
        /// </summary>
        void cancelTask()
        {
            AsyncApplicationServer asyncServer = new AsyncApplicationServer();
            asyncServer.TaskCanceled += taskClosed;
            asyncServer.ExecuteCancelTask();
        }

        void closeTaskButtonClicked(object sender, RoutedEventArgs e)
        {
            exportButtonClicked(sender, e);
        }

        /// <summary>
        /// Postpone follows the same save prompt as Cancel and ends in postponeTask.
        /// </summary>
        void postponeButtonClicked(object sender, RoutedEventArgs e)
        {
            promptSaveChangesAndNavigateAway(promptPostponeTaskClosed, postponeTask);
        }

        void promptPostponeTaskClosed(object sender, EventArgs e)
        {
            YesNoCancelWindow window = (YesNoCancelWindow)sender;
            if (window.UserChoice == DialogButton.Yes)
            {
                AssemblingErrorChecker checker = new AssemblingErrorChecker(this);
                checker.ErrorsChecked += changesSavedBeforePostpone;
                checker.CheckAssemblingErrors();
            }
            else if (window.UserChoice == DialogButton.No)
            {
                postponeTask();
            }
        }

        void changesSavedBeforePostpone(object sender, EventArgs e)
        {
            App.HideWaitingWindow();
            postponeTask();
        }

        /// <summary>
        /// Postponing asks for a comment first, and commentWindowClosed sends the request only when
        /// the window's result is true.
        /// </summary>
        void postponeTask()
        {
            CommentWindow commentWindow = new CommentWindow();
            commentWindow.Closed += commentWindowClosed;
            commentWindow.Show();
        }

        void commentWindowClosed(object sender, EventArgs e)
        {
            CommentWindow window = (CommentWindow)sender;
            if (window.DialogResult.Value)
            {
                AsyncApplicationServer asyncServer = new AsyncApplicationServer();
                asyncServer.TaskPostponed += taskClosed;
                asyncServer.ExecutePostponeTask(window.Comment);
            }
        }

        /// <summary>
        /// Shared completion for cancel, postpone and every DocumentRouter route except
        /// recognition. On failure it reports the error and the page stays open; on success it
        /// navigates to the e-form page, the documents page or the queue list.
        /// </summary>
        void taskClosed(object sender, RequestCompletedEventArgs e)
        {
            if (!e.IsSuccessful)
            {
                ApplicationLogger.WriteExceptionToLog(e.Error);
                App.HideWaitingWindow();

                InformationChildWindow errorWindow = new InformationChildWindow(StrRes.ClosingTaskFailed);
                keepFocus(errorWindow);
                errorWindow.Show();
				return;
            }

            App.ShouldConfirmCloseBrowser = false;
            if (App.GeneralInformation.NeedEForm)
            {
                HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(NonLocalizedStrings.EFormTaskPage)));
            }
            else if (App.GeneralInformation.ShouldReturnToDocView)
            {
                HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(NonLocalizedStrings.DocumentsPage)));
            }
            else
            {
                HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(NonLocalizedStrings.QueueListPage)));
            }
        }

        /// <summary>
        /// Routes the whole task to the stage chosen in the window, passing along its
        /// task-creation, priority, user and comment choices.
        /// </summary>
        void sendToStageButtonClicked(object sender, RoutedEventArgs e)
        {
            SendToStageWindow wnd = new SendToStageWindow();
            wnd.Closed += sendToStageWindowClosed;
            wnd.ShowWindow();
        }

        void sendToStageWindowClosed(object sender, EventArgs e)
        {
            SendToStageWindow window = (SendToStageWindow)sender;
            if (window.DialogResult.Value)
            {
                DocumentRouter router = new DocumentRouter(this, window.ExternalStageId, true, window.CreateTask, window.TaskPriority, window.UserId, window.Comment);
                router.TaskClosed += taskClosed;
                router.CloseTask();
            }
        }

        /// <summary>
        /// Sends the task to the Failure stage with automatic priority and the entered comment,
        /// passing 0 as the user argument.
        /// </summary>
        void sendToExceptionsButtonClicked(object sender, RoutedEventArgs e)
        {
            CommentWindow commentWindow = new CommentWindow();
            commentWindow.Title = StrRes.SendTaskToExceptions;
            commentWindow.Closed += sendToExceptionsWindowClosed;
            commentWindow.Show();
        }

        void sendToExceptionsWindowClosed(object sender, EventArgs e)
        {
            CommentWindow window = (CommentWindow)sender;
            if (window.DialogResult.Value)
            {
                DocumentRouter router = new DocumentRouter(this, (int)ProcessingStageType.Failure, true, true, TaskPriority.Auto, 0, window.Comment);
                router.TaskClosed += taskClosed;
                router.CloseTask();
            }
        }

        /// <summary>
        /// Sends the task to the Rescanning stage in the same way, with the user chosen in the
        /// window.
        /// </summary>
        void sendToRescanningButtonClicked(object sender, RoutedEventArgs e)
        {
            SendToRescanningWindow commentWindow = new SendToRescanningWindow();
            commentWindow.Title = StrRes.SendTaskToRescanning;
            commentWindow.Closed += sendToRescanningWindowClosed;
            commentWindow.Show();
        }

        void sendToRescanningWindowClosed(object sender, EventArgs e)
        {
            SendToRescanningWindow window = (SendToRescanningWindow)sender;
            if (window.DialogResult.Value)
            {
                DocumentRouter router = new DocumentRouter(this, (int)ProcessingStageType.Rescanning, true, true, TaskPriority.Auto, window.UserId, window.Comment);
                router.TaskClosed += taskClosed;
                router.CloseTask();
            }
        }

        void taskPropertiesButtonClicked(object sender, RoutedEventArgs e)
        {
            TaskPropertiesChildWindow wnd = new TaskPropertiesChildWindow();
            keepFocus(wnd);
            wnd.Show();
        }

        /// <summary>
        /// The window is built with a prompt and false, and on confirmation the presenter sends the
        /// documents using the window's choices.
        /// </summary>
        void sendDocumentsToStageButtonClicked(object sender, RoutedEventArgs e)
        {
            SendToStageWindow wnd = new SendToStageWindow(StrRes.SendDocumentsPrompt, false);
            wnd.Closed += sendDocumentsWindowClosed;
            wnd.ShowWindow();
        }

        void sendDocumentsWindowClosed(object sender, EventArgs e)
        {
            SendToStageWindow window = (SendToStageWindow)sender;
            if (window.DialogResult.Value)
            {
                _thumbnailPresenter.SendDocumentsToStage(window);
            }
        }
    }
}
