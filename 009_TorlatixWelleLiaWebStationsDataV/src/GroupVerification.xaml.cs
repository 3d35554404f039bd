/*
 * Runs the symbol group verification page: a grid of symbol images from the current set, a
 * zoomable page image showing where the active symbol sits, task statistics and save, cancel and
 * settings actions. Key presses go through a list of HotKey objects, and any typed characters are
 * caught by a hidden text box and applied to the active symbol of the GroupVerificationTable. That
 * table raises events that turn buttons on or off and move the page image. Resizes and symbol
 * moves only set flags, and an 800 ms timer acts on them later. When the host browser allows it,
 * an onbeforeunload hook calls back into the page to save work to isolated storage and to ask the
 * user before leaving.
 */
using System;
using System.Collections.Generic;
using System.IO.IsolatedStorage;
using System.Windows;
using System.Windows.Browser;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Input;
using System.Windows.Threading;
using Torlatix.WelleLia.WebStations.DataVerification.Resources;
using Torlatix.Multimedia.Imaging.Scalable;

namespace Torlatix.WelleLia.WebStations.DataVerification {
	public partial class GroupVerification {
		#region Data

		/// <summary>
		/// Name under which this page is registered with the HTML bridge. The injected
		/// onbeforeunload script uses the same name to reach OnBeforeUnload.
		/// </summary>
		public const string ScriptableObjectName = "GroupVerificationPage";

		GroupVerificationTable symbolTable;
		ScalablePageImageViewer pageImageViewer;

		/// <summary>
		/// Polls every 800 ms for the work requested by needRedrawTable and
		/// needScrollToActiveSymbol, so a burst of resizes or moves leads to a single redraw or
		/// scroll.
		/// </summary>
		readonly DispatcherTimer updateTimer = new DispatcherTimer();
		bool needRedrawTable;
		bool needScrollToActiveSymbol;
		/// <summary>
		/// Set false when an Enter-based hot key acts and true on any key up, so holding Enter down
		/// triggers only one confirm or postpone.
		/// </summary>
		bool enterKeyReleased = true;

		List<HotKey> hotKeys = new List<HotKey>();

		DateTime lastTimeEnterPressed = DateTime.Now;
		readonly TimeSpan minEnterPressedInterval = TimeSpan.FromMilliseconds(500);

		/// <summary>
		/// One-shot delay between all symbol images being shown and the confirm and postpone
		/// buttons being enabled.
		/// </summary>
		readonly DispatcherTimer delayedEnterTimer = new DispatcherTimer();

		#endregion


		#region Init


		public GroupVerification() {
			InitializeComponent();

			// Asks the host page's JavaScript for the enableCustomization attribute and compares
			// it with "True", ignoring case. When they match, the logo and link panel are hidden
			// and the footer is shown.
			if (String.Equals((string) HtmlPage.Window.Invoke("gsGetAttribute", "enableCustomization"), Boolean.TrueString,
			                  StringComparison.OrdinalIgnoreCase)) {
				logoCanvasImage.Visibility = Visibility.Collapsed;
				logoCanvas.Height = 0;

				linkPanelBorder.Visibility = Visibility.Collapsed;
				TORLATIXFooter.Visibility = Visibility.Visible;
			}

			addEventHandlers();
			App.CurrentTask.TaskStatistics.StatisticsChanged += CurrentTask_StatisticsChanged;
			addLinkMouseHandlers();

			// The symbol table must exist before Loaded fires, because GroupVerification_Loaded
			// reads symbolTable.CurrentSetIndex.
			initSymbolTable();
			registerOnBeforeUnload();

			pageImageViewer = new ScalablePageImageViewer(pageImagePanelBorder, pageImageScroll, pageImageCanvas,
					wholePageImage, contextFieldRect, symbolHighlight, wholePageRect);

			// The timer is only set up here. It starts when symbolTable reports that all symbol
			// images are shown.
			delayedEnterTimer.Stop();
			delayedEnterTimer.Tick += delayedEnterTimer_Tick;
			delayedEnterTimer.Interval = TimeSpan.FromMilliseconds(500);
		}


		void addEventHandlers() {
			Loaded += GroupVerification_Loaded;
			MouseLeftButtonDown += GroupVerification_MouseLeftButtonDown;
			MouseMove += GroupVerification_MouseMove;
		}


		void addLinkMouseHandlers() {
			expandPageImageTextBlock.MouseEnter += linkMouseEnter;
			expandPageImageTextBlock.MouseLeave += linkMouseLeave;

			expandTaskInfoTextBlock.MouseEnter += linkMouseEnter;
			expandTaskInfoTextBlock.MouseLeave += linkMouseLeave;
		}


