/*
 * Hosts the scanning screen, which swaps row 3 of mainGrid between a batch-selection control and a
 * thumbnail view of the current batch. Batch, licence and plugin operations go through browser
 * script functions called with HtmlPage.Window.Invoke, and plugin errors are passed to
 * App.ShowLastScanPluginError. BatchTypeControl and Thumbnails hold whichever view is shown, and
 * most handlers check Thumbnails for null to tell which screen is active. A settings popup menu is
 * built from a text file downloaded from the server in the background.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Browser;
using System.Windows.Media.Imaging;
using Torlatix.WelleLia.WebStations.Scanning.PageVerification;
using System.Net.Browser;
using System.IO;

namespace Torlatix.WelleLia.WebStations.Scanning
{
	public partial class MainPage : UserControl
	{
        /// <summary>
        /// Batch-selection control shown in row 3 while no batch is open; null once a batch view
        /// replaces it.
        /// </summary>
        public SelectBatchTypeControl BatchTypeControl;
        /// <summary>
        /// Thumbnail view of the open batch; null while the batch list is shown. Mouse, keyboard
        /// and menu handlers forward to it only when it is set.
        /// </summary>
        public ThumbnailView Thumbnails;
        /// <summary>
        /// Raw lines of the downloaded menu file, read as title/link pairs with empty lines as
        /// separators; stays empty until the download succeeds.
        /// </summary>
        private List<string> globalMenuContent = new List<string>();
		public MainPage(bool instantInit)
		{
			InitializeComponent();
            // The page attribute is compared with "True" ignoring case, so "true" or "TRUE" also
            // hides the header and shows the footer.
            if(string.Equals((string)HtmlPage.Window.Invoke("gsGetAttribute", "enableCustomization") ,bool.TrueString,StringComparison.OrdinalIgnoreCase))
            {
                HeaderGrid.Visibility = System.Windows.Visibility.Collapsed;
                HeaderUnderline.Visibility = System.Windows.Visibility.Collapsed;
                TORLATIXFooter.Visibility = System.Windows.Visibility.Visible;
            }
            this.HeaderImage.Source = new BitmapImage(new Uri(App.GetServerUrl() + StringRes.HeaderImagePath));
            // With instantInit false the caller must call Init itself before the batch list
            // appears.
            if (instantInit)
            {
                this.Init();
            }
            this.Loaded += MainPage_Loaded;

            // The menu file loads asynchronously, so until it arrives (or forever if it fails)
            // openSettingMenu finds no lines and does nothing.
            WebClient wc = new WebClient();
            wc.OpenReadCompleted += wc_OpenReadCompleted;
            Uri url = new Uri(App.GetServerUrl() + StringRes.GlobalMenuServerFile);
            wc.OpenReadAsync(url);
		}

        /// <summary>
        /// Fills the user and project titles and puts a fresh batch-selection control into row 3,
        /// tabbing right after the settings icon.
        /// </summary>
        public void Init()
        {
            this.updateExportProjectInfo();
            BatchTypeControl = new SelectBatchTypeControl();
            this.mainGrid.Children.Add(BatchTypeControl);
            Grid.SetRow(BatchTypeControl, 3);
            BatchTypeControl.TabIndex = SettingIconSite.TabIndex + 1;
        }

        /// <summary>
        /// Removes whichever view is present; detaching the thumbnail view's handlers keeps later
        /// layout updates and export clicks from reaching the discarded view.
        /// </summary>
        public void Deinitialize()
        {
            if (BatchTypeControl != null)
            {
                this.mainGrid.Children.Remove(BatchTypeControl);
                BatchTypeControl = null;
            }
            if (Thumbnails != null)
            {
                Thumbnails.PagesScroll.LayoutUpdated -= Thumbnails.PagesScroll_LayoutUpdated;
                this.ExportButton.Click -= Thumbnails.ExportButton_Click;
                this.mainGrid.Children.Remove(Thumbnails);
                Thumbnails = null;
            }
        }

        /// <summary>
        /// On error or cancellation the list stays empty and the settings menu never opens. Empty
        /// lines are kept because they mark separators.
        /// </summary>
        private void wc_OpenReadCompleted(object sender, OpenReadCompletedEventArgs e)
        {
            if (e.Error != null || e.Cancelled)
            {
                return;
            }
            using (StreamReader sr = new StreamReader(e.Result))
            {
                string line = sr.ReadLine();
                while (line != null)
                {
                    globalMenuContent.Add(line);
                    line = sr.ReadLine();
                }
            }
        }

        /// <summary>
        /// Opens the scanning view for a batch; fromFolder goes straight to the ThumbnailView
        /// constructor. Licence and rescan lookups that throw are reported but do not stop the
        /// switch.
        /// </summary>
        public void StartScanPages(bool fromFolder)
        {
            try
            {
                HtmlPage.Window.Invoke("ScanPlugin_VerifyLicense");
            }
            catch (Exception ex)
            {
                App.ShowLastScanPluginError(ex, true);
            }
            // Stays -1 if the lookup throws, so a failed call is treated as an ordinary scan
            // rather than a rescan.
            int rescanTaskID = -1;
            try
            {
                rescanTaskID = (int)(double)HtmlPage.Window.Invoke("CurrentBatch_getRescanTaskID");
            }
            catch (Exception ex)
            {
                App.ShowLastScanPluginError(ex, true);
            }
            updateExportButtonContent();
            // The selection control is dropped before the thumbnail view takes the same grid row.
            this.mainGrid.Children.Remove(BatchTypeControl);
            BatchTypeControl = null;

            Thumbnails = new ThumbnailView(true, fromFolder);
            this.mainGrid.Children.Add(Thumbnails);
            Grid.SetRow(Thumbnails, 3);
            Thumbnails.TabIndex = SettingIconSite.TabIndex + 1;

            this.FooterPanel.Visibility = System.Windows.Visibility.Visible;
            this.ThumbnailsTitle.Visibility = Visibility.Visible;
            this.ExportButton.Visibility = Visibility.Visible;
            this.ExportButton.IsEnabled = true;
            this.PropertiesButton.Visibility = Visibility.Visible;
            // A negative ID gives the scan title with the Delete button; otherwise the rescan
            // title with the Reject and To-Exceptions buttons.
            if (rescanTaskID < 0)
            {
                this.ThumbnailsTitle.Text = StringRes.ScanImagesTitle;
                this.DeleteButton.Visibility = Visibility.Visible;
            }
            else
            {
                this.ThumbnailsTitle.Text = StringRes.RescanImagesTitle;
                this.RejectTaskButton.Visibility = Visibility.Visible;
                this.ToExceptionButton.Visibility = Visibility.Visible;
            }

            this.FirstButtonSplitter.Visibility = Visibility.Visible;
            this.ButtonSplitter.Visibility = Visibility.Visible;
            this.ToMainButton.Visibility = Visibility.Visible;
            this.ToMainButton.IsEnabled = true;
        }

        /// <summary>
        /// Same switch as StartScanPages, but without the licence check and with a ThumbnailView
        /// built with both flags false.
        /// </summary>
        public void ShowCurrentBatch()
        {
            int rescanTaskID = -1;
            try
            {
                rescanTaskID = (int)(double)HtmlPage.Window.Invoke("CurrentBatch_getRescanTaskID");
            }
            catch (Exception ex)
            {
                App.ShowLastScanPluginError(ex, true);
            }

            updateExportButtonContent();
            this.mainGrid.Children.Remove(BatchTypeControl);
            BatchTypeControl = null;

            Thumbnails = new ThumbnailView(false, false);
            this.mainGrid.Children.Add(Thumbnails);
            Grid.SetRow(Thumbnails, 3);
            Thumbnails.TabIndex = SettingIconSite.TabIndex + 1;

            this.FooterPanel.Visibility = System.Windows.Visibility.Visible;

            this.ThumbnailsTitle.Visibility = Visibility.Visible;
            this.ExportButton.Visibility = Visibility.Visible;
            this.ExportButton.IsEnabled = true;
            this.PropertiesButton.Visibility = Visibility.Visible;
            if (rescanTaskID < 0)
            {
                this.ThumbnailsTitle.Text = StringRes.ScanImagesTitle;
                this.DeleteButton.Visibility = Visibility.Visible;
            }
            else
            {
                this.ThumbnailsTitle.Text = StringRes.RescanImagesTitle;
                this.RejectTaskButton.Visibility = Visibility.Visible;
                this.ToExceptionButton.Visibility = Visibility.Visible;
            }

            this.FirstButtonSplitter.Visibility = Visibility.Visible;
            this.ButtonSplitter.Visibility = Visibility.Visible;
            this.ToMainButton.Visibility = Visibility.Visible;
            this.ToMainButton.IsEnabled = true;
        }

        /// <summary>
        /// Chooses the export button tooltip from the current batch's stored info. The default is
        /// SendToRecognition; a non-zero uploaded time wins next; otherwise a known server ID with
        /// either no rescan task or some uploaded pages gives the resume text.
        /// </summary>
        private void updateExportButtonContent()
        {
            ToolTipService.SetToolTip(ExportButton, StringRes.SendToRecognition);
            try
            {
                // Script numbers come back as double, so each value is cast through double before
                // int or uint.
                double batchID = (double)HtmlPage.Window.Invoke("CurrentBatch_KeepInfo");
                int serverID = (int)(double)HtmlPage.Window.Invoke("BatchInfo_getServerID", batchID);
                int rescanTaskID = (int)(double)HtmlPage.Window.Invoke("BatchInfo_getRescanTaskID", batchID);
                int uploadedPageCount = (int)(double)HtmlPage.Window.Invoke("BatchInfo_getUploadedPageCount", batchID);
                uint uploadedTimeHigh = (uint)(double)HtmlPage.Window.Invoke("BatchInfo_getUploadedTimeHigh", batchID);
                uint uploadedTimeLow = (uint)(double)HtmlPage.Window.Invoke("BatchInfo_getUploadedTimeLow", batchID);
                HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
                // Either half of the uploaded time being non-zero counts as uploaded. Example:
                // high 0, low 5 gives NewSendButton whatever the server ID; with both zero,
                // serverID 3, rescanTaskID 7 and uploadedPageCount 0, the default tooltip stays.
                if (uploadedTimeHigh != 0 || uploadedTimeLow != 0)
                {
                    ToolTipService.SetToolTip(ExportButton, StringRes.NewSendButton);
                }
                else if (serverID >= 0)
                {
                    if (rescanTaskID < 0 || uploadedPageCount > 0)
                    {
                        ToolTipService.SetToolTip(ExportButton, StringRes.ResumeSendButton);
                    }
                }
            }
            catch (Exception ex)
            {
                App.ShowLastScanPluginError(ex, true);
            }
        }

        /// <summary>
        /// Returns from the batch view to the selection list. It dereferences Thumbnails at once,
        /// so a thumbnail view must be open when it is called.
        /// </summary>
        public void ShowBatchList()
        {
            // Handlers are detached before the view is dropped so the export button and scroll
            // viewer no longer call into it.
            Thumbnails.PagesScroll.LayoutUpdated -= Thumbnails.PagesScroll_LayoutUpdated;
            this.ExportButton.Click -= Thumbnails.ExportButton_Click;
            this.mainGrid.Children.Remove(Thumbnails);
            Thumbnails = null;

            BatchTypeControl = new SelectBatchTypeControl();
            this.mainGrid.Children.Add(BatchTypeControl);
            Grid.SetRow(BatchTypeControl, 3);
            BatchTypeControl.TabIndex = SettingIconSite.TabIndex + 1;
            this.FooterPanel.Visibility = System.Windows.Visibility.Collapsed;

            this.ThumbnailsTitle.Text = "";
            this.ThumbnailsTitle.Visibility = Visibility.Collapsed;
            this.ExportButton.Visibility = Visibility.Collapsed;
            this.ExportButton.IsEnabled = false;
            this.PropertiesButton.Visibility = Visibility.Collapsed;
            this.DeleteButton.Visibility = Visibility.Collapsed;
            this.RejectTaskButton.Visibility = Visibility.Collapsed;
            this.ToExceptionButton.Visibility = Visibility.Collapsed;

            this.FirstButtonSplitter.Visibility = Visibility.Collapsed;
            this.ButtonSplitter.Visibility = Visibility.Collapsed;
            this.ToMainButton.Visibility = Visibility.Collapsed;
            this.ToMainButton.IsEnabled = false;
        }

        void MainPage_Loaded(object sender, RoutedEventArgs e)
        {
        }

        /// <summary>
        /// The user name is URL-decoded from the FCUserFullName cookie, and the project name is
        /// HTML-decoded from a page attribute.
        /// </summary>
        private void updateExportProjectInfo()
        {
            this.UserTitle.Text = HttpUtility.UrlDecode(App.GetCookieValue("FCUserFullName", ""));
            string projectTitle = HttpUtility.HtmlDecode((string)HtmlPage.Window.Invoke("gsGetAttribute", "projectName"));
            this.ProjectTitle.Text = projectTitle;
        }

        /// <summary>
        /// The highlight is drawn on the Border that holds the icon, not on the icon itself.
        /// </summary>
        private void setSettingIconHighlight(bool set)
        {
            Border iconBorder = (Border)SettingIcon.Parent;
            iconBorder.Background = new SolidColorBrush(set ? Color.FromArgb(255, 238, 248, 251) : Colors.Transparent);
        }

        /// <summary>
        /// Tracks hover so that closing the popup or losing focus does not clear the highlight
        /// while the pointer is still over the icon.
        /// </summary>
        private bool mouseOnSettingIcon;
        /// <summary>
        /// Non-null exactly while the settings menu is open; settingPopup_Closed resets it, which
        /// lets the menu be opened again.
        /// </summary>
        private PopupMenu settingsPopup;

        private void SettingIcon_MouseEnter(object sender, MouseEventArgs e)
        {
            mouseOnSettingIcon = true;
            if (settingsPopup == null)
            {
                setSettingIconHighlight(true);
            }
        }

        private void SettingIcon_MouseLeave(object sender, MouseEventArgs e)
        {
            mouseOnSettingIcon = false;
            // The highlight is cleared only if no popup is open and the icon site is not focused,
            // since either one still warrants it.
            if (settingsPopup == null
                && FocusManager.GetFocusedElement() != SettingIconSite)
            {
                setSettingIconHighlight(false);
            }
        }

        private void SelProject_Click(object sender, RoutedEventArgs e)
        {
            HtmlPage.Window.Navigate(new Uri(App.GetPageUrl("SelectProjectPage.aspx")));
            App.Deinitialize();
        }

        private void LogOff_Click(object sender, RoutedEventArgs e)
        {
            HtmlPage.Window.Navigate(new Uri(App.GetServerUrl() + "Login.aspx"));

            App.Deinitialize();
        }

        /// <summary>
        /// Builds and shows the menu only when none is open and the menu file has loaded.
        /// </summary>
        void openSettingMenu()
        {
            if (settingsPopup != null || globalMenuContent.Count == 0)
            {
                return;
            }
            Border iconBorder = (Border)SettingIcon.Parent;

            settingsPopup = new PopupMenu(false);

            settingsPopup.Popup.Closed += settingPopup_Closed;

            // Example: lines "Help", "~/help.aspx", "", "Tools", "x" give Help (param 1), then i
            // skips to 2 for a separator, then Tools (param 4). A title on the last line gets no
            // command, since it has no link line.
            for (int i = 0; i < globalMenuContent.Count; i++)
            {
                // globalMenuContent[i] and globalMenuContent[i+1] - title and link of the menu item
                if (globalMenuContent[i] == "")
                    settingsPopup.AddSeparator();
                else
                {
                    // The index of the link line, not the link text, is passed as the parameter;
                    // processMenuItem looks the text up again when the item is chosen.
                    if (globalMenuContent.Count > i + 1)
                        settingsPopup.AddCommand(
                            globalMenuContent[i], processMenuItem, i + 1);
                        // parameter is just index of the line, the next line will be link to the html output page
                    i++;    // skip next line
                }
            }

            // The popup is placed at the icon border's bottom-right corner, mapped into this
            // page's coordinates.
            GeneralTransform gt = iconBorder.TransformToVisual(this);
            settingsPopup.Show(gt.Transform(new Point(iconBorder.ActualWidth, iconBorder.ActualHeight)), true);
        }

        void closeSettingMenu()
        {
            if (settingsPopup != null)
                settingsPopup.Close(true);
        }

        private void SettingIcon_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            if (settingsPopup == null)
                openSettingMenu();
            else
                closeSettingMenu();
            // Marking the click handled stops it bubbling further, so ancestor handlers do not
            // also process it.
            e.Handled = true;
        }

        /// <summary>
        /// Turns the stored link line into an absolute address and opens it in a new browser
        /// window.
        /// </summary>
        private void processMenuItem(object param)
        {
            int index = (int)param;
            if (index >= 0 && index < globalMenuContent.Count)
            {
                string url = (string)globalMenuContent[index];
                // The <~self> token becomes "Correcting" while a batch view is open and "Main"
                // otherwise.
                url = url.Replace("<~self>", (Thumbnails != null) ? "Correcting" : "Main");
                if (url.StartsWith("~/"))
                {
                    url = App.GetServerUrl() + url.Remove(0, 2);
                }
                else if (!url.StartsWith("http"))
                {
                    url = "http://" + url;
                }
                HtmlPage.Window.Navigate(new Uri(url), "_blank");
            }
        }

        void settingPopup_Closed(object sender, EventArgs e)
        {
            if (!mouseOnSettingIcon
                && FocusManager.GetFocusedElement() != SettingIconSite)
            {
                setSettingIconHighlight(false);
            }
            // Clearing the field is what lets SettingIcon_MouseLeftButtonDown and
            // SettingIcon_KeyDown open the menu again.
            settingsPopup = null;
        }

        /// <summary>
        /// Clicks, right-clicks and resizes on the grid all close the menu and cancel any mouse
        /// operation in progress in the thumbnail view.
        /// </summary>
        private void mainGrid_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
        {
            closeSettingMenu();
            if (Thumbnails != null)
            {
                Thumbnails.ResetMouseOperations();
            }
        }

        private void mainGrid_MouseRightButtonDown(object sender, MouseButtonEventArgs e)
        {
            closeSettingMenu();
            if (Thumbnails != null)
            {
                Thumbnails.ResetMouseOperations();
            }
        }

        private void mainGrid_SizeChanged(object sender, SizeChangedEventArgs e)
        {
            closeSettingMenu();
            if (Thumbnails != null)
            {
                Thumbnails.ResetMouseOperations();
            }
        }

        private void mainGrid_KeyDown(object sender, KeyEventArgs e)
        {
            // Ctrl+Shift+B acts like the back-to-list button and is consumed; other keys go to the
            // thumbnail view when one is open.
            if (e.Key == Key.B
                && Keyboard.Modifiers.HasFlag(ModifierKeys.Control)
                && Keyboard.Modifiers.HasFlag(ModifierKeys.Shift))
            {
                ToMainButton_Click(ToMainButton, new RoutedEventArgs());
                e.Handled = true;
                return;
            }

            if (Thumbnails != null)
            {
                Thumbnails.PagesContent_KeyDown(sender, e);
            }
        }

        private void SettingIcon_GotFocus(object sender, RoutedEventArgs e)
        {
            setSettingIconHighlight(true);
        }

        private void SettingIcon_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!mouseOnSettingIcon && settingsPopup == null)
            {
                setSettingIconHighlight(false);
            }
        }

        private void SettingIcon_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.Key == Key.Space
                && settingsPopup == null)
            {
                openSettingMenu();
            }
        }

        private void mainGrid_MouseWheel(object sender, MouseWheelEventArgs e)
        {
            // Wheel events are marked handled here so they do not bubble further up.
            e.Handled = true;
        }

        /// <summary>
        /// Added after each dialog's own Closed handler, so it runs after any switch back to the
        /// list; Thumbnails is then null and focus is left alone.
        /// </summary>
        private void returnFocusOnClosed(object sender, EventArgs e)
        {
            if (Thumbnails != null)
            {
                Thumbnails.PagesContent.Focus();
            }
        }
        /// <summary>
        /// Deletes the batch only if the user confirmed; even when the plugin call throws, the
        /// screen still returns to the batch list.
        /// </summary>
        void batchDeletingWindowClosed(object sender, EventArgs e)
        {
            MessageBoxChildWindow win = (MessageBoxChildWindow) sender;
            if (!win.OkClicked)
            {
                return;
            }
            try
            {
                HtmlPage.Window.Invoke("ScanPlugin_DeleteBatch", -1);
            }
            catch (Exception ex)
            {
                App.ShowLastScanPluginError(ex, true);
            }
            ShowBatchList();
        }

        /// <summary>
        /// Unlike the other buttons this does nothing without a thumbnail view, and it also refuses
        /// while the view is busy.
        /// </summary>
        private void ToMainButton_Click(object sender, RoutedEventArgs e)
        {
            if (Thumbnails == null
               || Thumbnails.IsBusy())
            {
                return;
            }
            try
            {
                HtmlPage.Window.Invoke("ScanPlugin_CloseCurrentBatch");
            }
            catch (Exception ex)
            {
                App.ShowLastScanPluginError(ex, true);
            }
            // The batch list is shown even if closing the batch threw, after the error is
            // reported.
            ShowBatchList();
        }

        private void PropertiesButton_Click(object sender, RoutedEventArgs e)
        {
            if (Thumbnails != null
               && Thumbnails.IsBusy())
            {
                return;
            }
            var win = new BatchFullPropertiesChildWindow();
            // Subscribes a handler of the thumbnail view, so Thumbnails must be set; this button
            // is only made visible by StartScanPages and ShowCurrentBatch, which create it.
            win.Closed += Thumbnails.PropertiesChildWindow_Closed;
            win.Closed += returnFocusOnClosed;
            win.Show();
        }

        /// <summary>
        /// Asks for confirmation before deleting; the deletion itself runs in
        /// batchDeletingWindowClosed.
        /// </summary>
        private void DeleteButton_Click(object sender, RoutedEventArgs e)
        {
            if (Thumbnails != null
               && Thumbnails.IsBusy())
            {
                return;
            }
            // A failed licence check is reported but the confirmation dialog is still shown.
            try
            {
                HtmlPage.Window.Invoke("ScanPlugin_VerifyLicense");
            }
            catch (Exception ex)
            {
                App.ShowLastScanPluginError(ex, true);
            }
            MessageBoxChildWindow win = new MessageBoxChildWindow(StringRes.BatchDeletingPrompt, true, true);
            win.Title = StringRes.BatchDeletingPromptTitle;
            win.Closed += this.batchDeletingWindowClosed;
            win.Closed += returnFocusOnClosed;
            win.Show();
        }

        /// <summary>
        /// On confirmation rejects the rescan task and then deletes the batch; if the reject call
        /// throws, the delete is skipped but the list is still shown.
        /// </summary>
        void taskRejectingWindowClosed(object sender, EventArgs e)
        {
            MessageBoxChildWindow win = (MessageBoxChildWindow) sender;
            if (!win.OkClicked)
            {
                return;
            }
            try
            {
                HtmlPage.Window.Invoke("ScanPlugin_RejectRescanTask", -1);
                HtmlPage.Window.Invoke("ScanPlugin_DeleteBatch", -1);
            }
            catch (Exception ex)
            {
                App.ShowLastScanPluginError(ex, true);
            }
            ShowBatchList();
        }

        private void RejectTaskButton_Click(object sender, RoutedEventArgs e)
        {
            if (Thumbnails != null
               && Thumbnails.IsBusy())
            {
                return;
            }
            try
            {
                HtmlPage.Window.Invoke("ScanPlugin_VerifyLicense");
            }
            catch (Exception ex)
            {
                App.ShowLastScanPluginError(ex, true);
            }
            MessageBoxChildWindow win = new MessageBoxChildWindow(StringRes.TaskRejectingPrompt, true, true);
            win.Title = StringRes.TaskRejectingPromptTitle;
            win.Closed += this.taskRejectingWindowClosed;
            win.Closed += returnFocusOnClosed;
            win.Show();
        }

        /// <summary>
        /// Acts only when the dialog's WasComfirmed flag is set, passing the user's comment along
        /// before deleting the batch.
        /// </summary>
        void toExceptionsWindowClosed(object sender, EventArgs e)
        {
            SendToExceptionsChildWindow win = (SendToExceptionsChildWindow) sender;

            if (win.WasComfirmed)
            {
                try
                {
                    HtmlPage.Window.Invoke("ScanPlugin_SendRescanTaskToExceptions", -1, win.Comment);
                    HtmlPage.Window.Invoke("ScanPlugin_DeleteBatch", -1);
                }
                catch (Exception ex)
                {
                    App.ShowLastScanPluginError(ex, true);
                }
                ShowBatchList();
            }
        }

        private void ToExceptionButton_Click(object sender, RoutedEventArgs e)
        {
            if (Thumbnails != null
               && Thumbnails.IsBusy())
            {
                return;
            }
            try
            {
                HtmlPage.Window.Invoke("ScanPlugin_VerifyLicense");
            }
            catch (Exception ex)
            {
                App.ShowLastScanPluginError(ex, true);
            }
            // Pre-fills the dialog with the batch's stored rescan comment, leaving it empty if the
            // lookup throws.
            string rescanComment = "";
            try
            {
                double batchID = (double)HtmlPage.Window.Invoke("CurrentBatch_KeepInfo");
                rescanComment = (string)HtmlPage.Window.Invoke("BatchInfo_getRescanComment", batchID);
                HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
            }
            catch (Exception ex)
            {
                App.ShowLastScanPluginError(ex, true);
            }
            SendToExceptionsChildWindow win = new SendToExceptionsChildWindow(rescanComment);
            win.Closed += this.toExceptionsWindowClosed;
            win.Closed += returnFocusOnClosed;
            win.Show();
        }
	}
}
