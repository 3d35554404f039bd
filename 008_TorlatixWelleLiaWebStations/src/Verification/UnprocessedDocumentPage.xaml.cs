using System;
using System.Windows;
using System.Windows.Browser;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Xml.Linq;
using System.Linq;
using Torlatix.WelleLia.WebStations.TaskView;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Uploaded Unprocessed image view page.
	/// </summary>
	public partial class UnprocessedDocumentPage : UserControl
    {
        #region Private Fields

        private VerificationDocument _unprocessedDocument;

        #endregion

        #region Constructors

        /// <summary>
        /// Initializes a new instance of the <see cref="UnprocessedDocumentPage"/> class.
        /// </summary>
        /// <param name="unprocessedDocument">Unprocessed page description.</param>
        public UnprocessedDocumentPage(VerificationDocument unprocessedDocument)
        {
            InitializeComponent();

            // The host page decides whether customization is on; only a case-insensitive "True"
            // hides the header and shows the footer, and a null or any other value keeps the
            // default layout.
            string enableCustmizationString = (string)HtmlPage.Window.Invoke("gsGetAttribute", "enableCustomization");
            if ((enableCustmizationString != null) && string.Equals(enableCustmizationString, bool.TrueString, StringComparison.OrdinalIgnoreCase))
            {
                HeaderGrid.Visibility = Visibility.Collapsed;
                TORLATIXFooter.Visibility = Visibility.Visible;
            }

            // Checked after the customization lookup, so a null document still fails here before
            // any of its header fields are read.
            Assertions.ArgumentNotNull(unprocessedDocument != null);

            _unprocessedDocument = unprocessedDocument;

            // Sets the browser tab title as well as the in-page caption, so both follow the
            // document's header title.
            HtmlPage.Document.SetProperty(NonLocalizedStrings.HtmlTitle, string.Format(StrRes.UnprocessedPageTitleFormat, _unprocessedDocument.Header.Title));
            DocumentNameTextBlock.Text = string.Format(StrRes.UnprocessedDocumentNameFormat, _unprocessedDocument.Header.Title);

            // Falls back to the login name when no full name is known, so the user label is never
            // left blank for a named session.
            if (String.IsNullOrEmpty(App.GeneralInformation.FullUserName))
                UserTextBlock.Text = App.GeneralInformation.UserLogin;
            else
                UserTextBlock.Text = App.GeneralInformation.FullUserName;

            ProjectTextBlock.Text = App.GeneralInformation.ProjectName;

            // Work that needs the visual tree or the image control is deferred to Loaded, since
            // ActualHeight and focus are not usable in the constructor.
            Loaded += new RoutedEventHandler(pageLoaded);

        }

        /// <summary>
        /// Called after document page is loaded.
        /// </summary>
        /// <param name="sender">Event initiator.</param>
        /// <param name="e">Event arguments.</param>
        private void pageLoaded(object sender, RoutedEventArgs e)
        {
            // The image control must be initialized before key handling is attached, because zoom
            // and color shortcuts act on its current page.
            UnprocessedPageImageControl.Initialize(_unprocessedDocument);

            // With only one document there is nowhere to move, so both arrows are disabled; the
            // Ctrl+PageUp and Ctrl+PageDown shortcuts check these flags too.
            PreviousDocumentButton.IsEnabled = App.DocumentControls.Count > 1;
            NextDocumentButton.IsEnabled = App.DocumentControls.Count > 1;

            // Registered with handledEventsToo set to true so shortcuts still fire when a child
            // control has already handled the key.
            AddHandler(Grid.KeyDownEvent, new KeyEventHandler(keyPressed), true);
            showComment();
            // The plugin itself must take browser focus first, otherwise Focus on the page does
            // not receive keyboard input.
            HtmlPage.Plugin.Focus();
            Focus();
        }

        #endregion

        #region Comment

        /// <summary>
        /// Shows comment if any present.
        /// </summary>
        private void showComment()
        {
            // The request is asynchronous; the comment row stays collapsed, as declared in XAML,
            // until the reply arrives.
            AsyncApplicationServer server = new AsyncApplicationServer();
            server.TaskPropertiesReceived += new EventHandler<ResultReceivedEventArgs<ApplicationServerApi.TaskExt>>(taskCommentReceived);
            server.ExecuteGetTaskProperties(App.GeneralInformation.TaskId);
        }

        /// <summary>
        /// Called when the task properties are received.
        /// </summary>
        /// <param name="sender">Event sender.</param>
        /// <param name="e">Event arguments.</param>
        private void taskCommentReceived(object sender, ResultReceivedEventArgs<ApplicationServerApi.TaskExt> e)
        {
            // A failed request is treated like an empty comment, so errors only hide the row and
            // never show a message.
            string comment = e.IsSuccessful ? e.Result.Comment : String.Empty;
            if (string.IsNullOrEmpty(comment))
            {
                CommentGrid.Visibility = Visibility.Collapsed;
            }
            else
            {
                CommentGrid.Visibility = Visibility.Visible;
                // Hooked before the text is set so the first wrap-driven size change already
                // updates the toggle button state.
                CommentTextBlock.SizeChanged += new SizeChangedEventHandler(commentSizeChanged);
                CommentTextBlock.Text = comment;

                // Expands the comment by default; the toggle is enabled only when the text is
                // taller than its minimum height, since otherwise there is nothing to collapse.
                ShowCommentButton.IsChecked = true;
                ShowCommentButton.IsEnabled = CommentTextBlock.ActualHeight > CommentTextBlock.MinHeight;
            }
        }

        /// <summary>
        /// Handles comment text block size changed.
        /// </summary>
        /// <param name="sender">Originator of the event.</param>
        /// <param name="e">Event args.</param>
        private void commentSizeChanged(object sender, EventArgs e)
        {
            ShowCommentButton.IsEnabled = CommentTextBlock.ActualHeight > CommentTextBlock.MinHeight;
        }

        #endregion

        #region Navigation

        /// <summary>
        /// Called on close button click. Returns to the thumbnail view page.
        /// </summary>
        /// <param name="sender">Click sender.</param>
        /// <param name="e">Event arguments.</param>
        private void closeButtonClicked(object sender, RoutedEventArgs e)
        {
            App.InitialFocusMode = OpenDocumentMode.FocusFirstField;

            // An ID of 0 means no target document and leads back to the thumbnail view.
            navigateFromEditor(0);
        }

        /// <summary>
        /// Called on previous document click in document page.
        /// </summary>
        /// <param name="sender">Event initiator.</param>
        /// <param name="e">Event arguments.</param>
        private void previousDocumentClicked(object sender, RoutedEventArgs e)
        {
            App.InitialFocusMode = OpenDocumentMode.FocusFirstField;

            // FindAdjacentDocumentId returns 0 when there is no neighbour, which
            // navigateFromEditor treats as a return to thumbnails.
            navigateFromEditor(App.FindAdjacentDocumentId(_unprocessedDocument.Information.DocumentId, false));
        }

        /// <summary>
        /// Called on next document click in document page.
        /// </summary>
        /// <param name="sender">Event initiator.</param>
        /// <param name="e">Event arguments.</param>
        private void nextDocumentClicked(object sender, RoutedEventArgs e)
        {
            App.InitialFocusMode = OpenDocumentMode.FocusFirstField;

            navigateFromEditor(App.FindAdjacentDocumentId(_unprocessedDocument.Information.DocumentId, true));
        }

        /// <summary>
        /// Navigates to document editor page or to thumbnail view page.
        /// </summary>
        /// <param name="targetDocumentId">Target document ID.</param>
        private void navigateFromEditor(int targetDocumentId)
        {
            // Hidden first so that no waiting window is left over the page being opened.
            App.HideWaitingWindow();

            if (0 == targetDocumentId)
            {
                App.ShowThumbnailViewAfterErrorCheck();
            }
            else if (OpenDocumentMode.FocusFirstField == App.InitialFocusMode
                || OpenDocumentMode.FocusLastField == App.InitialFocusMode)
            {
                App.OpenDocumentEditor(targetDocumentId);
            }
            else
            {
                openAdjacentVerificationItem();
            }
        }

        /// <summary>
        /// Called from nextErrorButtonClicked event handler or from previousErrorButtonClicked event handler.
        /// Opens the "first" or "last" doccuent according to <see cref="App.InitialFocusMode"/> value.
        /// The difference between calling from nextErrorButtonClicked() or from previousButtonClicked
        /// only that first document searched forward and the second backward.
        /// </summary>
        private void openAdjacentVerificationItem()
        {
            int start = this._unprocessedDocument.Information.DocumentId;
            int startIndex = App.FindDocumentIndex(start);
            // FocusFirstError searches forward and any other mode, in practice FocusLastError,
            // searches backward.
            int step = OpenDocumentMode.FocusFirstError == App.InitialFocusMode ? 1 : -1;

            // Wraps around the list and stops on coming back to the start, so each other document
            // is visited at most once; with 5 documents, starting at 3 and going forward the order
            // is 4, 0, 1, 2.
            for (int index = startIndex + step; index != startIndex; index += step)
            {
                if (index >= App.DocumentControls.Count)
                {
                    // Set to -1 because the loop step then brings it to 0; likewise Count below
                    // becomes Count - 1 when going backward. These wrap passes do not check a
                    // document.
                    index = -1;
                }
                else if (index < 0)
                {
                    index = App.DocumentControls.Count;
                }
                else
                {
                    DocumentControl control = App.DocumentControls[index];

                    // Only processed documents that still need verification and may be opened in
                    // the editor qualify; unprocessed ones like the current page are skipped.
                    if (control.DocumentXml != null && !control.DocumentXml.IsUnprocessed
                        && control.DocumentXml.DocumentXmlNeedsVerification && !control.DocumentXml.IsDocumentEditorForbidden)
                    {
                        App.OpenDocumentEditor(control.Id);
                        return;
                    }
                }
            }

            // No other document needs verification, so the operator goes back to the thumbnails.
            App.ShowThumbnailViewAfterErrorCheck();
        }

        /// <summary>
        /// Called on "Select Project" text click
        /// </summary>
        /// <param name="sender">Event initiator.</param>
        /// <param name="e">Event arguments.</param>
        private void selectProjectClicked(object sender, RoutedEventArgs e)
        {
            navigateToSelectProject();
        }

        /// <summary>
        /// Navigates to project/role selection page.
        /// </summary>
        private void navigateToSelectProject()
        {
            // Cleared before leaving so the browser does not ask the user to confirm closing the
            // page on a deliberate navigation.
            App.ShouldConfirmCloseBrowser = false;

            // The e-form flow and non-verifier roles use different selection pages; noRedirect
            // keeps those pages from sending the user straight back.
            if (App.GeneralInformation.NeedEForm)
                HtmlPage.Window.Navigate(new Uri(App.GetPageUrl("SelectProjectAndTemplate.aspx?noRedirect=true")));
            else if (App.GeneralInformation.CurrentRole == ApplicationServerApi.Role.Verifier)
                HtmlPage.Window.Navigate(new Uri(App.GetPageUrl("SelectProjectPage.aspx")));
            else
                HtmlPage.Window.Navigate(new Uri(App.GetPageUrl("SelectProjectAndRole.aspx?noRedirect=true")));
        }

        #endregion

        #region Log off

        /// <summary>
        /// Called when session is closed. Navigates to login page.
        /// </summary>
        /// <param name="sender">Event initiator.</param>
        /// <param name="e">Event arguments.</param>
        private void sessionClosed(object sender, RequestCompletedEventArgs e)
        {
            // The close prompt is turned off only after the server has confirmed the session end.
            App.ShouldConfirmCloseBrowser = false;
            // Keeps the e-form flag on the login URL so the user returns to the same kind of
            // session.
            HtmlPage.Window.Navigate(new Uri(App.GetPageUrl("Login.aspx" + (App.GeneralInformation.NeedEForm ? "?EForm=true" : ""))));
        }

        /// <summary>
        /// Closes a session and navigates to login page.
        /// </summary>
        private void endSessionAndNavigateToLogin()
        {
            AsyncApplicationServer server = new AsyncApplicationServer();
            server.SessionClosed += new EventHandler<RequestCompletedEventArgs>(sessionClosed);
            server.ExecuteCloseSession();
        }

        /// <summary>
        /// Called on "Log off" text click
        /// </summary>
        /// <param name="sender">Event initiator.</param>
        /// <param name="e">Event arguments.</param>
        private void logOffClicked(object sender, RoutedEventArgs e)
        {
            endSessionAndNavigateToLogin();
        }

        /// <summary>
        /// Called on mouse enters settings button area.
        /// </summary>
        /// <param name="sender">Event initiator.</param>
        /// <param name="e">Event arguments.</param>
        private void settingsButtonMouseEnter(object sender, MouseEventArgs e)
        {
            SettingsButton.Background = App.GetXamlBrush("SettingsButtonBrush");
        }

        /// <summary>
        /// Called on mouse leaves settings button area.
        /// </summary>
        /// <param name="sender">Event initiator.</param>
        /// <param name="e">Event arguments.</param>
        private void settingsButtonMouseLeave(object sender, MouseEventArgs e)
        {
            SettingsButton.Background = ColorTools.TransparentBrush;
        }

        /// <summary>
        /// Called on settings button click.
        /// </summary>
        /// <param name="sender">Event initiator.</param>
        /// <param name="e">Event arguments.</param>
        private void settingsButtonClicked(object sender, RoutedEventArgs e)
        {
            // The position is taken relative to the current page so the menu opens at the button's
            // bottom-right corner.
            GeneralTransform transformToParent = this.SettingsButton.TransformToVisual(App.ControlTreeRoot.CurrentPage);

            App.ControlTreeRoot.ShowMainMenu(
                new Point(
                    transformToParent.Transform(new Point(0D, 0D)).X + SettingsButton.ActualWidth,
                    transformToParent.Transform(new Point(0D, 0D)).Y + SettingsButton.ActualHeight));
        }

        /// <summary>
        /// Called when show comment button is checked.
        /// </summary>
        /// <param name="sender">Event initiator.</param>
        /// <param name="e">Event arguments.</param>
        private void showCommentButtonChecked(object sender, RoutedEventArgs e)
        {
            // When expanded, the comment may use up to a quarter of the page height; text beyond
            // that is cut off.
            CommentTextBlock.MaxHeight = this.RootGrid.ActualHeight / 4;
            CommentTextBlock.TextTrimming = TextTrimming.None;
        }

        /// <summary>
        /// Called when show comment button is unchecked.
        /// </summary>
        /// <param name="sender">Event initiator.</param>
        /// <param name="e">Event arguments.</param>
        private void showCommentButtonUnchecked(object sender, RoutedEventArgs e)
        {
            // Collapsed view keeps about one line of 30 pixels and ends cut-off text with an
            // ellipsis.
            CommentTextBlock.MaxHeight = 30;
            CommentTextBlock.TextTrimming = TextTrimming.WordEllipsis;
        }

        #endregion

        #region Toolbar Button Handlers

        /// <summary>
        /// Called on previous error button click.
        /// </summary>
        /// <param name="sender">Event initiator.</param>
        /// <param name="e">Event arguments.</param>
        private void prevErrorButtonClicked(object sender, RoutedEventArgs e)
        {
            GoToPreviousDocument(OpenDocumentMode.FocusLastError);
        }

        /// <summary>
        /// Called on next error button click.
        /// </summary>
        /// <param name="sender">Event initiator.</param>
        /// <param name="e">Event arguments.</param>
        private void nextErrorButtonClicked(object sender, RoutedEventArgs e)
        {
            GoToNextDocument(OpenDocumentMode.FocusFirstError);
        }

        /// <summary>
		/// Sets show in color state for the current image control.
		/// </summary>
		private void showColorPage()
		{
            int pageId = UnprocessedPageImageControl.CurrentPageInformation.Id;
            bool showInColor = App.PageImages.GetShowInColorForPage(pageId);

            // Flips the per-page color setting stored in App.PageImages, then reloads so the image
            // is drawn with the new mode.
            App.PageImages.SetShowInColorForPage(pageId, !showInColor);
            UnprocessedPageImageControl.ReloadPage();
		}

        /// <summary>
		/// Called on Ctrl+Alt+Q pressed. Shows Log dialog.
		/// </summary>
		private static void showLogSettings()
		{
            LogChildWindow dialog = new LogChildWindow();
            dialog.Show();
		}

        /// <summary>
        /// Called on keys pressed.
        /// </summary>
        /// <param name="sender">Event initiator.</param>
        /// <param name="e">Event arguments.</param>
        private void keyPressed(object sender, KeyEventArgs e)
        {
            // Shortcuts are ignored while a wait window is shown, so navigation cannot start again
            // during a pending operation.
            if (App.IsWaitingWindowShowing())
                return;

            switch (e.Key)
            {
                case Key.Add:
                    // An exact modifier match is required, so Ctrl+Shift+Plus does not zoom.
                    if (Keyboard.Modifiers == ModifierKeys.Control)
                        UnprocessedPageImageControl.ChangeZoom(true, false);
                    break;
                case Key.Subtract:
                    if (Keyboard.Modifiers == ModifierKeys.Control)
                        UnprocessedPageImageControl.ChangeZoom(false, false);
                    break;
                case Key.C:
                    // Skipped when color images are always shown, since toggling would have no
                    // effect there.
                    if (Keyboard.Modifiers == (ModifierKeys.Shift | ModifierKeys.Control)
                        && !App.CurrentUserSettings.AlwaysShowColorPageImages)
                        this.showColorPage();

                    break;
                case Key.Q:
                    if (Keyboard.Modifiers == (ModifierKeys.Alt | ModifierKeys.Control))
                        showLogSettings();

                    break;
                // D8 with Shift is the main-keyboard asterisk; the numpad Multiply key does the
                // same.
                case Key.D8:
                case Key.Multiply:
                    if (ShowCommentButton.IsEnabled
                        && Keyboard.Modifiers == (ModifierKeys.Shift | ModifierKeys.Control))
                        this.ShowCommentButton.IsChecked = !this.ShowCommentButton.IsChecked;
                    
                    break;
                case Key.End:
                    if (Keyboard.Modifiers == ModifierKeys.Control)
                        this.closeButtonClicked(this, null);

                    break;
                case Key.PageUp:
                    if (PreviousDocumentButton.IsEnabled && Keyboard.Modifiers == ModifierKeys.Control)
                        GoToPreviousDocument(OpenDocumentMode.FocusLastField);
                    break;
                case Key.PageDown:
                    if (NextDocumentButton.IsEnabled && Keyboard.Modifiers == ModifierKeys.Control)
                        GoToNextDocument(OpenDocumentMode.FocusFirstField);
                    break;
                // F8 alone goes to the next error and Shift+F8 to the previous one; other
                // modifiers are treated as plain F8.
                case Key.F8:
                    if (Keyboard.Modifiers == ModifierKeys.Shift)
                        this.prevErrorButtonClicked(this, null);
                    else
                        this.nextErrorButtonClicked(this, null);

                    break;
            }

        }

        private void GoToNextDocument(OpenDocumentMode openMode)
        {
            // The mode must be set before navigating, because navigateFromEditor decides between
            // the editor and an error search from it.
            App.InitialFocusMode = openMode;

            navigateFromEditor(App.FindAdjacentDocumentId(_unprocessedDocument.Information.DocumentId, true));
        }

        private void GoToPreviousDocument(OpenDocumentMode openMode)
        {
            App.InitialFocusMode = openMode;

            navigateFromEditor(App.FindAdjacentDocumentId(_unprocessedDocument.Information.DocumentId, false));
        }

        /// <summary>
        /// Called on options button click.
        /// </summary>
        /// <param name="sender">Click sender.</param>
        /// <param name="e">Click arguments.</param>
        private void optionsButtonClicked(object sender, RoutedEventArgs e)
        {
            Popup menu = new Popup();
            menu.Child = new EditorOptionsMenu();

            GeneralTransform transformToParent = OptionsButton.TransformToVisual(App.ControlTreeRoot.CurrentPage);

            App.ControlTreeRoot.ShowPopupMenu(menu,
                new Point(
                    transformToParent.Transform(new Point(0D, 0D)).X,
                    transformToParent.Transform(new Point(0D, 0D)).Y + OptionsButton.ActualHeight),
                PopupPlacement.RightTop, false);
        }

        /// <summary>
        /// Opens dropdown menu on Layout button click.
        /// </summary>
        /// <param name="sender">Event initiator.</param>
        /// <param name="e">Event arguments.</param>
        private void layoutButtonClicked(object sender, RoutedEventArgs e)
        {
            Popup menu = new Popup();
            menu.Child = new EditorViewMenu(this.UnprocessedPageImageControl);

            GeneralTransform transformToParent = LayoutButton.TransformToVisual(App.ControlTreeRoot.CurrentPage);

            // The menu is anchored below the horizontal center of the button, while the options
            // menu is anchored at its left edge.
            App.ControlTreeRoot.ShowPopupMenu(menu,
                new Point(
                    transformToParent.Transform(new Point(0D, 0D)).X + LayoutButton.ActualWidth / 2D,
                    transformToParent.Transform(new Point(0D, 0D)).Y + LayoutButton.ActualHeight),
                PopupPlacement.RightTop, false);
        }
        #endregion
    }

}