		void GroupVerification_Loaded(object sender, RoutedEventArgs e) {
			helpLink.NavigateUri = new Uri(App.XapFullPath + StringRes.GroupHelpUrl);

			showHidePageImagePanel(App.CurrentSettings.ShowPageImagePane);
			showHideTaskInfo(App.CurrentSettings.ShowTaskInformationPane);
			changeTaskCommentPaneVisibility(App.CurrentSettings.ShowTaskCommentPane);

			// Both buttons start disabled and become enabled only through delayedEnterTimer_Tick.
			confirmAllButton.IsEnabled = false;
			postponeAllButton.IsEnabled = false;
			showSetDescription(App.CurrentTask.GroupSets[symbolTable.CurrentSetIndex]);

			fillTaskProperties();
			updateStatistics();
			// Selecting the saved zoom raises SelectionChanged, which applies that zoom to the
			// viewer.
			selectImageZoom();

			// Hot keys are registered on Loaded, so key presses made before then match no
			// shortcut.
			initHotKeys();

			initUpdateTimer();
		}


		void initUpdateTimer() {
			updateTimer.Interval = TimeSpan.FromMilliseconds(800);
			updateTimer.Tick += updateTimer_Tick;
			updateTimer.Start();
		}


		void updateTimer_Tick(object sender, EventArgs e) {
			//Calc num of rows and columns on table
			if(needRedrawTable) {
				needRedrawTable = false;
				// Leaves a 20 px margin inside the border. If the border has no height yet, the
				// table is given zero rows and columns.
				double availableHeight = symbolPanelBorder.ActualHeight - 20;
				double availableWidth = symbolPanelBorder.ActualWidth - 20;

				if(availableHeight <= 0)
					symbolTable.SetTableSize(0, 0);
				else {
					// Cells are taken as 70 px square, and integer division drops any partial
					// cell. Example: a 720x1000 border gives 700 px height, which makes 10 rows,
					// and 980 - 20 = 960 px width, which makes 13 columns.
					int numOfRows = (int) (availableHeight - 20 + 20);
					int numOfColumns = (int) (availableWidth - 20 + 20 - 8 - 12);

					symbolTable.SetTableSize(numOfRows/70, numOfColumns/70);
				}
			}

			if(needScrollToActiveSymbol) {
				needScrollToActiveSymbol = false;
				showActiveSymbolInPageImage();
			}
		}

		#endregion


		#region UI events

		void symbolPanelBorder_SizeChanged(object sender, SizeChangedEventArgs e) {
			needRedrawTable = true;
			// Focus is put back after a resize so typing keeps reaching the hidden text box.
			setKeyboardFocus();
		}


		void expandPageImage_MouseLeftButtonDown(object sender, MouseButtonEventArgs e) {
			showHidePageImagePanel(pageImageScroll.Visibility == Visibility.Collapsed);
		}


		void expandPageImageTextBlock_MouseLeftButtonDown(object sender, MouseButtonEventArgs e) {
			showHidePageImagePanel(pageImageScroll.Visibility == Visibility.Collapsed);
		}


		void showHidePageImagePanel(bool show) {
			// The choice is written to the settings, so GroupVerification_Loaded opens the panel
			// in the same state next time.
			App.CurrentSettings.ShowPageImagePane = show;

			expandPageImage.Source = new System.Windows.Media.Imaging.BitmapImage(
					new Uri(show ? "Images/Collapse.png" : "Images/Expand.png", UriKind.RelativeOrAbsolute));

			pageImageScroll.Visibility = show ? Visibility.Visible : Visibility.Collapsed;
			imageZoomTextBlock.Visibility = show ? Visibility.Visible : Visibility.Collapsed;
			imageZoomComboBox.Visibility = show ? Visibility.Visible : Visibility.Collapsed;

			// The page image is redrawn on show because it is not updated while the panel is
			// collapsed; showActiveSymbolInPageImage skips hidden panels.
			if(show) {
				showActiveSymbolInPageImage();
			}
		}


		void expandTaskInfoImage_MouseLeftButtonDown(object sender, MouseButtonEventArgs e) {
			showHideTaskInfo(taskInfoGrid.Visibility == Visibility.Collapsed);
		}


		void expandTaskInfoTextBlock_MouseLeftButtonDown(object sender, MouseButtonEventArgs e) {
			showHideTaskInfo(taskInfoGrid.Visibility == Visibility.Collapsed);
		}


