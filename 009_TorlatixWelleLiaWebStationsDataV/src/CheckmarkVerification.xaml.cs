using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Windows.Media.Imaging;
using System.Windows.Browser;
using System.IO.IsolatedStorage;
using System.Windows.Threading;
using Torlatix.WelleLia.WebStations.DataVerification.Resources;
using System.Diagnostics;

namespace Torlatix.WelleLia.WebStations.DataVerification {
	/// <summary>
	/// The verification screen for checkmarks. 
	/// </summary>
	/// 
	/// A window hierarchy is as follows(* means the field is a collection of children):
	/// <list type="">
	/// <item>CheckmarkVerification</item>
	/// <item>  rootScroll</item>
	/// <item>    rootGrid</item>
	/// <item>      logoPanelBorder</item>
	/// <item>        logoCanvas</item>
	/// <item>          logoCanvasImage</item>
	/// <item>      leftPanelGrid</item>
	/// <item>        statusPanelBorder</item>
	/// <item>          descriptionTextBlock</item>
	/// <item>          progressTextBlock</item>
	/// <item>        symbolPanelBorder</item>
	/// <item>          _checkmarkScroll</item>
	/// <item>            _checkmarkStackPanel[*]</item>
	/// <item>              CheckmarkGroupPanel</item>
	/// <item>                CheckmarkGroupText</item>
	/// <item>                  CheckmarkText[*]</item>
	/// <item>                checkmarkTextBlock[*]</item>
	/// <item>              paddingBlock</item>
	/// <item>          _formatErrorTextBlock</item>
	/// <item>        pageImagePanelBorder</item>
	/// <item>          pageImageHeaderBorder </item>
	/// <item>            expandPageImage</item>
	/// <item>            expandPageImageTextBlock</item>
	/// <item>            pageImageHotKey   </item>
	/// <item>            imageZoomTextBlock</item>
	/// <item>            imageZoomComboBox</item>
	/// <item>          pageImageScroll</item>
	/// <item>            pageImageCanvas</item>
	/// <item>              wholePageImage</item>
	/// <item>              wholePageRect</item>
	/// <item>              contextFieldRect</item>
	/// <item>        buttonPanelBorder</item>
	/// <item>        prevFieldButton</item>
	/// <item>        nextFieldButton</item>
	/// <item>        postponeFieldButton</item>
	/// <item>        confirmFieldButton</item>
	/// <item>        prevScreenHotKey</item>
	/// <item>        nextScreenHotKey</item>
	/// <item>        postponeAllHotKey</item>
	/// <item>        confirmAllHotKey</item>
	/// <item>      rightPanelGrid</item>
	/// <item>        analogFieldHeaderBorder</item>
	/// <item>          expandAnalogFieldImage</item>
	/// <item>          expandAnalogFieldTextBlock</item>
	/// <item>          analogFieldHotKey </item>
	/// <item>        analogFieldPanelBorder</item>
	/// <item>          analogFieldScroll</item>
	/// <item>            prevFieldPrompt</item>
	/// <item>            nextFieldPrompt</item>
	/// <item>            prevFieldStateImage</item>
	/// <item>            nextFieldStateImage</item>
	/// <item>            prevFieldTextPanel</item>
	/// <item>            nextFieldTextPanel</item>
	/// <item>        taskInfoPanelBorder</item>
	/// <item>          taskInfoHeaderGrid</item>
	/// <item>            expandTaskInfoImage</item>
	/// <item>            expandTaskInfoTextBlock</item>
	/// <item>            taskPropertiesHotKey</item>
	/// <item>            _settingsLink</item>
	/// <item>          operationPanelBorder</item>
	/// <item>            saveChangesTextBlock</item>
	/// <item>            cancelTaskTextBlock</item>
	/// <item>            sendToExceptionsTextBlock</item>
	/// <item>          taskInfoGrid</item>
	/// <item>            confirmedTextBlock</item>
	/// <item>            postponedTextBlock</item>
	/// <item>            correctedTextBlock</item>
	/// <item>            batchTextBlock</item>
	/// <item>            projectTextBlock</item>
	/// <item>            operatorTextBlock</item>
	/// <item>            taskCommentPromptTextBlock</item>
	/// <item>            taskCommentTextBlock</item>
	/// <item>            showTaskCommentPane</item>
	/// <item>        commentPanelBorder</item>
	/// <item>          commentTextBlock</item>
	/// <item>          closeCommentButton</item>
	/// <item>        linkPanelBorder</item>
	/// <item>          helpLink</item>
	/// <item>        TORLATIXFooter</item>
	/// </list>
	public partial class CheckmarkVerification : UserControl {

		#region Constants

		const int ShowFieldTextTimerIntervalInMilliSeconds  = 300;
		public const string ScriptableObjectName = "ContextVerificationPage";

		#endregion Constants

		#region Fields

		CheckmarkGroupPanel _checkmarkPanel;
		CheckmarkVerificationState _currentState = new CheckmarkVerificationState();
		DispatcherTimer _enterTimer = new DispatcherTimer();
		List<HotKey> hotKeys = new List<HotKey>();
		ScalablePageImageViewer _pageImageViewer;
		bool enterKeyReleased = true;
		
		#endregion Fields

