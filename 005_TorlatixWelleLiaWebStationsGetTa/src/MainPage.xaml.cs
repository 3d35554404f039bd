/*
 * Runs a batch overview page. At start-up it restores saved splitter row heights and the list
 * filter from per-site isolated storage. It then shows counts of all, local and verification
 * batches and offers actions to open a scanning page, open the verification page for one chosen
 * batch, or show an export results dialog. UpdateBatchList reads ServerWrapper's server and local
 * batch lists, redraws the counters and the BatchList control, and restarts a five-second timer
 * whose tick stops both timers and asks ServerWrapper for fresh batch info. A half-second timer
 * polls the host page's scan plugin through JavaScript calls to follow waiting or uploading local
 * batches. The settings menu is built from a text file fetched from the server at start-up.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Media.Imaging;
using System.IO;
using System.IO.IsolatedStorage;
using System.Net;
using System.Collections.Generic;
using Torlatix.WelleLia.WebStations.GetTask.BatchListCtrl;
using System.Globalization;
using System.Windows.Browser;
using System.Windows.Threading;
using System.Linq;

namespace Torlatix.WelleLia.WebStations.GetTask
{
    public partial class MainPage : UserControl
    {
        /// <summary>
        /// Isolated storage file holding the heights of grid rows 2 and 4 as one line "row2;row4",
        /// written by GridSplitter_LostMouseCapture and read back in the constructor.
        /// </summary>
        private const string rowHeightsFileName = "FrontOfficeBatchListRowHeights";
        /// <summary>
        /// Isolated storage file holding the list filter as one integer line, written on each
        /// filter click and read back in the constructor.
        /// </summary>
        private const string showModeFileName = "FrontOfficeBatchListShowMode";

        /// <summary>
        /// Tracks whether the pointer is over the settings icon, so that closing the popup or
        /// losing focus does not remove the highlight while the mouse is still over it.
        /// </summary>
        bool mouseOnSettingIcon = false;
        /// <summary>
        /// Non-null exactly while the settings popup is open; settingPopup_Closed resets it, and
        /// several handlers use it to decide between opening and closing the menu.
        /// </summary>
        PopupMenu settingsPopup = null;

        Color selectedBorderColor = Color.FromArgb(255, 228, 233, 237);
        Color highlightedBorderColor = Color.FromArgb(255, 244, 249, 253);
        /// <summary>
        /// ID of the batch the verify button opens, or -1 when no verification-stage batch exists;
        /// verifyBatch navigates only for positive values.
        /// </summary>
        int verifyBatchID = -1;

        DispatcherTimer updateListTimer = new DispatcherTimer();
        DispatcherTimer updateUploadingBatchesTimer = new DispatcherTimer();

        /// <summary>
        /// Raw lines of the downloaded menu file, stored as label and target pairs with empty lines
        /// for separators. It stays empty if the download fails, which keeps the settings menu from
        /// opening.
        /// </summary>
        List<string> globalMenuContent = new List<string>();

        public MainPage()
        {
            InitializeComponent();

            // The host page's gsGetAttribute function is asked for "enableCustomization". A
            // case-insensitive "True" swaps the header for the footer.
            if (string.Equals((string)HtmlPage.Window.Invoke("gsGetAttribute", "enableCustomization"), bool.TrueString, StringComparison.InvariantCultureIgnoreCase))
            {
                HeaderGrid.Visibility = Visibility.Collapsed;
                HeaderUnderline.Visibility = Visibility.Collapsed;
                TORLATIXFooter.Visibility = Visibility.Visible;
            }

            // Each filter border carries the show mode it selects in its Tag, so the shared mouse
            // handlers can compare it with BatchList.ShowMode without knowing which border raised
            // the event.
            AllBatchBorder.Tag = BatchList.BatchListShowMode.All;
            LocalBatchBorder.Tag = BatchList.BatchListShowMode.Scanning;
            CareBatchBorder.Tag = BatchList.BatchListShowMode.Verification;

            // Counters start at zero and get real values only when UpdateBatchList runs.
            AllBatchText.Text = string.Format(StringRes.AllBatchText, 0);
            LocalBatchText.Text = string.Format(StringRes.LocalBatchText, 0);
            CareBatchText.Text = string.Format(StringRes.CareBatchText, 0);

            this.Loaded += new RoutedEventHandler(MainPage_Loaded);

            HeaderImage.Source = new BitmapImage(new Uri(App.GetServerUrl() + StringRes.HeaderImagePath));
            updateTitleInfo();

            // Both stored settings are read in one try block. Any failure leaves the XAML defaults
            // and skips whatever has not been read yet. For example, an empty row-height file
            // makes ReadLine return null, Split then throws, and the show-mode file is never read.
            try
            {
                using (IsolatedStorageFile store = IsolatedStorageFile.GetUserStoreForSite())
                {
                    if (store.FileExists(rowHeightsFileName))
                    {
                        using (IsolatedStorageFileStream stream = store.OpenFile(rowHeightsFileName, FileMode.Open))
                        {
                            using (StreamReader reader = new StreamReader(stream))
                            {
                                string inStr = reader.ReadLine();

                                reader.Close();

                                // The line must split into exactly two parts; any other shape is
                                // ignored and the rows keep their XAML heights.
                                string[] before_after = inStr.Split(';');
                                if (before_after.Length == 2)
                                {
                                    mainGrid.RowDefinitions[2].Height = GenerateGridLengthFromString(before_after[0]);
                                    mainGrid.RowDefinitions[4].Height = GenerateGridLengthFromString(before_after[1]);
                                }
                            }
                        }
                    }

                    if (store.FileExists(showModeFileName))
                    {
                        using (IsolatedStorageFileStream stream = store.OpenFile(showModeFileName, FileMode.Open))
                        {
                            using (StreamReader reader = new StreamReader(stream))
                            {
                                string inStr = reader.ReadLine();

                                reader.Close();

                                int showModeInt = 0;

                                // A value that does not parse, or lies outside 0..2, falls back to
                                // 0 before the cast to the show mode.
                                if (!int.TryParse(inStr, out showModeInt) || showModeInt < 0 || showModeInt > 2)
                                    showModeInt = 0;

                                BatchList.ShowMode = (BatchList.BatchListShowMode)showModeInt;
                            }
                        }
                    }
                }
            }
            catch (Exception)
            {
            }

            // The menu file is fetched asynchronously. Until wc_OpenReadCompleted fills
            // globalMenuContent, openSettingMenu returns without showing anything.
            WebClient wc = new WebClient();
            wc.OpenReadCompleted += new OpenReadCompletedEventHandler(wc_OpenReadCompleted);
            Uri addr = new Uri(App.GetServerUrl() + StringRes.GlobalMenuServerFile);
            wc.OpenReadAsync(addr);
        }

        void MainPage_Loaded(object sender, RoutedEventArgs e)
        {
            // Paints the border whose Tag matches the current show mode, which may have been
            // restored from storage, in the selected color and the other two in white.
            LocalBatchBorder.Background = new SolidColorBrush(BatchList.ShowMode == (BatchList.BatchListShowMode)LocalBatchBorder.Tag ? selectedBorderColor : Colors.White);
            CareBatchBorder.Background = new SolidColorBrush(BatchList.ShowMode == (BatchList.BatchListShowMode)CareBatchBorder.Tag ? selectedBorderColor : Colors.White);
            AllBatchBorder.Background = new SolidColorBrush(BatchList.ShowMode == (BatchList.BatchListShowMode)AllBatchBorder.Tag ? selectedBorderColor : Colors.White);

            // Both timers are only configured here; UpdateBatchList is what starts them.
            updateListTimer.Interval = new TimeSpan(0, 0, 0, 5);
            updateListTimer.Tick += new EventHandler(updateListTimer_Tick);

            updateUploadingBatchesTimer.Interval = new TimeSpan(0, 0, 0, 0, 500);
            updateUploadingBatchesTimer.Tick += new EventHandler(updateUploadingBatchesTimer_Tick);

            // The waiting window shown here is hidden at the end of UpdateBatchList.
            App.ShowWaitingWindow("", true);
            ServerWrapper.UpdateBatchInfos(true);

            VerifyButton.Focus();
        }

        /// <summary>
        /// Refreshes counters, the verify button and the list from ServerWrapper's batch lists. It
        /// then restarts the five-second refresh timer, and restarts the upload poll while the
        /// plugin is initialized and some local batch is waiting or uploading.
        /// </summary>
        public void UpdateBatchList()
        {
            updateExportedBatchCount();

            // "All" counts server and local batches together, while the verification count below
            // comes only from server batches.
            AllBatchText.Text = string.Format(StringRes.AllBatchText, ServerWrapper.ServerBatches.Count + ServerWrapper.LocalBatches.Count);
            LocalBatchText.Text = string.Format(StringRes.LocalBatchText, ServerWrapper.LocalBatches.Count);

            // Picks the verification-stage server batch with the highest priority, breaking ties
            // by the earliest creation time. For example, of two High batches the older one wins,
            // and any Highest batch beats both.
            int verificationCount = 0;
            Batch batch = null;
            foreach (Batch sb in ServerWrapper.ServerBatches)
                if (sb.IsVerificationStage())
                {
                    verificationCount++;
                    if (batch == null)
                        batch = sb;
                    else if (sb.Priority > batch.Priority || (sb.Priority == batch.Priority && sb.CreationTime < batch.CreationTime))
                        batch = sb;
                }

            if (batch != null)
            {
                // For a batch created today the subtitle's date slot gets an empty string and only
                // the short time is shown.
                if (DateTime.Now.Year == batch.CreationTime.Year &&
                    DateTime.Now.DayOfYear == batch.CreationTime.DayOfYear)
                    VerifyButtonSubtitle.Text = string.Format(StringRes.ButtonVerifyBatchSubtitle, "", batch.CreationTime.ToString("t", CultureInfo.CurrentUICulture));
                else
                {
                    // For older batches the culture's short date is shown without its year. A
                    // four-digit year is removed wherever it appears; otherwise a two-digit year
                    // is removed only from the end.
                    string dateString = batch.CreationTime.ToString("d", CultureInfo.CurrentUICulture);
                    string yearWith4Digits = batch.CreationTime.ToString("yyyy", CultureInfo.CurrentUICulture);

                    // remove year with 4 digits
                    if (dateString.IndexOf(yearWith4Digits) >= 0)
                        dateString = dateString.Replace(yearWith4Digits, "");
                    else
                    {
                        // remove year with 2 digits
                        string yearWith2Digits = batch.CreationTime.ToString("yy", CultureInfo.CurrentUICulture);
                        if (dateString.Substring(dateString.Length - yearWith2Digits.Length) == yearWith2Digits)
                            dateString = dateString.Substring(0, dateString.Length - yearWith2Digits.Length);
                    }

                    // Removing the year leaves a separator at the end or the start. For example,
                    // the pattern d.M.yyyy becomes "d.M." and then "d.M", and yyyy/M/d becomes
                    // "/M/d" and then "M/d". Only one character is trimmed at each end.
                    if (dateString.Last() < '0' || dateString.Last() > '9')
                        dateString = dateString.Substring(0, dateString.Length - 1);

                    if (dateString.First() < '0' || dateString.First() > '9')
                        dateString = dateString.Substring(1);

                    VerifyButtonSubtitle.Text = string.Format(StringRes.ButtonVerifyBatchSubtitle, dateString + " ", batch.CreationTime.ToString("t", CultureInfo.CurrentUICulture));
                }
                VerifyButton.IsEnabled = true;
                verifyBatchID = batch.ID;
            }
            else
            {
                VerifyButtonSubtitle.Text = "";
                VerifyButton.IsEnabled = false;
                verifyBatchID = -1;
            }

            CareBatchText.Text = string.Format(StringRes.CareBatchText, verificationCount);

            BatchList.UpdateContent();

            // Restarted on every refresh because the timer's tick handler stops it.
            updateListTimer.Start();

            // The upload poll starts only if the plugin is ready and at least one local batch is
            // Waiting or Uploading; the break keeps it from being started repeatedly.
            if (App.IsPluginInitialized)
                foreach (Batch b in ServerWrapper.LocalBatches)
                    if (b.LocalStage == Batch.LocalBatchStage.Waiting || b.LocalStage == Batch.LocalBatchStage.Uploading)
                    {
                        updateUploadingBatchesTimer.Start();
                        break;
                    }

            App.HideWaitingWindow(true);
        }

        void updateExportedBatchCount()
        {
            ExportedBatchesTextBlock.Text = ServerWrapper.TodayStatistics != null ? ServerWrapper.TodayStatistics.BatchesCount.ToString() : string.Empty;
        }

        /// <summary>
        /// Parses a GridLength from the text the splitter handler saves. "Auto" gives Auto, a
        /// trailing '*' gives a star size, and anything else is pixels. For example, "2*" gives
        /// Star 2 and "150" gives Pixel 150. Null or empty input throws ArgumentException, and
        /// non-numeric text throws from double.Parse.
        /// </summary>
        public static GridLength GenerateGridLengthFromString(string str)
        {
            if (string.IsNullOrEmpty(str))
                throw new ArgumentException();

            if (str == GridLength.Auto.ToString()) return GridLength.Auto;
            var gridUnitType = GridUnitType.Pixel;

            if (str.Last() == '*')
            {
                gridUnitType = GridUnitType.Star;
                str = str.Substring(0, str.Length - 1);
            }

            return new GridLength(double.Parse(str), gridUnitType);
        }

        /// <summary>
        /// Maps each of the five priority values to its resource string and returns an empty string
        /// for any other value.
        /// </summary>
        string getVerifyButtonPriorityText(Batch.Priorities priority)
        {
            switch (priority)
            {
                case Batch.Priorities.Lowest:
                    return StringRes.ButtonVerifyBatchLowest;
                case Batch.Priorities.Low:
                    return StringRes.ButtonVerifyBatchLow;
                case Batch.Priorities.Normal:
                    return StringRes.ButtonVerifyBatchNormal;
                case Batch.Priorities.High:
                    return StringRes.ButtonVerifyBatchHigh;
                case Batch.Priorities.Highest:
                    return StringRes.ButtonVerifyBatchHighest;
                default:
                    return "";
            }
        }

        /// <summary>
        /// Stops both timers so no upload poll runs during the full refresh. Polling resumes only
        /// when UpdateBatchList starts the timers again.
        /// </summary>
        void updateListTimer_Tick(object sender, EventArgs e)
        {
            updateUploadingBatchesTimer.Stop();
            updateListTimer.Stop();

            ServerWrapper.UpdateBatchInfos(false);
        }

        /// <summary>
        /// Follows waiting and uploading local batches through the plugin. It stops itself first
        /// and restarts only after a complete pass, so early returns and uncaught exceptions leave
        /// it stopped. An early return hands over to a full refresh through
        /// ServerWrapper.UpdateBatchInfos.
        /// </summary>
        void updateUploadingBatchesTimer_Tick(object sender, EventArgs e)
        {
            updateUploadingBatchesTimer.Stop();

            if (!App.IsPluginInitialized)
                return;

            Dictionary<int, int> serverBatchIDs = new Dictionary<int, int>();

            // JavaScript numbers come back as double, so the results are unboxed as double before
            // any conversion to int.
            double batchCount = (double)HtmlPage.Window.Invoke("ScanPlugin_getBatchCount");

            // Builds a map from each plugin batch's ID to its index in the plugin list. Every
            // KeepBatchInfo handle is released right after use. A duplicate ID makes Add throw,
            // and because this loop is outside the try the handler ends with the poll stopped.
            for (int batchIndex = 0; batchIndex < batchCount; batchIndex++)
            {
                double batchObj = (double)HtmlPage.Window.Invoke("ScanPlugin_KeepBatchInfo", batchIndex);
                serverBatchIDs.Add((int)(double)HtmlPage.Window.Invoke("BatchInfo_getID", batchObj), batchIndex);
                HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
            }

            // Each batch has its own try, so a plugin error on one batch is reported and the loop
            // goes on to the next.
            for (int batchIndex = 0; batchIndex < ServerWrapper.LocalBatches.Count; batchIndex++)
            {
                Batch localBatch = ServerWrapper.LocalBatches[batchIndex];
                try
                {
                    if (localBatch.LocalStage == Batch.LocalBatchStage.Waiting || localBatch.LocalStage == Batch.LocalBatchStage.Uploading)
                    {
                        if (!serverBatchIDs.ContainsKey(localBatch.ID))
                        // что-то пошло не так - локальному существительному не нашлось соответствие, значит обновим весь список с сервера
                        {
                            HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
                            ServerWrapper.UpdateBatchInfos(false);
                            return;
                        }

                        double batchObj = (double)HtmlPage.Window.Invoke("ScanPlugin_KeepBatchInfo", serverBatchIDs[localBatch.ID]);

                        int newStageInt = (int)(double)HtmlPage.Window.Invoke("BatchInfo_getStatus", batchObj);
                        bool needUpdateRow = false;

                        // The only stage change accepted is into Uploading, as from Waiting. Any
                        // other change falls back to a full refresh.
                        if (newStageInt != (int)localBatch.LocalStage)
                        {
                            if (newStageInt != (int)Batch.LocalBatchStage.Uploading)
                            // что-то пошло не так - локальная пачка внезапно оказалась в закоренелом статусе, значит обновим весь список с сервера
                            {
                                HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");
                                ServerWrapper.UpdateBatchInfos(false);
                                return;
                            }

                            localBatch.LocalStage = (Batch.LocalBatchStage)newStageInt;
                            needUpdateRow = true;
                        }

                        // The uploaded page count is only followed while the batch is uploading; a
                        // change marks the row for redraw.
                        if (localBatch.LocalStage == Batch.LocalBatchStage.Uploading)
                        {
                            int newPagesUploaded = (int)(double)HtmlPage.Window.Invoke("BatchInfo_getUploadedPageCount", batchObj);
                            if (newPagesUploaded != localBatch.UploadedPageCount)
                            {
                                localBatch.UploadedPageCount = newPagesUploaded;
                                needUpdateRow = true;
                            }
                        }

                        HtmlPage.Window.Invoke("ScanPlugin_ReleaseObjects");

                        // Only batches whose stage or page count changed get their row redrawn.
                        if (needUpdateRow)
                            BatchList.UpdateItemStatus(localBatch.ID);
                    }
                }
                catch (Exception exc)
                {
                    App.ShowLastScanPluginError(exc, true);
                }
            }

            updateUploadingBatchesTimer.Start();
        }

        /// <summary>
        /// Stores every line of the downloaded menu file in order. On error or cancellation the
        /// list stays empty, so the settings menu never opens.
        /// </summary>
        void wc_OpenReadCompleted(object sender, OpenReadCompletedEventArgs e)
        {
            if (e.Error != null || e.Cancelled)
                return;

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

        void updateTitleInfo()
        {
            // The user's name comes from the URL-encoded FCUserFullName cookie, and the project
            // name from the host page's HTML-encoded projectName attribute.
            UserTitle.Text = HttpUtility.UrlDecode(App.GetCookieValue("FCUserFullName", ""));
            var projectTitle = HttpUtility.HtmlDecode((string)HtmlPage.Window.Invoke("gsGetAttribute", "projectName"));
            ProjectTitle.Text = projectTitle;
        }

        private void CreateBatch_Click(object sender, RoutedEventArgs e)
        {
            createBatch();
        }

        // open ScanningPage
        private void createBatch()
        {
            HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(StringRes.ScanningPage)));
        }

        private void VerifyBatch_Click(object sender, RoutedEventArgs e)
        {
            verifyBatch();
        }

        private void verifyBatch()
        {
            // verifyBatchID is -1 when UpdateBatchList found no verification-stage batch, so the
            // guard makes the button and its shortcut do nothing then.
            if (verifyBatchID > 0)
            {
                HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(StringRes.VerificationPage + "?batchId=" + verifyBatchID)));
            }
        }

        private void loadExportResults()
        {
            ExportResultsDialog dialog = new ExportResultsDialog();
            dialog.Show();      
        }

        private void DownloadResultsButton_Click(object sender, RoutedEventArgs e)
        {
            loadExportResults();
        }

        void setSettingIconHighlight(bool set)
        {
            // The highlight is drawn on the Border that holds the icon, not on the icon itself.
            Border indBorder = (Border)SettingIcon.Parent;
            indBorder.Background = new SolidColorBrush(
                set ? Color.FromArgb(255, 238, 248, 251) : Colors.Transparent);
        }

        private void SettingIcon_MouseEnter(object sender, System.Windows.Input.MouseEventArgs e)
        {
            mouseOnSettingIcon = true;
            // While the popup is open the highlight is left as it is, because settingPopup_Closed
            // takes care of it.
            if (settingsPopup == null)
                setSettingIconHighlight(true);
        }

        private void SettingIcon_MouseLeave(object sender, System.Windows.Input.MouseEventArgs e)
        {
            mouseOnSettingIcon = false;
            // The highlight also stays while the icon site has keyboard focus.
            if (settingsPopup == null && FocusManager.GetFocusedElement() != SettingIconSite)
                setSettingIconHighlight(false);
        }

        private void SelProject_Click(object sender, RoutedEventArgs e)
        {
            HtmlPage.Window.Navigate(new Uri(App.GetPageUrl("SelectProjectPage.aspx")));
        }

        private void LogOff_Click(object sender, RoutedEventArgs e)
        {
            HtmlPage.Window.Navigate(new Uri(App.GetServerUrl() + "Login.aspx"));
        }

        /// <summary>
        /// Builds the popup from globalMenuContent, reading a label line followed by its target
        /// line. An empty line adds a separator and uses up one line; a label uses up two. For
        /// example, lines A, T1, empty, B, T2 give command A with parameter 1, a separator, and
        /// command B with parameter 4. A final label with no target line is dropped.
        /// </summary>
        void openSettingMenu()
        {
            if (settingsPopup != null || globalMenuContent.Count == 0)
                return;

            Border border = (Border)SettingIcon.Parent;
            settingsPopup = new PopupMenu();
            settingsPopup.Popup.Closed += new EventHandler(settingPopup_Closed);

            for (int i = 0; i < globalMenuContent.Count; i++)
            {
                if (globalMenuContent[i] == "")
                    settingsPopup.AddSeparator();
                else
                {
                    // The command parameter is the index of the target line, which processMenuItem
                    // looks up again in globalMenuContent.
                    if (globalMenuContent.Count > i + 1)
                        settingsPopup.AddCommand(
                            globalMenuContent[i],
                            new PopupMenu.CommandMethodDelegate(processMenuItem),
                            i + 1);
                    i++; // Skip next item
                }
            }

            // Places the popup at the bottom-right corner of the icon's border, converted into
            // this page's coordinates.
            GeneralTransform trans = border.TransformToVisual(this);

            settingsPopup.Show(trans.Transform(
                new Point(border.ActualWidth,
                    border.ActualHeight)));
        }

        void closeSettingMenu()
        {
            if (settingsPopup != null)
                settingsPopup.Close(true);
        }

        /// <summary>
        /// A click toggles the menu. Marking the event handled stops it from bubbling to ancestors;
        /// if the icon sits inside mainGrid, mainGrid_MouseLeftButtonDown would otherwise close a
        /// menu just opened.
        /// </summary>
        private void SettingIcon_MouseLeftButtonDown(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            if (settingsPopup == null)
                openSettingMenu();
            else
                closeSettingMenu();

            e.Handled = true;
        }

        void processMenuItem(object param)
        {
            int index = (int)param;
            if (index >= 0 && index < globalMenuContent.Count)
            {
                string item = globalMenuContent[index];

                // Replace
                item = item.Replace("<~self>", "Main");

                if (item.StartsWith("~/"))
                    // Root directory
                    item = App.GetServerUrl() + item.Remove(0, 2);
                else if (!item.StartsWith("http"))
                    // Relative path
                    item = "http://" + item;

                // Open new window
                HtmlPage.Window.Navigate(new Uri(item), "_blank");
            }
        }

        /// <summary>
        /// Clearing settingsPopup lets the next click or Space press open a new menu. The highlight
        /// is removed only if the pointer has left the icon and the icon site is not focused.
        /// </summary>
        void settingPopup_Closed(object sender, EventArgs e)
        {
            if (!mouseOnSettingIcon && FocusManager.GetFocusedElement() != SettingIconSite)
                setSettingIconHighlight(false);

            settingsPopup = null;
        }

        /// <summary>
        /// Any click or resize of the main grid closes an open settings menu; closeSettingMenu does
        /// nothing when none is open.
        /// </summary>
        private void mainGrid_MouseLeftButtonDown(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            closeSettingMenu();
        }

        private void mainGrid_SizeChanged(object sender, SizeChangedEventArgs e)
        {
            closeSettingMenu();
        }

        private void SettingIcon_GotFocus(object sender, RoutedEventArgs e)
        {
            setSettingIconHighlight(true);
        }

        private void SettingIcon_LostFocus(object sender, RoutedEventArgs e)
        {
            if (!mouseOnSettingIcon && settingsPopup == null)
                setSettingIconHighlight(false);
        }

        private void SettingIcon_KeyDown(object sender, System.Windows.Input.KeyEventArgs e)
        {
            if (e.Key == Key.Space && settingsPopup == null)
                openSettingMenu();
        }

        /// <summary>
        /// Hover colors apply only to filter borders that are not selected, so the selected color
        /// is never overwritten by hover.
        /// </summary>
        private void SwitchBatchBorder_MouseEnter(object sender, System.Windows.Input.MouseEventArgs e)
        {
            Border border = (Border)sender;

            if ((BatchList.BatchListShowMode)border.Tag == BatchList.ShowMode)
                return;

            border.Background = new SolidColorBrush(highlightedBorderColor);
        }

        private void SwitchBatchBorder_MouseLeave(object sender, System.Windows.Input.MouseEventArgs e)
        {
            Border border = (Border)sender;

            if ((BatchList.BatchListShowMode)border.Tag == BatchList.ShowMode)
                return;

            border.Background = new SolidColorBrush(Colors.White);
        }

        /// <summary>
        /// A click on a different filter repaints all three borders, switches the list mode and
        /// reloads the list. The mode is saved on every click, even when it did not change.
        /// </summary>
        private void SwitchBatchBorder_MouseLeftButtonDown(object sender, System.Windows.Input.MouseButtonEventArgs e)
        {
            Border border = (Border)sender;

            if ((BatchList.BatchListShowMode)border.Tag != BatchList.ShowMode)
            {
                LocalBatchBorder.Background = new SolidColorBrush(border == LocalBatchBorder ? selectedBorderColor : Colors.White);
                CareBatchBorder.Background = new SolidColorBrush(border == CareBatchBorder ? selectedBorderColor : Colors.White);
                AllBatchBorder.Background = new SolidColorBrush(border == AllBatchBorder ? selectedBorderColor : Colors.White);

                BatchList.ShowMode = (BatchList.BatchListShowMode)border.Tag;
                BatchList.UpdateContent();
            }

            try
            {
                using (IsolatedStorageFile store = IsolatedStorageFile.GetUserStoreForSite())
                {
                    // OpenOrCreate does not truncate the file. The saved value is always a single
                    // digit, so it overwrites the old one exactly.
                    using (IsolatedStorageFileStream stream = store.OpenFile(showModeFileName, FileMode.OpenOrCreate, FileAccess.Write))
                    {
                        using (StreamWriter writer = new StreamWriter(stream))
                        {
                            writer.WriteLine(((int)BatchList.ShowMode).ToString());
                        }
                    }
                }
            }
            catch (Exception)
            {
            }

        }

        /// <summary>
        /// Ctrl+Alt+C opens the scanning page, Ctrl+Alt+V opens verification, and Ctrl+Alt+L opens
        /// the export dialog; other keys pass through unhandled.
        /// </summary>
        private void mainGrid_KeyDown(object sender, KeyEventArgs e)
        {
            if (Keyboard.Modifiers.HasFlag(ModifierKeys.Control) && Keyboard.Modifiers.HasFlag(ModifierKeys.Alt))
            {
                if (e.Key == Key.C)
                {
                    createBatch();
                    e.Handled = true;
                }
                else if (e.Key == Key.V)
                {
                    verifyBatch();
                    e.Handled = true;
                }
                else if (e.Key == Key.L)
                {
                    loadExportResults();
                    e.Handled = true;
                }
            }
        }

        /// <summary>
        /// Saves the two row heights each time the splitter releases the mouse, in the "row2;row4"
        /// form that GenerateGridLengthFromString parses back. The file is not truncated, but only
        /// its first line is read, so leftover text from a longer earlier write sits past the new
        /// line break and is ignored. Storage errors are swallowed.
        /// </summary>
        private void GridSplitter_LostMouseCapture(object sender, MouseEventArgs e)
        {
            try
            {
                string outStr = string.Join(";", mainGrid.RowDefinitions[2].Height, mainGrid.RowDefinitions[4].Height);

                using (IsolatedStorageFile store = IsolatedStorageFile.GetUserStoreForSite())
                {
                    using (IsolatedStorageFileStream stream = store.OpenFile(rowHeightsFileName, FileMode.OpenOrCreate, FileAccess.Write))
                    {
                        using (StreamWriter writer = new StreamWriter(stream))
                        {
                            writer.WriteLine(outStr);
                        }
                    }
                }
            }
            catch (Exception)
            {
            }
        }
    }
}