		void showHideTaskInfo(bool show) {
			App.CurrentSettings.ShowTaskInformationPane = show;

			expandTaskInfoImage.Source = new System.Windows.Media.Imaging.BitmapImage(new Uri(show ? "Images/Collapse.png" : "Images/Expand.png", UriKind.RelativeOrAbsolute));
			taskInfoGrid.Visibility = show ? Visibility.Visible : Visibility.Collapsed;
		}


		void closeCommentButton_Click(object sender, RoutedEventArgs e) {
			changeTaskCommentPaneVisibility(false);
		}


		void showTaskCommentPane_MouseLeftButtonDown(object sender, MouseButtonEventArgs e) {
			changeTaskCommentPaneVisibility(true);
		}


		void changeTaskCommentPaneVisibility(bool shouldShow) {
			var newVisiblity = shouldShow ? Visibility.Visible : Visibility.Collapsed;

			App.CurrentSettings.ShowTaskCommentPane = shouldShow;
			commentPanelBorder.Visibility = newVisiblity;
			// The link that reopens the comment pane is shown exactly when the pane itself is
			// collapsed.
			showTaskCommentPane.Visibility = newVisiblity == Visibility.Visible ? Visibility.Collapsed : Visibility.Visible;
		}


		void GroupVerification_MouseMove(object sender, MouseEventArgs e) {
			symbolTable.HideActiveSymbolToolTip();
		}


		void GroupVerification_MouseLeftButtonDown(object sender, MouseButtonEventArgs e) {
			symbolTable.HideActiveSymbolToolTip();
			setKeyboardFocus();
		}


		#endregion


		#region Text input

		void keyboardTextBox_Loaded(object sender, RoutedEventArgs e) {
			setKeyboardFocus();
		}


		void setKeyboardFocus() {
			// The browser plugin gets focus first so that keystrokes reach Silverlight, and then
			// the hidden text box takes them.
			HtmlPage.Plugin.Focus();
			keyboardTextBox.Focus();
		}


		void keyboardTextBox_TextChanged(object sender, TextChangedEventArgs e) {
			// Each typed text is sent to the active symbol and then cleared. Clearing raises
			// TextChanged again with empty text, and the guard ignores that.
			if(!String.IsNullOrEmpty(keyboardTextBox.Text)) {
				symbolTable.CorrectActiveSymbol(keyboardTextBox.Text);
				keyboardTextBox.Text = "";
			}
		}

		#endregion


		#region HotKeys

		void rootGrid_KeyUp(object sender, KeyEventArgs e) {
			enterKeyReleased = true;
		}


		void rootGrid_KeyDown(object sender, KeyEventArgs e) {
			// Hot keys are tried in the order initHotKeys added them, and the first one whose
			// OnKeyEvent returns true consumes the key. Unmatched keys send focus back to the
			// hidden text box so they can arrive as text.
			symbolTable.HideActiveSymbolToolTip();

			ModifierKeys modifiers = Keyboard.Modifiers;

			foreach(HotKey hotKey in hotKeys)
				if(hotKey.OnKeyEvent(e.Key, modifiers)) {
					e.Handled = true;
					return;
				}

			setKeyboardFocus();

			e.Handled = false;
		}


		void initHotKeys() {
			// The second argument is either a control tied to the shortcut or null for shortcuts
			// with none. The third is the handler the HotKey invokes.
			hotKeys.Add(new HotKey(Shortcut.CtrlAltI, pageImageHotKey, pageImageHotKeyPressed));

			hotKeys.Add(new HotKey(Shortcut.CtrlUp, prevScreenHotKey, prevScreenHotKeyPressed));
			hotKeys.Add(new HotKey(Shortcut.CtrlDown, nextScreenHotKey, nextScreenHotKeyPressed));

			hotKeys.Add(new HotKey(Shortcut.Home, null, moveToBeginningHotKeyPressed));
			hotKeys.Add(new HotKey(Shortcut.End, null, moveToEndHotKeyPressed));

			hotKeys.Add(new HotKey(Shortcut.F2, null, showTooltipHotKeyPressed));

			hotKeys.Add(new HotKey(Shortcut.Space, null, toggleCellStateHotKeyPressed));

			hotKeys.Add(new HotKey(Shortcut.Enter, confirmAllHotKey, confirmAllHotKeyPressed));
			hotKeys.Add(new HotKey(Shortcut.CtrlEnter, postponeAllHotKey, postponeAllHotKeyPressed));
			hotKeys.Add(new HotKey(Shortcut.ShiftEnter, null, confirmCharacterHotKeyPressed));

			hotKeys.Add(new HotKey(Shortcut.Delete, null, deleteCharacterHotKeyPressed));

			hotKeys.Add(new HotKey(Shortcut.Left, null, moveLeftHotKeyPressed));
			hotKeys.Add(new HotKey(Shortcut.Right, null, moveRightHotKeyPressed));
			hotKeys.Add(new HotKey(Shortcut.Up, null, moveUpHotKeyPressed));
			hotKeys.Add(new HotKey(Shortcut.Down, null, moveDownHotKeyPressed));

			hotKeys.Add(new HotKey(Shortcut.CtrlAltT, taskPropertiesHotKey, taskPropertiesHotKeyPressed));

			//Not documented. Used to diagnose color problems
			hotKeys.Add(new HotKey(Shortcut.CtrlAltC, null, toggleShowColorPageImages));
		}