		#region Construction and disposal
		/// <summary>
		/// Initializes a new instance of the <see cref="CheckmarkVerification" /> class.
		/// </summary>
		public CheckmarkVerification() {

			// Required to initialize variables
			InitializeComponent();

			// When customization is on, the logo and help links are hidden and the footer is
			// shown. The value is compared with "True" case-insensitively, so any other value or
			// null leaves the default layout.
			if (string.Equals(HtmlPage.Window.Invoke("gsGetAttribute", "enableCustomization") as string,
			    bool.TrueString, StringComparison.OrdinalIgnoreCase)) {
			    logoCanvasImage.Visibility = Visibility.Collapsed;
			    logoCanvas.Height = 0;
			    linkPanelBorder.Visibility = Visibility.Collapsed;
			    TORLATIXFooter.Visibility = Visibility.Visible;
			}

			// On loaded event handlers
			Loaded += pageLoaded;

			// These stay disabled until the first field is shown and _enterTimer has fired.
			confirmFieldButton.IsEnabled = false;
			postponeFieldButton.IsEnabled = false;

			// Page handlers
			AddHandler(KeyDownEvent, new KeyEventHandler(pageKeyDownFired), true);
			// The handlers are registered with handledEventsToo set to true, so hotkeys and the
			// Enter release still work when a focused child control has already handled the key.
			AddHandler(KeyUpEvent, new KeyEventHandler(pageKeyUpFired), true);

			// Create objects
			_checkmarkPanel = new CheckmarkGroupPanel(_checkmarkStackPanel, null, _formatErrorTextBlock, _currentState);

			// The null argument is passed as it stands to the viewer.
			_pageImageViewer = new ScalablePageImageViewer(pageImagePanelBorder, pageImageScroll,
						pageImageCanvas, wholePageImage, contextFieldRect, null, wholePageRect);

			addLinkMouseHandlers();
			registerOnBeforeUnload();

			// Call change field event, this registration needs to be after initialize UI to avoid 
			// raise event when the field order changed.
			_currentState.CurrentFieldIndexChanging += currentFieldIndexChanging;
			// These handlers are attached only after the panel and viewer exist, because they
			// touch both when the index changes.
			_currentState.CurrentFieldIndexChanged += currentFieldIndexChanged;
			App.CurrentTask.TaskStatistics.StatisticsChanged += taskStatisticsChanged;

			// Initialize timer for Enter mode
			_enterTimer.Interval = TimeSpan.FromMilliseconds(500);
			_enterTimer.Tick += enterTimerFired;
		}

		private void addLinkMouseHandlers() {
			expandPageImageTextBlock.MouseEnter += linkMouseEnter;
			expandPageImageTextBlock.MouseLeave += linkMouseLeave;

			expandAnalogFieldTextBlock.MouseEnter += linkMouseEnter;
			expandAnalogFieldTextBlock.MouseLeave += linkMouseLeave;

			expandTaskInfoTextBlock.MouseEnter += linkMouseEnter;
			expandTaskInfoTextBlock.MouseLeave += linkMouseLeave;
		}

		#endregion Construction and disposal

		#region Event handlers
		
		/// <summary>
		/// Runs when the first screen has been loaded completely.
		/// </summary>
		void pageLoaded(object sender, RoutedEventArgs e) {			

			// The help address is built from the XAP location, so it is resolved relative to where
			// the application is hosted.
			helpLink.NavigateUri = new Uri(App.XapFullPath + StringRes.ContextHelpUrl);
			expandPageImage.Source = new BitmapImage(new Uri("Images/Expand.png", UriKind.Relative));
			pageImageScroll.Visibility = Visibility.Collapsed;
			imageZoomTextBlock.Visibility = Visibility.Collapsed;
			imageZoomComboBox.Visibility = Visibility.Collapsed;

			showHideAnalogFields(false);
			changeTaskCommentPaneVisibility(App.CurrentSettings.ShowTaskCommentPane);

			// Next and prev buttons are always disabled while processing the first verification object.
			prevFieldButton.IsEnabled = false;
			nextFieldButton.IsEnabled = false;

			// Fill task properties
			fillTaskProperties();
			// Update statistics
			updateStatistics();
			selectImageZoom();
			initHotKeys();
			
			// showFieldText timer is reset when fire 
			startShowFieldTextTimer();
		}		

        /// <summary>
        /// Sets a timer to initiate first field showing.
        /// </summary>
		private void startShowFieldTextTimer() {
            
            // A new one-shot timer is made each time. showFieldTextTimerFired stops it and
            // detaches the handler, so it fires only once. The 300 ms delay lets the layout from
            // pageLoaded settle first.
            DispatcherTimer showFieldTextTimer = new DispatcherTimer();
            showFieldTextTimer.Interval = TimeSpan.FromMilliseconds(ShowFieldTextTimerIntervalInMilliSeconds); 
            showFieldTextTimer.Tick += showFieldTextTimerFired;
            showFieldTextTimer.Start();
		}

		/// <summary>
		/// Runs when the showFieldTextTimer fired on pageLoaded event.
		/// </summary>
		void showFieldTextTimerFired(object sender, EventArgs e) {

			// stop the timer and remove the event handler
			DispatcherTimer timer = sender as DispatcherTimer;
			if (timer != null) {
				timer.Stop();
				timer.Tick -= showFieldTextTimerFired;
			}

            // For some (unknown) reason event handlers like KeyUp do not have affect on silverlight
            // unless we set focus to the plugin window. To do this we should call Focus on silverlight's embedding html object.
            HtmlPage.Plugin.Focus();
             
            // This call initialize current field index away from the field with Initial state (if possible).
            _currentState.CurrentSetIndex = 0;
            // The set index is assigned before the field index, so the field index refers to the
            // new set.
            _currentState.CurrentFieldIndex = 0;

			// Prev/Next button should be enabled when no initlal fields are found.
			prevFieldButton.IsEnabled = _currentState.CanMoveToPrevField;
			// Reads the state after the index assignments, because the state may have moved off a
			// field in Initial state.
			nextFieldButton.IsEnabled = _currentState.CanMoveToNextField;

			// need to hide profile information in the small height
			// this invokation should be done after show field text timer fired
			// after pageLoaded event, since we need updating rightPanelGrid layout and its child elements 
			showHideTaskInfo(App.CurrentSettings.ShowTaskInformationPane);
		}