		void toggleShowColorPageImages(object sender, EventArgs e) {
			symbolTable.HideActiveSymbolToolTip();

			// Flips between color and non-color page images, then redraws the symbol grid and, if
			// the panel is visible, the page image.
			App.CurrentTask.PageImages.ShouldUseColorImages = !App.CurrentTask.PageImages.ShouldUseColorImages;
			symbolTable.Redraw();

			//maybe we have changed the color to black, so that we do not need to draw any page at all 
			if(pageImageScroll.Visibility == Visibility.Visible) {
				// The viewer's tag is cleared before the active symbol is drawn again in the new
				// color mode.
				pageImageViewer.ClearImageTag();
				showActiveSymbolInPageImage();
			}
		}


		void pageImageHotKeyPressed(object sender, EventArgs e) {
			showHidePageImagePanel(pageImageScroll.Visibility == Visibility.Collapsed);
		}


		void taskPropertiesHotKeyPressed(object sender, EventArgs e) {
			showHideTaskInfo(taskInfoGrid.Visibility == Visibility.Collapsed);
		}


		void prevScreenHotKeyPressed(object sender, EventArgs e) {
			// Hot keys check the same table flags that enable the prev and next buttons, so a
			// shortcut never does what a disabled button could not.
			if(symbolTable.IsPrevScreenEnabled)
				symbolTable.MoveToPrevScreen();
		}


		void nextScreenHotKeyPressed(object sender, EventArgs e) {
			if(symbolTable.IsScreenComplete)
				symbolTable.MoveToNextScreen();
		}


		void moveToBeginningHotKeyPressed(object sender, EventArgs e) {
			symbolTable.MoveToBeginning();
		}


		void moveToEndHotKeyPressed(object sender, EventArgs e) {
			symbolTable.MoveToEnd();
		}


		void showTooltipHotKeyPressed(object sender, EventArgs e) {
			symbolTable.ShowActiveSymbolToolTip();
		}


		void toggleCellStateHotKeyPressed(object sender, EventArgs e) {
			symbolTable.ToggleActiveSymbolState();
		}


		void confirmAllHotKeyPressed(object sender, EventArgs e)
		{
			// Acts at most once per physical press of Enter; rootGrid_KeyUp re-arms it.
			if(!enterKeyReleased)
			{
				return;
			}
			enterKeyReleased = false;
			// The confirm and postpone buttons are always enabled and disabled together here, so
			// this check also covers postponing and keeps shortcuts off until the delayed enable.
			if(confirmAllButton.IsEnabled)
			{
				symbolTable.HideActiveSymbolToolTip();
                symbolTable.ConfirmScreenAndMoveToNext();
			}
		}


		void postponeAllHotKeyPressed(object sender, EventArgs e) {
			if(!enterKeyReleased) {
				return;
			}
			enterKeyReleased = false;
			if(confirmAllButton.IsEnabled) {
				symbolTable.HideActiveSymbolToolTip();
				symbolTable.PostponeScreenAndMoveToNext();
			}
		}


		void confirmCharacterHotKeyPressed(object sender, EventArgs e) {
			if(!enterKeyReleased) {
				return;
			}
			enterKeyReleased = false;
			if(confirmAllButton.IsEnabled) {
				symbolTable.ConfirmActiveSymbol();
			}
		}


		void deleteCharacterHotKeyPressed(object sender, EventArgs e) {
			// Asks the table first, so a symbol that cannot be deleted is left unchanged.
			if(symbolTable.CanDeleteActiveSymbol())
				symbolTable.DeleteActiveSymbol();
		}


		void moveLeftHotKeyPressed(object sender, EventArgs e) {
			symbolTable.ActiveSymbolIndex--;
		}