		private void symbolPanelBorder_SizeChanged(object sender, SizeChangedEventArgs e) {
			// -30 is the space to show scrollbars.
			// 30 is the minimum size.
			_checkmarkScroll.Width = Math.Max(symbolPanelBorder.ActualWidth - 30, 30);
			_checkmarkScroll.Height = Math.Max(symbolPanelBorder.ActualHeight - 30, 30);
		}

		/// <summary>
		/// Show/hide the image when the image title is clicked.
		/// </summary>
		private void expandPageImage_MouseLeftButtonDown(object sender, MouseButtonEventArgs e) {
			showHidePageImagePanel(pageImageScroll.Visibility == Visibility.Collapsed);
		}

		/// <summary>
		/// Show/hide the image when the "show image" text panel is clicked.
		/// </summary>
		private void expandPageImageTextBlock_MouseLeftButtonDown(object sender, MouseButtonEventArgs e) {
			showHidePageImagePanel(pageImageScroll.Visibility == Visibility.Collapsed);
		}

		/// <summary>
		/// Shows or hides page images.
		/// </summary>
		private void showHidePageImagePanel(bool show) {
			// The choice is saved to settings so pageImagePanelBorder_SizeChanged can restore the
			// pane to match it.
			App.CurrentSettings.ShowPageImagePane = show;

			// Since the click handler hasn't been registered for the images, we need to change visibility 
			// of the scroll window manually.
			expandPageImage.Source = new BitmapImage(new Uri(show ? "Images/Collapse.png" : "Images/Expand.png", UriKind.Relative));
			pageImageScroll.Visibility = show ? Visibility.Visible : Visibility.Collapsed;
			imageZoomTextBlock.Visibility = show ? Visibility.Visible : Visibility.Collapsed;
			imageZoomComboBox.Visibility = show ? Visibility.Visible : Visibility.Collapsed;
			if (show) {
				// The context rectangle is drawn only when the pane is visible, so it must be
				// drawn again whenever the pane is opened.
				showCurrentFieldContextRect();
			}
		}

		/// <summary>
		/// Show/hide the analog fields.
		/// </summary>
		private void expandAnalogFieldImage_MouseLeftButtonDown(object sender, MouseButtonEventArgs e) {
			showHideAnalogFields(analogFieldPanelBorder.Visibility == Visibility.Collapsed);
		}

		/// <summary>
		/// Show/hide the analog fields when the "show fields" text panel is clicked.
		/// </summary>
		private void expandAnalogFieldTextBlock_MouseLeftButtonDown(object sender, MouseButtonEventArgs e) {
			showHideAnalogFields(analogFieldPanelBorder.Visibility == Visibility.Collapsed);
		}

		/// <summary>
		/// Show/hide the analog field panel.
		/// </summary>
		void showHideAnalogFields(bool show) {

			// Since the click handler hasn't been registered for the images, we need to change visibility 
			// of the scroll window manually.
			expandAnalogFieldImage.Source = new BitmapImage(new Uri(show ? "Images/Collapse.png" : "Images/Expand.png", UriKind.Relative));
			analogFieldPanelBorder.Visibility = show ? Visibility.Visible : Visibility.Collapsed;

			if (show) {
				// The neighbour fields are filled only while the panel is visible, so they are
				// refreshed whenever it is opened.
				showAnalogFieldsForCurrentSet();
			}
		}

		/// <summary>
		/// Show/hide the task information.
		/// </summary>
		private void expandTaskInfoImage_MouseLeftButtonDown(object sender, MouseButtonEventArgs e) {
			showHideTaskInfo(taskInfoGrid.Visibility == Visibility.Collapsed);
		}

		/// <summary>
		/// Show/hide the task information when the "show fields" text panel is clicked.
		/// </summary>
		private void expandTaskInfoTextBlock_MouseLeftButtonDown(object sender, MouseButtonEventArgs e) {
			showHideTaskInfo(taskInfoGrid.Visibility == Visibility.Collapsed);
		}

		/// <summary>
		/// Show/hide the task information panel.
		/// </summary>
		void showHideTaskInfo(bool show) {

			App.CurrentSettings.ShowTaskInformationPane = show;

			// Since the click handler hasn't been registered for the images, we need to change visibility 
			// of the scroll window manually.
			expandTaskInfoImage.Source = new BitmapImage(new Uri(show ? "Images/Collapse.png" : "Images/Expand.png", UriKind.Relative));
			taskInfoGrid.Visibility = show ? Visibility.Visible : Visibility.Collapsed;
		}

		/// <summary>
		/// Close comment panel
		/// </summary>
		void closeCommentButton_Click(object sender, RoutedEventArgs e) {
			changeTaskCommentPaneVisibility(false);
		}

		/// <summary>
		/// Open comment panel
		/// </summary>
		void showTaskCommentPane_MouseLeftButtonDown(object sender, MouseButtonEventArgs e) {
			changeTaskCommentPaneVisibility(true);
		}

		/// <summary>
		/// Shows or hides the task comment pane.
		/// </summary>
		private void changeTaskCommentPaneVisibility(bool shouldShow) {
			Visibility panelVisibility = (shouldShow ? Visibility.Visible : Visibility.Collapsed);
			App.CurrentSettings.ShowTaskCommentPane = shouldShow;
			commentPanelBorder.Visibility = panelVisibility;
			// The "show comment" link is visible exactly when the comment panel is hidden.
			showTaskCommentPane.Visibility = (panelVisibility == Visibility.Visible) ? Visibility.Collapsed : Visibility.Visible;
		}