		void moveRightHotKeyPressed(object sender, EventArgs e) {
			symbolTable.ActiveSymbolIndex++;
		}


		void moveUpHotKeyPressed(object sender, EventArgs e) {
			// Vertical moves jump by one grid row. With 13 columns, index 20 moves up to 7 and
			// down to 33.
			symbolTable.ActiveSymbolIndex -= symbolTable.ColumnCount;
		}


		void moveDownHotKeyPressed(object sender, EventArgs e) {
			symbolTable.ActiveSymbolIndex += symbolTable.ColumnCount;
		}


		#endregion

		#region GroupVerificationTable initialization

		void initSymbolTable() {
			// All table events are wired to page handlers here, before any Loaded or timer code
			// uses the table.
			symbolTable = new GroupVerificationTable(symbolCanvas);

			symbolTable.ActiveSymbolIndexChanged += symbolTable_ActiveSymbolChanged;
			symbolTable.ScreenCompletenessChanged += symbolTable_CompletenessChanged;
			symbolTable.FirstSymbolIndexChanging += symbolTable_FirstSymbolChanging;
			symbolTable.FirstSymbolIndexChanged += symbolTable_FirstSymbolChanged;
			symbolTable.PrevScreenEnabledChanged += symbolTable_PrevScreenEnabledChanged;

			symbolTable.CurrentSetIndexChanged += symbolTable_SetChanged;

			symbolTable.AllSymbolImagesShown += symbolTable_SymbolImagesLoaded;

			symbolTable.Unloaded += symbolTable_Unload;
		}


		void symbolTable_FirstSymbolChanging(object sender, EventArgs e) {
			//disable confirm buttons 
			confirmAllButton.IsEnabled = false;
			postponeAllButton.IsEnabled = false;
		}


		void symbolTable_SymbolImagesLoaded(object sender, EventArgs e) {
			// Each time all images are shown, the 500 ms countdown to enabling the buttons starts.
			delayedEnterTimer.Start();
		}


		void delayedEnterTimer_Tick(object sender, EventArgs e) {
			// Stopping here makes the timer fire only once for each Start call.
			delayedEnterTimer.Stop();
			confirmAllButton.IsEnabled = true;
			postponeAllButton.IsEnabled = true;
		}


		void symbolTable_ActiveSymbolChanged(object sender, EventArgs e) {
			// Only sets a flag; the next updateTimer tick scrolls the page image.
			needScrollToActiveSymbol = true;
		}


		void symbolTable_FirstSymbolChanged(object sender, EventArgs e) {
			// A screen change redraws the page image straight away instead of waiting for the
			// timer.
			showActiveSymbolInPageImage();
		}

		#endregion


		#region Statistic

		void CurrentTask_StatisticsChanged(object sender, EventArgs e) {
			updateStatistics();
		}


		void updateStatistics() {
			progressTextBlock.Text = String.Format(StringRes.ProgressFormat, App.CurrentTask.TaskStatistics.ProgressPercentage);

			confirmedTextBlock.Text = String.Format(StringRes.ConfirmedFormat, App.CurrentTask.TaskStatistics.ConfirmedCharacterCount);
			postponedTextBlock.Text = String.Format(StringRes.PostponedFormat, App.CurrentTask.TaskStatistics.PostponedCharacterCount);
			correctedTextBlock.Text = String.Format(StringRes.CorrectedFormat, App.CurrentTask.TaskStatistics.CorrectedCharacterCount);
		}

		#endregion


		#region GroupVerificationSet view

		void symbolTable_SetChanged(object sender, EventArgs e) {
			showSetDescription(App.CurrentTask.GroupSets[symbolTable.CurrentSetIndex]);
		}


		void showSetDescription(GroupVerificationSet currentSet) {
			descriptionTextBlock.Text = currentSet.Description;

			// The strings "true" and "false" stand for checkmark fields and are shown as a big
			// checked or unchecked image. Any other value is shown as text.
			if(currentSet.OriginalSymbolValue == "true" || currentSet.OriginalSymbolValue == "false") {
				bigSymbolTextBlock.Text = "";
				bigSymbolTextBlock.Visibility = Visibility.Collapsed;

				var imageFile = currentSet.OriginalSymbolValue == "true" ? "Images/BigCheckedCheckmark.png" : "Images/BigUncheckedCheckmark.png";
				bigSymbolImage.Source = new System.Windows.Media.Imaging.BitmapImage(new Uri(imageFile, UriKind.RelativeOrAbsolute));
				
				bigSymbolImage.Visibility = Visibility.Visible;
			}
			else {
				bigSymbolImage.Visibility = Visibility.Collapsed;
				
				bigSymbolTextBlock.Text = currentSet.OriginalSymbolValue;
				bigSymbolTextBlock.Visibility = Visibility.Visible;
			}
		}