		/// <summary>
		/// Runs when any key is down on all controls.
		/// </summary>
		void pageKeyDownFired(object sender, KeyEventArgs e) {
			
			ModifierKeys modifiers = Keyboard.Modifiers;
			// Hotkeys are tried in the order they were added in initHotKeys, and only the first
			// one that reports a match runs. Changing that order can change which action a key
			// combination triggers.
			foreach(HotKey hotKey in hotKeys){
				// First fired hotkey will be processed
				if (hotKey.OnKeyEvent(e.Key, modifiers)){
					e.Handled = true;
					break;
				}
			}
		}

		/// <summary>
		/// Runs when any key pressed and released on all controls.
		/// </summary>
		void pageKeyUpFired(object sender, KeyEventArgs e) {
			// Any key release re-arms the Enter and Ctrl+Enter hotkeys, not only Enter itself.
			enterKeyReleased = true;
		}
		
		/// <summary>
		/// Initialize hot keys.
		/// </summary>
		void initHotKeys() {
			hotKeys.Add(new HotKey(Shortcut.CtrlAltI, pageImageHotKey, pageImageHotKeyPressed));
			hotKeys.Add(new HotKey(Shortcut.CtrlAltF, analogFieldHotKey, analogFieldHotKeyPressed));
			hotKeys.Add(new HotKey(Shortcut.CtrlAltT, taskPropertiesHotKey, taskPropertiesHotKeyPressed));
			hotKeys.Add(new HotKey(Shortcut.CtrlUp, prevScreenHotKey, prevFieldHotKeyPressed));
			hotKeys.Add(new HotKey(Shortcut.CtrlDown, nextScreenHotKey, nextFieldHotKeyPressed));
			hotKeys.Add(new HotKey(Shortcut.Enter, confirmAllHotKey, confirmFieldHotKeyPressed));
			hotKeys.Add(new HotKey(Shortcut.CtrlEnter, postponeAllHotKey, postponeFieldHotKeyPressed));
			// No hint control is passed for this hotkey, so it has no visible label on the screen.
			hotKeys.Add(new HotKey(Shortcut.CtrlAltC, null, toggleShowColorPageImages));
		}

        /// <summary>
        /// Toggles use color/grayscale images setting.
        /// </summary>
		private void toggleShowColorPageImages(object sender, EventArgs e) {

			// This flips the colour setting without opening the settings window. The checkmark
			// panel is always redrawn, but the page image only when it is shown.
			App.CurrentTask.PageImages.ShouldUseColorImages = !App.CurrentTask.PageImages.ShouldUseColorImages;

			_checkmarkPanel.Redraw();
			if (pageImageScroll.Visibility == Visibility.Visible) {
				_pageImageViewer.ClearImageTag();
				showCurrentFieldContextRect();
			}
		}

		/// <summary>
		/// Runs when the hot key is pressed.
		/// </summary>
		void pageImageHotKeyPressed(object sender, EventArgs e) {
			showHidePageImagePanel(pageImageScroll.Visibility == Visibility.Collapsed);
		}

		/// <summary>
		/// Runs when the hot key is pressed.
		/// </summary>
		void analogFieldHotKeyPressed(object sender, EventArgs e) {
			showHideAnalogFields(analogFieldPanelBorder.Visibility == Visibility.Collapsed);
		}

		/// <summary>
		/// Runs when the hot key is pressed.
		/// </summary>
		void taskPropertiesHotKeyPressed(object sender, EventArgs e) {
			showHideTaskInfo(taskInfoGrid.Visibility == Visibility.Collapsed);
		}

		/// <summary>
		/// Runs when the hot key is pressed.
		/// </summary>
		void prevFieldHotKeyPressed(object sender, EventArgs e) {
			// Moving away is allowed only when the current group passes CheckErrors. The hotkey
			// also checks the bounds itself, because the button's enabled state does not guard it.
			if (_currentState.CanMoveToPrevField && _checkmarkPanel.CheckErrors()) {
				_currentState.CurrentFieldIndex--;
			}
		}

		/// <summary>
		/// Runs when the hot key is pressed.
		/// </summary>
		void nextFieldHotKeyPressed(object sender, EventArgs e) {
			if (_currentState.CanMoveToNextField && _checkmarkPanel.CheckErrors()) {
				_currentState.CurrentFieldIndex++;
			}
		}

		/// <summary>
		/// Runs when the hot key is pressed.
		/// </summary>
		void confirmFieldHotKeyPressed(object sender, EventArgs e) {

			// Holding Enter repeats KeyDown, so this flag lets one physical press confirm only one
			// field. It is cleared here and set again by any KeyUp in pageKeyUpFired.
			if (!enterKeyReleased){
				return;
			}
			enterKeyReleased = false;
			
			// The confirm button stays disabled from currentFieldIndexChanging until _enterTimer
			// fires 500 ms later. Checking IsEnabled here means a fast second Enter cannot confirm
			// the newly shown field before the operator has seen it.
			if (confirmFieldButton.IsEnabled && _checkmarkPanel.CheckErrors()) {
				_currentState.ConfirmFieldAndMoveToNext();
			}
		}

		/// <summary>
		/// Runs when the hot key is pressed.
		/// </summary>
		void postponeFieldHotKeyPressed(object sender, EventArgs e) {

			if (!enterKeyReleased) {
				return;
			}
			enterKeyReleased = false;

			// We use confirmFieldButton here, because postpone button is always on the left of confirm button
			// in 1 row  
			if (confirmFieldButton.IsEnabled) {
				_currentState.PostponeFieldAndMoveToNext();
			}
		}

		/// <summary>
		/// Runs before moving to the next fields.
		/// </summary>
		void currentFieldIndexChanging(object sender, EventArgs e) {
			// Both buttons are disabled before the index moves. enterTimerFired re-enables them,
			// giving a 500 ms pause on every field change.
			confirmFieldButton.IsEnabled = false;
			postponeFieldButton.IsEnabled = false;
		}