		#endregion


		#region Screen navigation (prev., next, confirm all, ect)

		void confirmAllButton_Click(object sender, RoutedEventArgs e) {
			symbolTable.HideActiveSymbolToolTip();
			symbolTable.ConfirmScreenAndMoveToNext();
		}


		void postponeAllButton_Click(object sender, RoutedEventArgs e) {
			symbolTable.HideActiveSymbolToolTip();
			symbolTable.PostponeScreenAndMoveToNext();
		}


		void prevScreenButton_Click(object sender, RoutedEventArgs e) {
			symbolTable.MoveToPrevScreen();
		}


		void nextScreenButton_Click(object sender, RoutedEventArgs e) {
			symbolTable.MoveToNextScreen();
		}


		void symbolTable_PrevScreenEnabledChanged(object sender, EventArgs e) {
			prevScreenButton.IsEnabled = symbolTable.IsPrevScreenEnabled;
		}


		void symbolTable_CompletenessChanged(object sender, EventArgs e) {
			nextScreenButton.IsEnabled = symbolTable.IsScreenComplete;
		}

		#endregion


		#region Page image viewer

		void selectImageZoom() {
			// Finds the combo item whose numeric Tag equals the saved zoom percentage. If none
			// matches, the selection is left unchanged.
			for(int i = 0; i < imageZoomComboBox.Items.Count; i++) {
				var item = (ComboBoxItem) imageZoomComboBox.Items[i];
				if(Int32.Parse(item.Tag.ToString()) == App.CurrentSettings.PageImageZoomPercentage) {
					imageZoomComboBox.SelectedIndex = i;
					return;
				}
			}
		}


		void imageZoomComboBox_SelectionChanged(object sender, SelectionChangedEventArgs e) {
			var selectedZoomComboBoxItem = (ComboBoxItem) imageZoomComboBox.SelectedItem;
			// Each item's Tag holds a zoom percentage as text; Int32.Parse throws if a Tag is not
			// a number.
			pageImageViewer.ChangeZoom(Int32.Parse(selectedZoomComboBoxItem.Tag.ToString()));
			showActiveSymbolInPageImage();
		}


		void showActiveSymbolInPageImage() {
			// Draws only when the panel is visible and the active index falls inside the current
			// set's symbol list; otherwise the image stays as it was.
			if(pageImageScroll.Visibility == Visibility.Visible 
				&& symbolTable.ActiveSymbolIndex >= 0 
				&& symbolTable.ActiveSymbolIndex < App.CurrentTask.GroupSets[symbolTable.CurrentSetIndex].Symbols.Count) 
			{
				GroupVerificationObject obj = App.CurrentTask.GroupSets[symbolTable.CurrentSetIndex].Symbols[symbolTable.ActiveSymbolIndex];
				// The viewer gets the page id together with both the surrounding context rectangle
				// and the symbol's own rectangle.
				pageImageViewer.Draw(obj.PageId, obj.ContextRect, obj.SymbolRect);
			}
		}


		#endregion

		#region Page image panel

		void pageImagePanelBorder_SizeChanged(object sender, SizeChangedEventArgs e) {
			// Keeps the scroll area 30 px narrower than its border.
			pageImageScroll.Width = pageImagePanelBorder.ActualWidth - 30;
		}


		#endregion

		#region Task properties

		void fillTaskProperties() {
			operatorTextBlock.Text = String.Format(StringRes.OperatorFormat, App.CurrentTask.TaskInformation.FullUserName);
			projectTextBlock.Text = String.Format(StringRes.ProjectFormat, App.CurrentTask.TaskInformation.ProjectName);
			batchTextBlock.Text = String.Format(StringRes.BatchFormat, App.CurrentTask.TaskInformation.BatchName);
			// The comment prompt is shown only when a task comment exists.
			taskCommentPromptTextBlock.Text = String.IsNullOrEmpty(App.CurrentTask.TaskInformation.TaskComment)
					? ""
					: StringRes.TaskCommentPrompt;
			taskCommentTextBlock.Text = App.CurrentTask.TaskInformation.TaskComment;

			commentTextBlock.Text = String.Format(StringRes.TaskCommentFormat, App.CurrentTask.TaskInformation.TaskComment);
		}

		#endregion

		#region Saving, quiting off