		/// <summary>
		/// Runs when current field index is changed.
		/// </summary>
		void currentFieldIndexChanged(object sender, EventArgs e) {

			// just in case
			if (_currentState.CurrentSetIndex >= App.CurrentTask.CheckmarkSets.Count)
			{
				return;
			}

			CheckmarkGroupSet currentSet = _currentState.CurrentSet;
			if (_currentState.CurrentFieldIndex >= currentSet.CheckmarkGroups.Count)
			{
				return;
			}

			var field = _currentState.CurrentField;
			
			descriptionTextBlock.Text = string.Format(
				NonLocalizedStrings.ContextFieldNameFormat, field.GetDocumentName(), field.FieldName);

			// Prev and Next are re-evaluated on every move, because the first or last field may
			// have been reached.
			prevFieldButton.IsEnabled = _currentState.CanMoveToPrevField;
			nextFieldButton.IsEnabled = _currentState.CanMoveToNextField;

			showCurrentFieldContextRect();
			showAnalogFieldsForCurrentSet();

			// The timer may already be running from an earlier change. Starting it again only
			// restarts the wait, and the first Tick stops it.
			_enterTimer.Start();
		}
		
		/// <summary>
		/// Runs when enter timer fires.
		/// </summary>
		void enterTimerFired(object sender, EventArgs e) {
			_enterTimer.Stop();
			
			// This is the only place the buttons are enabled again after a field change. The
			// constructor and currentFieldIndexChanging leave them disabled.
			confirmFieldButton.IsEnabled = true;
			postponeFieldButton.IsEnabled = true;
		}

		/// <summary>
		/// Runs when the 'prev' button is pressed.
		/// </summary>
		void prevFieldButton_Click(object sender, RoutedEventArgs e) {

			if (_checkmarkPanel.CheckErrors()) {
				_currentState.CurrentFieldIndex--;
			}
		}

		/// <summary>
		/// Runs when the 'next' button is pressed.
		/// </summary>
		void nextFieldButton_Click(object sender, RoutedEventArgs e) {

			if (_checkmarkPanel.CheckErrors()) {
				_currentState.CurrentFieldIndex++;
			}
		}

		/// <summary>
		/// Runs when the verify check value button is pressed.
		/// </summary>
		void confirmFieldButton_Click(object sender, RoutedEventArgs e) {

			// The button click does not check IsEnabled, because a disabled button raises no
			// Click.
			if (_checkmarkPanel.CheckErrors()) {
				_currentState.ConfirmFieldAndMoveToNext();
			}
		}

		/// <summary>
		/// Runs when the skip field button is pressed.
		/// </summary>
		void postponeFieldButton_Click(object sender, RoutedEventArgs e) {

			// No need to call Check, because this button depends on confirm button. That is confirm button
			// must be always enable in correct status.
			_currentState.PostponeFieldAndMoveToNext();
		}

		/// <summary>
		/// An event handler for statistics change.
		/// </summary>
		void taskStatisticsChanged(object sender, EventArgs e) {
			updateStatistics();
		}

		/// <summary>
		/// Updates statistics.
		/// </summary>
		void updateStatistics() {
			progressTextBlock.Text = string.Format(StringRes.ProgressFormat,
				App.CurrentTask.TaskStatistics.ProgressPercentage);
			confirmedTextBlock.Text = string.Format(StringRes.ConfirmedFormat,
				App.CurrentTask.TaskStatistics.ConfirmedCharacterCount);
			postponedTextBlock.Text = string.Format(StringRes.PostponedFormat,
				App.CurrentTask.TaskStatistics.PostponedCharacterCount);
			correctedTextBlock.Text = string.Format(StringRes.CorrectedFormat,
				App.CurrentTask.TaskStatistics.CorrectedCharacterCount);
		}

		/// <summary>
		/// Selects the zoom %.
		/// </summary>
		private void selectImageZoom() {

			for (int i = 0; i < imageZoomComboBox.Items.Count; i++) {
				ComboBoxItem item = (ComboBoxItem)imageZoomComboBox.Items[i];
				// Each item's Tag must hold an integer percentage. If no item matches the saved
				// zoom, the selection is left as it is.
				if (int.Parse(item.Tag.ToString()) == App.CurrentSettings.PageImageZoomPercentage) {
					imageZoomComboBox.SelectedIndex = i;
					break;
				}
			}
		}

		/// <summary>
		/// Runs when zoom is changed.
		/// </summary>
		void imageZoomComboBox_SelectionChanged(object sender, SelectionChangedEventArgs e) {

			ComboBoxItem selItem = (ComboBoxItem)imageZoomComboBox.SelectedItem;
			// SelectedItem must be a ComboBoxItem with an integer Tag. A null selection would
			// throw here.
			_pageImageViewer.ChangeZoom(int.Parse(selItem.Tag.ToString()));

			showCurrentFieldContextRect();
		}

		/// <summary>
		/// Shows the context for the current field.
		/// </summary>
		private void showCurrentFieldContextRect() {

			if (pageImageScroll.Visibility == Visibility.Visible) {
				// Only the first context rectangle is drawn, so every field must have at least
				// one.
				var rectangle = _currentState.CurrentField.ContextRectangles[0];
				_pageImageViewer.Draw(rectangle.PageId, rectangle.Coordinates, rectangle.Coordinates);
			}
		}

		private void pageImagePanelBorder_SizeChanged(object sender, SizeChangedEventArgs e) {

			// -30 is the space to show scrollbars.
			pageImageScroll.Width = pageImagePanelBorder.ActualWidth - 30;

			// Resizing brings the pane back in line with the saved ShowPageImagePane setting. This
			// is how a pane saved as open gets shown after pageLoaded collapsed it.
			bool shouldShowPageImages = (pageImageScroll.Visibility != Visibility.Collapsed);

			if (App.CurrentSettings.ShowPageImagePane != shouldShowPageImages) {
				showHidePageImagePanel(App.CurrentSettings.ShowPageImagePane);
			}
		}

		private void analogFieldPanelBorder_SizeChanged(object sender, SizeChangedEventArgs e) {

			// -30 is the space to show scrollbars
			analogFieldScroll.Width = analogFieldPanelBorder.ActualWidth - 30;
		}

		/// <summary>
		/// Shows the analog fields for the current set.
		/// </summary>
		private void showAnalogFieldsForCurrentSet() {

			// While the panel is hidden the neighbours are not computed, which is why
			// showHideAnalogFields refreshes them when it opens the panel.
			if (analogFieldPanelBorder.Visibility == Visibility.Visible) {

				var prevField = this.findPreviousField();
				var nextField = this.findNextField();

				// Prev field
				prevFieldPrompt.Visibility = prevField != null ? Visibility.Visible : Visibility.Collapsed;
				drawFieldState(prevField, prevFieldStateImage);
				drawFieldText(prevField, prevFieldTextPanel);

				// Next field
				nextFieldPrompt.Visibility = nextField != null ? Visibility.Visible : Visibility.Collapsed;
				drawFieldState(nextField, nextFieldStateImage);
				drawFieldText(nextField, nextFieldTextPanel);
			}
		}

		private CheckmarkGroupObject findPreviousField() {

			// There is a previous field in the current set
			if (_currentState.CurrentFieldIndex > 0) {
				var currentSet = _currentState.CurrentSet;
				return currentSet.CheckmarkGroups[_currentState.CurrentFieldIndex - 1];
			}

			// The current set is the first set
			if (_currentState.CurrentSetIndex == 0) {
				return null;
			}

			// The previous set should be processed
			var prevSet = App.CurrentTask.CheckmarkSets[_currentState.CurrentSetIndex - 1];
			return prevSet.CheckmarkGroups[prevSet.CheckmarkGroups.Count - 1];
		}

		private CheckmarkGroupObject findNextField() {

			var currentSet = _currentState.CurrentSet;

			// There is a next field in the current set
			if (_currentState.CurrentFieldIndex < currentSet.CheckmarkGroups.Count - 1) {
				return currentSet.CheckmarkGroups[_currentState.CurrentFieldIndex + 1];
			}

			// The current set is the last set
			if (_currentState.CurrentSetIndex == App.CurrentTask.CheckmarkSets.Count - 1) {
				return null;
			}

			// The next set should be processed
			var nextSet = App.CurrentTask.CheckmarkSets[_currentState.CurrentSetIndex + 1];
			return nextSet.CheckmarkGroups[0];
		}

		/// <summary>
		/// Draws the field's state.
		/// </summary>
		private void drawFieldState(CheckmarkGroupObject field, Image stateImage) {
			// There are no fields.
			stateImage.Visibility = Visibility.Collapsed;

			// With no neighbour the image stays collapsed.
			if (field != null) {

				// There is any field
				stateImage.Visibility = Visibility.Visible;

				switch (field.State) {
					case VerificationObjectState.Initial:
						stateImage.Source = new BitmapImage(new Uri("Images/FieldInitial.png", UriKind.Relative));
						break;

					case VerificationObjectState.Confirmed:
						stateImage.Source = new BitmapImage(new Uri("Images/FieldConfirmed.png", UriKind.Relative));
						break;

					case VerificationObjectState.Postponed:
						stateImage.Source = new BitmapImage(new Uri("Images/FieldPostponed.png", UriKind.Relative));
						break;

					// Only the three known states have an image. Any other state fails the
					// assertion.
					default:
						Assertions.ArgumentValid(false);
						break;
				}
			}
		}

		/// <summary>
		/// Draws the field text.
		/// </summary>
		private void drawFieldText(CheckmarkGroupObject checkmarkGroup, StackPanel textPanel) {

			// First remove all the existing textBlocks 
			textPanel.Children.Clear();
			// if there is no fields, the cursor should be arraw
			textPanel.Cursor = Cursors.Arrow;

			if (checkmarkGroup != null) {

				// if there is a field, the cursor should be hand
				textPanel.Cursor = Cursors.Hand;

				// Create and add textBlocks to the stack panel
				foreach (var checkmark in checkmarkGroup.Checkmarks) {

					// Create a radio button	
					RadioButton radioButton = new RadioButton();
					radioButton.Style = App.GetXamlStyle("ViewCheckmarkRadioStyle");
					radioButton.IsChecked = checkmark.IsChecked;

					textPanel.Children.Add(radioButton);

					// Create text block	
					TextBlock textBlock = new TextBlock();
					textBlock.Style = App.GetXamlStyle("ViewCheckmarkNameStyle");
					textBlock.Text = checkmark.Name;
					textBlock.FontWeight = checkmark.IsChecked ? FontWeights.Bold : FontWeights.Normal;
					textBlock.Foreground = new SolidColorBrush(
						checkmark.IsVerified || checkmarkGroup.State == VerificationObjectState.Confirmed ? Colors.Black : Colors.Red);

					textPanel.Children.Add(textBlock);
				}
			}
		}

		/// <summary>
		/// Runs when mouse wheel is scrolling.
		/// </summary>
		void analogFieldScroll_MouseWheel(object sender, MouseWheelEventArgs e) {

			Tools.MouseWheelScrolling(analogFieldScroll, e);
		}