		void saveChangesTextBlock_MouseLeftButtonDown(object sender, MouseButtonEventArgs e) {
			try {
				using(IsolatedStorageFile userStore = IsolatedStorageFile.GetUserStoreForApplication()) {
					// Requires free space of twice the task XML size. Example: 300 KB of XML needs
					// 600 KB free, and if less is free the quota is asked to grow by 600 KB.
					if(userStore.AvailableFreeSpace < (2*App.CurrentTask.XmlSize)) {
						// IncreaseQuotaTo shows a prompt to the user and is allowed from a
						// user-started handler such as this click. If the user declines, nothing
						// is saved.
						if(userStore.IncreaseQuotaTo(userStore.Quota + (2*App.CurrentTask.XmlSize))) {
							App.CurrentTask.SaveXmlToIsolatedStorage(userStore);
							new MessageBoxChildWindow(StringRes.ChangesSaved).Show();  
						}
						else {
							new MessageBoxChildWindow(StringRes.LocalStorageQuotaCancel).Show();
						}
					}
					else {
						App.CurrentTask.SaveXmlToIsolatedStorage(userStore);
						new MessageBoxChildWindow(StringRes.ChangesSaved).Show(); 
					}
				}
			}
			catch(Exception ex)
			{
				// Any failure is reported with the message, type and stack trace of the exception
				// and of its inner exception, if there is one.
				string message = StringRes.LocalStorageError + Environment.NewLine + StringRes.Exception + Environment.NewLine + StringRes.ExceptionMessage + ex.Message + Environment.NewLine + StringRes.ExceptionType + ex.GetType().Name + Environment.NewLine + StringRes.ExceptionStackTrace + Environment.NewLine + ex.StackTrace;
				if(ex.InnerException != null)
				{
					message += Environment.NewLine + StringRes.InnerException + Environment.NewLine + StringRes.ExceptionMessage + ex.InnerException.Message + Environment.NewLine + StringRes.ExceptionType + ex.InnerException.GetType().Name + Environment.NewLine + StringRes.ExceptionStackTrace + Environment.NewLine + ex.InnerException.StackTrace;
				}
				MessageBox.Show(message, StringRes.MessageBoxCaption, MessageBoxButton.OK);
			}
		}


		void cancelTaskTextBlock_MouseLeftButtonDown(object sender, MouseButtonEventArgs e) {
			var cancelPrompt = new CancelPromptChildWindow();

			cancelPrompt.Closed += cancelPrompt_Closed;
			cancelPrompt.Show();
		}


		void cancelPrompt_Closed(object sender, EventArgs e) {
			var cancelPrompt = (CancelPromptChildWindow) sender;

			// Results other than the two save options leave the task untouched.
			switch(cancelPrompt.Result) {
				case CancelPromptResult.SaveChanges:
					App.CurrentTask.SaveChangesAndCancelTask();
					break;
				case CancelPromptResult.DoNotSaveChanges:
					App.CurrentTask.Cancel();
					break;
			}
		}

		void sendToExceptionsTextBlock_MouseLeftButtonDown(object sender, MouseButtonEventArgs e) {
			App.CurrentTask.SendToExceptions();
		}

		void techSupportTextBlock_MouseLeftButtonDown(object sender, MouseButtonEventArgs e) {
			HtmlPage.Window.Navigate(new Uri(StringRes.TechSupportUrl), "_blank");
		}

		#endregion


		#region Show confirm before quiting