		/// <summary>
		/// Runs when the mouse is pressed.
		/// </summary>
		void prevFieldTextPanel_MouseLeftButtonDown(object sender, MouseButtonEventArgs e) {

			// The prompt is visible only when a neighbour exists, so it serves as the bounds
			// check. Unlike the buttons, CheckErrors is not run here.
			if (prevFieldPrompt.Visibility == Visibility.Visible) {
				_currentState.CurrentFieldIndex--;
			}
		}

		/// <summary>
		/// Runs when the mouse is pressed.
		/// </summary>
		void nextFieldTextPanel_MouseLeftButtonDown(object sender, MouseButtonEventArgs e) {

			if (nextFieldPrompt.Visibility == Visibility.Visible) {
				_currentState.CurrentFieldIndex++;
			}
		}

		/// <summary>
		/// Fills the task properties panel.
		/// </summary>
		private void fillTaskProperties() {

			operatorTextBlock.Text = string.Format(StringRes.OperatorFormat, App.CurrentTask.TaskInformation.FullUserName);
			projectTextBlock.Text = string.Format(StringRes.ProjectFormat, App.CurrentTask.TaskInformation.ProjectName);
			batchTextBlock.Text = string.Format(StringRes.BatchFormat, App.CurrentTask.TaskInformation.BatchName);
			// The prompt label is blanked when the task comment is null or empty.
			taskCommentPromptTextBlock.Text = (String.IsNullOrEmpty(App.CurrentTask.TaskInformation.TaskComment) ? "" : StringRes.TaskCommentPrompt);
			taskCommentTextBlock.Text = App.CurrentTask.TaskInformation.TaskComment;
			commentTextBlock.Text = String.Format(StringRes.TaskCommentFormat, App.CurrentTask.TaskInformation.TaskComment);
		}

		/// <summary>
		/// Saves changes when the 'saveChanges' button is clicked.
		/// </summary>
		void saveChangesTextBlock_MouseLeftButtonDown(object sender, MouseButtonEventArgs e) {
			
			try {
				using (IsolatedStorageFile store = IsolatedStorageFile.GetUserStoreForApplication()) {
					// Twice the task XML size is needed as free space. For example, with XmlSize
					// at 1 MB and 1.5 MB free, the quota is raised by 2 MB before saving. If the
					// operator declines the increase, nothing is written.
					if (store.AvailableFreeSpace < 2 * App.CurrentTask.XmlSize) {
						// Specialized silverlight popup which is enough for now
						if (store.IncreaseQuotaTo(store.Quota + 2 * App.CurrentTask.XmlSize)) {
							App.CurrentTask.SaveXmlToIsolatedStorage(store);
							new MessageBoxChildWindow(StringRes.ChangesSaved).Show();
						} else {
							new MessageBoxChildWindow(StringRes.LocalStorageQuotaCancel).Show();
						}
					} else {
						App.CurrentTask.SaveXmlToIsolatedStorage(store);
						new MessageBoxChildWindow(StringRes.ChangesSaved).Show();
					}
				}
			} catch (Exception exception) {
				// The message includes the exception details and, if there is one, the inner
				// exception.
				string message = StringRes.LocalStorageError + Environment.NewLine +
					StringRes.Exception + Environment.NewLine +
					StringRes.ExceptionMessage + exception.Message + Environment.NewLine +
					StringRes.ExceptionType + exception.GetType().Name + Environment.NewLine +
					StringRes.ExceptionStackTrace + Environment.NewLine + exception.StackTrace;
				if (exception.InnerException != null) {
					message += Environment.NewLine + StringRes.InnerException + Environment.NewLine +
						StringRes.ExceptionMessage + exception.InnerException.Message + Environment.NewLine +
						StringRes.ExceptionType + exception.InnerException.GetType().Name + Environment.NewLine +
						StringRes.ExceptionStackTrace + Environment.NewLine + exception.InnerException.StackTrace;
				}
				MessageBox.Show(message, StringRes.MessageBoxCaption, MessageBoxButton.OK);
			}
		}

		/// <summary>
		/// Runs when the 'cancelTask' button is clicked.
		/// </summary>
		void cancelTaskTextBlock_MouseLeftButtonDown(object sender, MouseButtonEventArgs e) {
			
			CancelPromptChildWindow promptWindow = new CancelPromptChildWindow();
			promptWindow.Closed += cancelPrompt_Closed;
			promptWindow.Show();
		}

		/// <summary>
		/// Runs when the prompt is closed.
		/// </summary>
		void cancelPrompt_Closed(object sender, EventArgs e) {
			
			CancelPromptChildWindow promptWindow = (CancelPromptChildWindow)sender;

			switch (promptWindow.Result) {

				// Here changes are only saved locally, so the task is still not completed on the
				// server.
				case CancelPromptResult.SaveChanges:
					// This will only save the changes in the local storage,
					// so the task is still not completed on the server.
					App.CurrentTask.SaveChangesAndCancelTask();
					break;

				case CancelPromptResult.DoNotSaveChanges:
					// Cancel the task
					App.CurrentTask.Cancel();
					break;

				// Any other result, such as closing the prompt, leaves the task as it is.
				default:
					break;
			}
		}

		/// <summary>
		/// Runs when the 'sendToExceptions' button is clicked.
		/// </summary>
		void sendToExceptionsTextBlock_MouseLeftButtonDown(object sender, MouseButtonEventArgs e) {
			App.CurrentTask.SendToExceptions();
		}
		
		/// <summary>
		/// Runs when the 'techSupportTextBlock' link is clicked.
		/// </summary>
		void techSupportTextBlock_MouseLeftButtonDown(object sender, MouseButtonEventArgs e) {
			HtmlPage.Window.Navigate(new Uri(StringRes.TechSupportUrl), "_blank");
		}
		