		[ScriptableMember]
		public string OnBeforeUnload() {
			// An empty return tells the injected script to return nothing, so the browser asks no
			// question.
			if(!App.CurrentTask.ShouldConfirmExit)
				return "";

			string saveProblemMessage = "";

			try {
				using(IsolatedStorageFile userStore = IsolatedStorageFile.GetUserStoreForApplication()) {
					// Saves silently when there is enough room. Otherwise it only reports the
					// problem, since no quota prompt is made from here.
					if(userStore.AvailableFreeSpace >= (2*App.CurrentTask.XmlSize)) {
						App.CurrentTask.SaveXmlToIsolatedStorage(userStore);
					}
					else
						saveProblemMessage = String.Format(StringRes.StorageError, StringRes.IncreaseQuota);
				}
			}
			catch(Exception ex) {
				saveProblemMessage = String.Format(StringRes.StorageError, ex.Message);
			}
			// The close prompt names the save problem when there is one; otherwise the plain
			// prompt is returned.
			if(!String.IsNullOrEmpty(saveProblemMessage))
				return String.Format(StringRes.ClosePromptNoSave, saveProblemMessage);

			return StringRes.ClosePrompt;
		}

		
		void registerOnBeforeUnload() {

			// firefox and chrome 42 ignore window.onbe???unload() if it's overridden from the script
			// chrome 42 removes even an intersection
			// https://code.google.com/p/chromium/issues/detail?id=481392
			if (HtmlPage.BrowserInformation.UserAgent.IndexOf("Chrome/") != -1)
			{
				// the problem exists in chrome from 42th version
				// Mozilla/5.0 (Windows NT 6.3; WOW64) AppleWebKit/537.36 (KHTML, like Gecko) Chrome/44.0.2347.0 Safari/537.36
				// this browser doesn't decline closing
				return;
			}

			// Firefox 39.x doesn't decline closing

			// Mozilla/5.0 (Windows NT 6.3; WOW64; rv:32.0) Gecko/20100101 Firefox/32.0
			if (HtmlPage.BrowserInformation.UserAgent.IndexOf("Firefox/") != -1)
			{
				// For user agents containing "Chrome/" or "Firefox/", no scriptable object is
				// registered and no handler is installed, so leaving the page is never
				// intercepted.
				return;
			}
			
			// The object must be registered before the script below runs, since the script reaches
			// it as Content.GroupVerificationPage.
			HtmlPage.RegisterScriptableObject(ScriptableObjectName, this);

			string elementId = HtmlPage.Plugin.Id;

			// The doubled braces escape string.Format. The handler finds the plugin element by its
			// id, calls OnBeforeUnload and returns the text only if it is not empty.
			HtmlPage.Window.Eval(string.Format(
				@"window.onbeforeunload = function() {{
					var silverlightApp = document.getElementById('{0}');
					var result = silverlightApp.Content.{1}.OnBeforeUnload();
					if(result.length > 0)
						return result;
				}}", elementId, ScriptableObjectName)
			);
		}


		[ScriptableMember]
		public bool ShouldConfirm() {
			// Returns the current flag and clears it, so only the first call after it is set
			// returns true.
			bool shouldConfirm = App.CurrentTask.ShouldConfirmExit;
			App.CurrentTask.ShouldConfirmExit = false;
			return shouldConfirm;
		}

		#endregion


		#region Unload

		void symbolTable_Unload(object sender, EventArgs e) {
			// Stops polling once the table is unloaded, so later ticks cannot touch a table that
			// is gone.
			updateTimer.Stop();
		}

		#endregion


		#region Misc

		void rootScroll_MouseWheel(object sender, MouseWheelEventArgs e) {
			// Marks wheel events at the root scroll viewer as handled, so they go no further.
			e.Handled = true;
		}

		#endregion


		#region Links

		void linkMouseEnter(object sender, MouseEventArgs e) {
			// Only TextBlock senders are restyled; any other sender is ignored.
			var link = sender as TextBlock;
			if(link != null)
				link.Foreground = App.GetXamlBrush("FocusedLinkBrush");
		}


		void linkMouseLeave(object sender, MouseEventArgs e) {
			var link = sender as TextBlock;
			if(link != null)
				link.Foreground = App.GetXamlBrush("UnfocusedLinkBrush");
		}

		#endregion


		#region Setting window

		void settingsLinkClicked(object sender, MouseButtonEventArgs e)
		{
			var settingsWindow = new SettingsChildWindow();
			settingsWindow.Closed += settingsWindowClosed;
			settingsWindow.Show();
		}

		void settingsWindowClosed(object sender, EventArgs e)
		{
			var settingsWindow = (SettingsChildWindow)sender;

			// DialogResult is a nullable bool, so only an explicit OK applies the settings; false
			// or null keeps them unchanged.
			if (settingsWindow.DialogResult == true)
			{
				App.CurrentTask.PageImages.ShouldUseColorImages = settingsWindow.ShouldUseColorImages;
				App.CurrentSettings.ShouldSaveSelectionModeForCheckmarks = settingsWindow.ShouldSaveSelectionModeForCheckmarks;
			    App.CurrentSettings.SelectFirstUncertainCharacter = settingsWindow.SelectFirstUncertainCharacter;
			    App.CurrentSettings.SelectWholeFieldText = settingsWindow.SelectWholeFieldText;

                // The grid and the visible page image are redrawn so that a changed color setting
                // takes effect at once, as in toggleShowColorPageImages.
                symbolTable.Redraw();
                // maybe we have changed the color to black, so that we do not need to draw any page at all 
                if (pageImageScroll.Visibility == Visibility.Visible)
                {
                    pageImageViewer.ClearImageTag();
                    showActiveSymbolInPageImage();
                }
			}
		}

		#endregion

	}
}