		/// <summary>
		/// Make onbeforeunload event work ie9 in native mode. 
		/// Currently Activate is not working,we need use a work around to make onbeforunload event works. We need register for 
		/// this event in JS to avoid the IE cache issue. The onBeforeunload event in Silverlight will break the isolated storage 
		/// if close this page immedialtely after onbeforeunload event.
		/// </summary>
		[ScriptableMember]
		public string OnBeforeUnload() {

			// An empty string makes the injected script return nothing, so the browser shows no
			// leave-page prompt.
			if (!App.CurrentTask.ShouldConfirmExit) {
				return "";
			}

			// Check to see if there is 2 times of available free space before writing to isolated.
			string errorText = "";
			try {
				using (IsolatedStorageFile store = IsolatedStorageFile.GetUserStoreForApplication()) {
					// A quota increase cannot be requested while the page unloads, so when space
					// is short the XML is not saved. The reason goes into the close prompt
					// instead.
					if (store.AvailableFreeSpace >= 2 * App.CurrentTask.XmlSize) {
						App.CurrentTask.SaveXmlToIsolatedStorage(store);
					} else {
						// Not enough space to be written
						errorText = string.Format(StringRes.StorageError, StringRes.IncreaseQuota);
					}
				}
			} catch (Exception e) {
				errorText = string.Format(StringRes.StorageError, e.Message);
			}

			// The XML is saved already, so ask for the normal close confirmation
			if (string.IsNullOrEmpty(errorText)) {
				return StringRes.ClosePrompt;
			}

			// Saving failed or was skipped, so the prompt tells the operator that changes were not
			// saved and why.
			return string.Format(StringRes.ClosePromptNoSave, errorText);
		}

		/// <summary>
		/// This is IE9 work around. 
        /// NOTE: this doesn't work with Safari (so not used in webstations). 
        /// Browser restrictions doesn't allow to find out is the Safari.
		/// </summary>
		private void registerOnBeforeUnload() {
			
			 // Skip adding RegisterScriptableObject,this is not supported by FF and Chrome yet.
             if (HtmlPage.BrowserInformation.UserAgent.IndexOf("Chrome/") != -1 || HtmlPage.BrowserInformation.UserAgent.IndexOf("Firefox/") != -1)
             {
                 return;
             }
             HtmlPage.RegisterScriptableObject(ScriptableObjectName, this);
			 
			 // The plugin's HTML element id lets the script locate this control through
			 // Content.ScriptableObjectName.
			 string clientContent = HtmlPage.Plugin.Id;

			 // Register the onbeforeunload event in JS for IE9.
			 HtmlPage.Window.Eval(string.Format(@"window.onbeforeunload = function() {{
					var silverlightApp = document.getElementById('{0}');
					var result = silverlightApp.Content.{1}.OnBeforeUnload();
					if(result.length > 0)
						return result;
				}}", clientContent, ScriptableObjectName));
		}
		
		/// <summary>Determines whether the confirmation of page closing is needed for Firefox.</summary>
        /// <returns>True if the confirmation is needed.</returns>
		[ScriptableMember]
		public bool ShouldConfirm() {

			// This returns the flag once and then clears it, so a second query in the same close
			// sequence returns false and the operator is asked only once.
			bool confirm = App.CurrentTask.ShouldConfirmExit;
			App.CurrentTask.ShouldConfirmExit = false;
			return confirm;
		}

        /// <summary>
        /// Handles the MouseWheel event for the root window. Needed to avoid the root window scrolling.
        /// </summary>
		void rootScroll_MouseWheel(object sender, MouseWheelEventArgs e) {

			// Marking the wheel event handled stops the whole page from scrolling. Inner scroll
			// viewers handle their own wheel events.
			e.Handled = true;
		}

		void fieldScroll_MouseWheel(object sender, MouseWheelEventArgs e) {
		}

		/// <summary>
		/// Runs when mouse enters link.
		/// </summary>
		void linkMouseEnter(object sender, MouseEventArgs e) {

			TextBlock textBlock = sender as TextBlock;
			if (textBlock != null) {
				textBlock.Foreground = App.GetXamlBrush("FocusedLinkBrush");
			}
		}

		/// <summary>
		/// Runs when mouse leaves link.
		/// </summary>
		void linkMouseLeave(object sender, MouseEventArgs e) {

			TextBlock textBlock = sender as TextBlock;
			if (textBlock != null) {
				textBlock.Foreground = App.GetXamlBrush("UnfocusedLinkBrush");
			}
		}

		/// <summary>
		/// Runs settings link
		/// </summary>
		void settingsLinkClicked(object sender, MouseButtonEventArgs e) {
			SettingsChildWindow settings = new SettingsChildWindow();
			settings.Closed += settingsWindowClosed;
			settings.Show();
		}

		/// <summary>
		/// Runs when settings window is closed
		/// </summary>
		void settingsWindowClosed(object sender, EventArgs e) {

			SettingsChildWindow settings = (SettingsChildWindow)sender;

			// A null DialogResult, meaning the window was closed without a choice, is treated as
			// cancel and no settings change.
			if (settings.DialogResult ?? false) {
				App.CurrentTask.PageImages.ShouldUseColorImages = settings.ShouldUseColorImages;
				App.CurrentSettings.ShouldSaveSelectionModeForCheckmarks = settings.ShouldSaveSelectionModeForCheckmarks;
				App.CurrentSettings.SelectFirstUncertainCharacter = settings.SelectFirstUncertainCharacter;
				App.CurrentSettings.SelectWholeFieldText = settings.SelectWholeFieldText;

				// A colour setting change takes effect only after the checkmark panel and any
				// visible page image are redrawn.
				_checkmarkPanel.Redraw();
				if (pageImageScroll.Visibility == Visibility.Visible) {
					_pageImageViewer.ClearImageTag();
					showCurrentFieldContextRect();
				}
			}
		}

		#endregion Event handlers
	}
}
