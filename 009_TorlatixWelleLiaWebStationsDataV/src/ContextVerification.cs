/*
 * Runs the Silverlight page for checking recognized fields in context, one field at a time across
 * the task's context sets. Navigation goes through the shared ContextVerificationState: its
 * index-changing event disables the confirm and postpone buttons, and its index-changed event
 * redraws the description, the page-image context rectangle and the neighbouring-field previews,
 * then starts a 500 ms timer that enables the buttons again. Buttons, link clicks and a list of
 * hot keys all lead into the same show/hide and move methods, and pane visibility is written back
 * to App.CurrentSettings. User edits are saved to isolated storage from a link, or from a browser
 * onbeforeunload hook that calls back into this control through the HTML bridge.
 */
using System;
using System.Collections.Generic;
using System.ServiceModel;
using System.Windows; 
using System.Windows.Controls; 
using System.Windows.Documents; 
using System.Windows.Ink; 
using System.Windows.Input; 
using System.Windows.Media.Animation; 
using System.Windows.Threading;
using System.Windows.Browser;
using System.Windows.Media.Imaging;
using System.IO.IsolatedStorage;
using Torlatix.WelleLia.WebStations.DataVerification.Resources;

namespace Torlatix.WelleLia.WebStations.DataVerification 
{ 
	public partial class ContextVerification : UserControl
	{
		/// <summary>
		/// Wires the page together. Order matters here: _currentState already exists from its field
		/// initializer when this body runs, it is handed to FieldBlockPanel, and its index events
		/// are then subscribed. The hot key list stays empty until pageLoaded fills it.
		/// </summary>
		public ContextVerification()
		{
			InitializeComponent();
			// Asks the hosting HTML page's gsGetAttribute function for enableCustomization. Only a
			// string equal to "True" ignoring case, such as "true", hides the logo, collapses the
			// link panel and shows the footer; null or any other value keeps the default layout.
			if( String.Equals( HtmlPage.Window.Invoke( "gsGetAttribute", "enableCustomization" ) as string, Boolean.TrueString, StringComparison.OrdinalIgnoreCase ) ) {
				logoCanvasImage.Visibility = Visibility.Collapsed;
				logoCanvas.Height = 0;
				linkPanelBorder.Visibility = Visibility.Collapsed;
				TORLATIXFooter.Visibility = Visibility.Visible;
			}
			this.Loaded += this.pageLoaded;
			// Confirm and postpone start disabled and are enabled only by enterTimerFired, after a
			// field has been shown.
			confirmFieldButton.IsEnabled = false;
			postponeFieldButton.IsEnabled = false;
			// Registering with handledEventsToo set to true lets the page see key presses that a
			// child editor has already marked handled, so hot keys still work while focus is
			// inside a field.
			this.AddHandler( KeyDownEvent, new KeyEventHandler( pageKeyDownFired ), true );
			this.AddHandler( KeyUpEvent, new KeyEventHandler( pageKeyUpFired ), true );
			_blockPanel = new FieldBlockPanel( fieldScroll, _fieldBlockPanel, _currentState, doubleVerificationErrorPanelBorder, doubleVerificationErrorTextBlock );
			_pageImageViewer = new ScalablePageImageViewer( pageImagePanelBorder, pageImageScroll, pageImageCanvas, wholePageImage, contextFieldRect, null, wholePageRect );
			addLinkMouseHandlers();
			registerOnBeforeUnload();
			// These two handlers drive every per-field redraw and the button gating, so they are
			// attached before any index is assigned.
			_currentState.CurrentFieldIndexChanging += this.currentFieldIndexChanging;
			_currentState.CurrentFieldIndexChanged += this.currentFieldIndexChanged;
			App.CurrentTask.TaskStatistics.StatisticsChanged += this.taskStatisticsChanged;
			// This is the delay between a field being shown and its confirm and postpone buttons
			// becoming enabled; the timer is started again on every field change.
			_enterTimer.Interval = TimeSpan.FromMilliseconds( 500 );
			_enterTimer.Tick += this.enterTimerFired;
		}

		/// <summary>
		/// The same name is used to register the control with the HTML bridge and inside the
		/// injected onbeforeunload script, so both uses must stay identical.
		/// </summary>
		public const string ScriptableObjectName = "ContextVerificationPage";
		/// <summary>
		/// Delay after Loaded before the first field is selected.
		/// </summary>
		private const int ShowFieldTextTimerIntervalInMilliSeconds = 300;

		private void addLinkMouseHandlers()
		{
			expandPageImageTextBlock.MouseEnter += this.linkMouseEnter;
			expandPageImageTextBlock.MouseLeave += this.linkMouseLeave;
			expandAnalogFieldTextBlock.MouseEnter += this.linkMouseEnter;
			expandAnalogFieldTextBlock.MouseLeave += this.linkMouseLeave;
			expandTaskInfoTextBlock.MouseEnter += this.linkMouseEnter;
			expandTaskInfoTextBlock.MouseLeave += this.linkMouseLeave;
		}

		/// <summary>
		/// Shared with FieldBlockPanel, which receives it in the constructor.
		/// </summary>
		private ContextVerificationState _currentState = new ContextVerificationState();
		private FieldBlockPanel _blockPanel;
		private ScalablePageImageViewer _pageImageViewer; 

	/// <summary>
	/// Sets the collapsed starting layout directly instead of through showHidePageImagePanel, so
	/// the saved ShowPageImagePane setting is not overwritten; pageImagePanelBorder_SizeChanged
	/// later brings the pane into line with that setting. Showing the first field is left to a
	/// short timer.
	/// </summary>
	private void pageLoaded( object sender, RoutedEventArgs e )
		{
			helpLink.NavigateUri = new Uri( App.XapFullPath + StringRes.ContextHelpUrl );
			expandPageImage.Source = new BitmapImage( new Uri( "Images/Expand.png", UriKind.Relative ) );
			pageImageScroll.Visibility = Visibility.Collapsed;
			imageZoomTextBlock.Visibility = Visibility.Collapsed;
			imageZoomComboBox.Visibility = Visibility.Collapsed;
			showHideAnalogFields( false );
			expandTaskInfoImage.Source = new BitmapImage( new Uri( "Images/Expand.png", UriKind.Relative ) );
			taskInfoGrid.Visibility = Visibility.Collapsed;
			changeTaskCommentPaneVisibility( App.CurrentSettings.ShowTaskCommentPane );
			prevFieldButton.IsEnabled = false;
			nextFieldButton.IsEnabled = false;
			fillTaskProperties();
			updateStatistics();	
			// When the saved zoom matches an item, selecting it raises
			// imageZoomComboBox_SelectionChanged, which applies that zoom to the viewer.
			selectImageZoom();
			initHotKeys();
			startShowFieldTextTimer();
		}

		private void startShowFieldTextTimer()
		{
			DispatcherTimer showFieldTextTimer = new DispatcherTimer();
			showFieldTextTimer.Interval = TimeSpan.FromMilliseconds( ContextVerification.ShowFieldTextTimerIntervalInMilliSeconds );
			showFieldTextTimer.Tick += this.showFieldTextTimerFired;
			showFieldTextTimer.Start();
		}

		/// <summary>
		/// One-shot handler: it stops and detaches its own timer so it runs only once. It then
		/// selects the first field of the first set and restores the task information pane from
		/// settings.
		/// </summary>
		private void showFieldTextTimerFired( object sender, EventArgs e )
		{
			DispatcherTimer timer = sender as DispatcherTimer;
			if( timer != null ) {
				timer.Stop();
				timer.Tick -= this.showFieldTextTimerFired;
			}
			_currentState.CurrentSetIndex = 0;
			_currentState.CurrentFieldIndex = 0;
			prevFieldButton.IsEnabled = _currentState.CanMoveToPrevField;
			nextFieldButton.IsEnabled = _currentState.CanMoveToNextField;
			showHideTaskInfo( App.CurrentSettings.ShowTaskInformationPane );
		}

		private void symbolPanelBorder_SizeChanged( object sender, SizeChangedEventArgs e )
		{
			// Keeps a 30 px margin inside the border but never goes below 30 px. For example, an
			// ActualWidth of 50 gives 20, so 30 is used. The editors are then capped to the
			// resulting height.
			fieldScroll.Width = Math.Max( symbolPanelBorder.ActualWidth - 30.0, 30.0 );
			fieldScroll.Height = Math.Max( symbolPanelBorder.ActualHeight - 30.0, 30.0 );
			_blockPanel.SetEditorsMaxHeight( fieldScroll.Height );
		}

		private void expandPageImage_MouseLeftButtonDown( object sender, MouseButtonEventArgs e )
		{
			showHidePageImagePanel( pageImageScroll.Visibility == Visibility.Collapsed );
		}

		private void expandPageImageTextBlock_MouseLeftButtonDown( object sender, MouseButtonEventArgs e )
		{
			showHidePageImagePanel( pageImageScroll.Visibility == Visibility.Collapsed );
		}

		/// <summary>
		/// Stores the choice in settings, swaps the expand/collapse icon and toggles the image and
		/// zoom controls together. The context rectangle is redrawn only on show, because
		/// showCurrentFieldContextRect does nothing while the image is hidden.
		/// </summary>
		private void showHidePageImagePanel( bool show )
		{
			App.CurrentSettings.ShowPageImagePane = show;
			expandPageImage.Source = new BitmapImage( new Uri( show ? "Images/Collapse.png" : "Images/Expand.png", UriKind.Relative ) );
			pageImageScroll.Visibility = show ? Visibility.Visible : Visibility.Collapsed;
			imageZoomTextBlock.Visibility = show ? Visibility.Visible : Visibility.Collapsed;
			imageZoomComboBox.Visibility = show ? Visibility.Visible : Visibility.Collapsed;
			if( show ) {
				showCurrentFieldContextRect();
			}
		}

		private void expandAnalogFieldImage_MouseLeftButtonDown( object sender, MouseButtonEventArgs e )
		{
			showHideAnalogFields( analogFieldPanelBorder.Visibility == Visibility.Collapsed );
		}

		private void expandAnalogFieldTextBlock_MouseLeftButtonDown( object sender, MouseButtonEventArgs e )
		{
			showHideAnalogFields( analogFieldPanelBorder.Visibility == Visibility.Collapsed );
		}

		/// <summary>
		/// Unlike the page-image and task-info panes, this choice is not stored in settings, so
		/// pageLoaded always starts with the panel hidden.
		/// </summary>
		private void showHideAnalogFields( bool show )
		{
			expandAnalogFieldImage.Source = new BitmapImage( new Uri( show ? "Images/Collapse.png" : "Images/Expand.png", UriKind.Relative ) );
			analogFieldPanelBorder.Visibility = show ? Visibility.Visible : Visibility.Collapsed;
			if( show ) {
				showAnalogFieldsForCurrentSet();
			}
		}

		private void expandTaskInfoImage_MouseLeftButtonDown( object sender, MouseButtonEventArgs e )
		{
			showHideTaskInfo( taskInfoGrid.Visibility == Visibility.Collapsed );
		}

		private void expandTaskInfoTextBlock_MouseLeftButtonDown( object sender, MouseButtonEventArgs e )
		{
			showHideTaskInfo( taskInfoGrid.Visibility == Visibility.Collapsed );
		}

		private void showHideTaskInfo( bool show )
		{
			App.CurrentSettings.ShowTaskInformationPane = show;
			expandTaskInfoImage.Source = new BitmapImage( new Uri( show ? "Images/Collapse.png" : "Images/Expand.png", UriKind.Relative ) );
			taskInfoGrid.Visibility = show ? Visibility.Visible : Visibility.Collapsed;
		}

		private void closeCommentButton_Click( object sender, RoutedEventArgs e )
		{
			changeTaskCommentPaneVisibility( false );
		}

		private void showTaskCommentPane_MouseLeftButtonDown( object sender, MouseButtonEventArgs e )
		{
			changeTaskCommentPaneVisibility( true );
		}

		/// <summary>
		/// The show-comment link is visible exactly when the comment pane is hidden, so one of the
		/// two is always on screen.
		/// </summary>
		private void changeTaskCommentPaneVisibility( bool shouldShow )
		{
			Visibility visibility = shouldShow ? Visibility.Visible : Visibility.Collapsed;
			App.CurrentSettings.ShowTaskCommentPane = shouldShow;
			commentPanelBorder.Visibility = visibility;
			showTaskCommentPane.Visibility = visibility == Visibility.Visible ? Visibility.Collapsed : Visibility.Visible;
		}

		/// <summary>
		/// Modifiers are read once, and the hot keys are tried in the order initHotKeys added them.
		/// The first one that accepts the key marks the event handled and ends the search.
		/// </summary>
		private void pageKeyDownFired( object sender, KeyEventArgs e )
		{
			ModifierKeys modifiers = Keyboard.Modifiers;
			foreach( HotKey key in hotKeys ) {
				if( key.OnKeyEvent( e.Key, modifiers ) ) {
					e.Handled = true;
					return;
				}
			}
		}

		/// <summary>
		/// Any key release, not only Enter, re-arms the Enter-based hot keys.
		/// </summary>
		private void pageKeyUpFired( object sender, KeyEventArgs e )
		{
			enterKeyReleased = true;
		}

		private void initHotKeys()
		{
			hotKeys.Add( new HotKey( Shortcut.CtrlAltI, pageImageHotKey, this.pageImageHotKeyPressed ) );
			hotKeys.Add( new HotKey( Shortcut.CtrlAltF, analogFieldHotKey, this.analogFieldHotKeyPressed ) );
			hotKeys.Add( new HotKey( Shortcut.CtrlAltT, taskPropertiesHotKey, this.taskPropertiesHotKeyPressed ) );
			hotKeys.Add( new HotKey( Shortcut.CtrlUp, prevScreenHotKey, this.prevFieldHotKeyPressed ) );
			hotKeys.Add( new HotKey( Shortcut.CtrlDown, nextScreenHotKey, this.nextFieldHotKeyPressed ) );
			hotKeys.Add( new HotKey( Shortcut.Enter, confirmAllHotKey, this.confirmFieldHotKeyPressed ) );
			hotKeys.Add( new HotKey( Shortcut.CtrlEnter, postponeAllHotKey, this.postponeFieldHotKeyPressed ) );
			hotKeys.Add( new HotKey( Shortcut.CtrlAltC, null, this.toggleShowColorPageImages ) );
		}

		/// <summary>
		/// Flips the colour setting and redraws the field editors. When the page image is visible,
		/// it also clears the viewer's image tag before drawing the context rectangle again.
		/// </summary>
		private void toggleShowColorPageImages( object sender, EventArgs e )
		{
			App.CurrentTask.PageImages.ShouldUseColorImages = !App.CurrentTask.PageImages.ShouldUseColorImages;
			_blockPanel.Redraw();
			if( pageImageScroll.Visibility == Visibility.Visible ) {
				_pageImageViewer.ClearImageTag();
				showCurrentFieldContextRect();
			}
		}

		private void pageImageHotKeyPressed( object sender, EventArgs e )
		{
			showHidePageImagePanel( pageImageScroll.Visibility == Visibility.Collapsed );
		}

		private void analogFieldHotKeyPressed( object sender, EventArgs e )
		{
			showHideAnalogFields( analogFieldPanelBorder.Visibility == Visibility.Collapsed );
		}

		private void taskPropertiesHotKeyPressed( object sender, EventArgs e )
		{
			showHideTaskInfo( taskInfoGrid.Visibility == Visibility.Collapsed );
		}

		/// <summary>
		/// Checks CanMoveToPrevField because a hot key, unlike the buttons, is not disabled at the
		/// start or end of the task.
		/// </summary>
		private void prevFieldHotKeyPressed( object sender, EventArgs e )
		{
			if( _currentState.CanMoveToPrevField ) {
				moveToPrevNextField( false );
			}
		}

		private void nextFieldHotKeyPressed( object sender, EventArgs e )
		{
			if( _currentState.CanMoveToNextField ) {
				moveToPrevNextField( true );
			}
		}

		/// <summary>
		/// If the editor reports a change to the current field, that field's state returns to
		/// Initial before leaving it, so it is drawn with the initial-state icon rather than as
		/// confirmed or postponed. The button handlers call this without the CanMove checks and
		/// depend on the buttons being disabled at either end.
		/// </summary>
		private void moveToPrevNextField( bool moveToNext )
		{
			if( _blockPanel.IsCurrentFieldChanged() ) {
				_currentState.CurrentField.State = VerificationObjectState.Initial;
			}
			_currentState.CurrentFieldIndex += moveToNext ? 1 : -1;
		}

		/// <summary>
		/// Holding Enter sends repeated key-down events, and the flag lets only the first one act
		/// until a key is released. The action also needs confirmFieldButton to be enabled, which
		/// happens 500 ms after each field change, so a single press cannot run through several
		/// fields.
		/// </summary>
		private void confirmFieldHotKeyPressed( object sender, EventArgs e )
		{
			if( !enterKeyReleased ) {
				return;
			}
			enterKeyReleased = false;
			if( confirmFieldButton.IsEnabled ) {
				_currentState.ConfirmFieldAndMoveToNext();
			}
		}

		/// <summary>
		/// Uses the same flag and likewise checks confirmFieldButton; enterTimerFired enables both
		/// buttons together.
		/// </summary>
		private void postponeFieldHotKeyPressed( object sender, EventArgs e )
		{
			if( !enterKeyReleased ) {
				return;
			}
			enterKeyReleased = false;
			if( confirmFieldButton.IsEnabled ) {
				_currentState.PostponeFieldAndMoveToNext();
			}
		}

		private List<HotKey> hotKeys = new List<HotKey>();
		/// <summary>
		/// Starts true so the first Enter press is accepted; the Enter hot keys clear it and any
		/// key-up sets it again.
		/// </summary>
		private bool enterKeyReleased = true;

		private void currentFieldIndexChanging( object sender, EventArgs e )
		{
			confirmFieldButton.IsEnabled = false;
			postponeFieldButton.IsEnabled = false;
		}

		/// <summary>
		/// Returns without redrawing when either index is past the end of its list, so the buttons
		/// disabled by currentFieldIndexChanging stay disabled. Otherwise it shows the field name,
		/// updates the navigation buttons, redraws the context and the neighbours, and restarts the
		/// delay timer.
		/// </summary>
		private void currentFieldIndexChanged( object sender, EventArgs e )
		{
			if( _currentState.CurrentSetIndex >= App.CurrentTask.ContextSets.Count ) {
				return;
			}
			ContextVerificationSet set = _currentState.CurrentSet;
			if( _currentState.CurrentFieldIndex >= set.Fields.Count ) {
				return;
			}
			ContextVerificationObject field = _currentState.CurrentField;
			descriptionTextBlock.Text = string.Format( NonLocalizedStrings.ContextFieldNameFormat, field.GetDocumentName(), field.FieldName );
			prevFieldButton.IsEnabled = _currentState.CanMoveToPrevField;
			nextFieldButton.IsEnabled = _currentState.CanMoveToNextField;
			showCurrentFieldContextRect();
			showAnalogFieldsForCurrentSet();
			_enterTimer.Start();
		}

		/// <summary>
		/// Stopping the timer in its first tick means each field change produces exactly one
		/// enable, 500 ms later.
		/// </summary>
		private void enterTimerFired( object sender, EventArgs e )
		{
			_enterTimer.Stop();
			confirmFieldButton.IsEnabled = true;
			postponeFieldButton.IsEnabled = true;
		}

		private DispatcherTimer _enterTimer = new DispatcherTimer();

		private void prevFieldButton_Click( object sender, RoutedEventArgs e )
		{
			moveToPrevNextField( false );
		}

		private void nextFieldButton_Click( object sender, RoutedEventArgs e )
		{
			moveToPrevNextField( true );
		}

		private void confirmFieldButton_Click( object sender, RoutedEventArgs e )
		{
			_currentState.ConfirmFieldAndMoveToNext();
		}

		private void postponeFieldButton_Click( object sender, RoutedEventArgs e )
		{
			_currentState.PostponeFieldAndMoveToNext();
		}

		private void taskStatisticsChanged( object sender, EventArgs e )
		{
			updateStatistics();
		}

		private void updateStatistics()
		{
			progressTextBlock.Text = string.Format( StringRes.ProgressFormat, App.CurrentTask.TaskStatistics.ProgressPercentage );
			confirmedTextBlock.Text = string.Format( StringRes.ConfirmedFormat, App.CurrentTask.TaskStatistics.ConfirmedCharacterCount );
			postponedTextBlock.Text = string.Format( StringRes.PostponedFormat, App.CurrentTask.TaskStatistics.PostponedCharacterCount );
			correctedTextBlock.Text = string.Format( StringRes.CorrectedFormat, App.CurrentTask.TaskStatistics.CorrectedCharacterCount );
		}

		/// <summary>
		/// Each item's Tag holds a zoom percentage as text. The first item equal to the saved
		/// PageImageZoomPercentage is selected; if none matches, the selection is left as it was.
		/// </summary>
		private void selectImageZoom()
		{
			for( int i = 0; i < imageZoomComboBox.Items.Count; i++ ) {
				ComboBoxItem item = (ComboBoxItem) imageZoomComboBox.Items[i];
				if( int.Parse( item.Tag.ToString() ) == App.CurrentSettings.PageImageZoomPercentage ) {
					imageZoomComboBox.SelectedIndex = i;
					break;
				}
			}
		}

		private void imageZoomComboBox_SelectionChanged( object sender, SelectionChangedEventArgs e )
		{
			// The selected item's Tag is parsed as the zoom percentage, applied, and the rectangle
			// is then redrawn at the new scale.
			ComboBoxItem item = (ComboBoxItem) imageZoomComboBox.SelectedItem;
			_pageImageViewer.ChangeZoom( int.Parse( item.Tag.ToString() ) );
			showCurrentFieldContextRect();
		}

		/// <summary>
		/// Only the first of the current field's context rectangles is drawn, and its coordinates
		/// are passed as both rectangle arguments of Draw.
		/// </summary>
		private void showCurrentFieldContextRect()
		{
			if( pageImageScroll.Visibility == Visibility.Visible ) {
				ObjectRectangle rect = _currentState.CurrentField.ContextRects[ 0 ];
				_pageImageViewer.Draw( rect.PageId, rect.Coordinates, rect.Coordinates );
			}
		}

		/// <summary>
		/// Besides resizing, this handler brings the page image pane into line with the saved
		/// ShowPageImagePane setting, which pageLoaded leaves alone. The pane changes only when the
		/// setting and the actual visibility disagree.
		/// </summary>
		private void pageImagePanelBorder_SizeChanged( object sender, SizeChangedEventArgs e )
		{
			pageImageScroll.Width = pageImagePanelBorder.ActualWidth - 30.0;
			if( App.CurrentSettings.ShowPageImagePane != ( pageImageScroll.Visibility == Visibility.Visible ) ) {
				showHidePageImagePanel( App.CurrentSettings.ShowPageImagePane );
			}
		}

		private void analogFieldPanelBorder_SizeChanged( object sender, SizeChangedEventArgs e )
		{
			analogFieldScroll.Width = analogFieldPanelBorder.ActualWidth - 30.0;
		}

		/// <summary>
		/// Does nothing while the panel is hidden; showHideAnalogFields calls it again when the
		/// panel is shown. A null neighbour hides its prompt, state icon and text.
		/// </summary>
		private void showAnalogFieldsForCurrentSet()
		{
			if( analogFieldPanelBorder.Visibility == Visibility.Visible ) {
				ContextVerificationObject prevField = findPreviousField();
				ContextVerificationObject nextField = findNextField();
				prevFieldPrompt.Visibility = prevField != null ? Visibility.Visible : Visibility.Collapsed;
				drawFieldState( prevField, prevFieldStateImage );
				drawFieldText( prevField, prevFieldTextPanel );
				nextFieldPrompt.Visibility = nextField != null ? Visibility.Visible : Visibility.Collapsed;
				drawFieldState( nextField, nextFieldStateImage );
				drawFieldText( nextField, nextFieldTextPanel );
			}
		}

		/// <summary>
		/// Steps back across set boundaries: field 0 of set 2 gives the last field of set 1, while
		/// field 0 of set 0 has no predecessor. It assumes the previous set has at least one field.
		/// </summary>
		private ContextVerificationObject findPreviousField()
		{
			if( _currentState.CurrentFieldIndex > 0 ) {
				ContextVerificationSet set = this._currentState.CurrentSet;
				return set.Fields[ _currentState.CurrentFieldIndex - 1 ];
			} else if( _currentState.CurrentSetIndex == 0 ) {
				return null; 
			} else {
				ContextVerificationSet set = App.CurrentTask.ContextSets[ _currentState.CurrentSetIndex - 1 ];
				return set.Fields[ set.Fields.Count - 1 ];
			}
		}

		/// <summary>
		/// Mirror of findPreviousField: the last field of a set gives field 0 of the next set, and
		/// only the last field of the last set gives null.
		/// </summary>
		private ContextVerificationObject findNextField()
		{
			ContextVerificationSet set = this._currentState.CurrentSet;
			if( _currentState.CurrentFieldIndex < set.Fields.Count - 1 ) {
				return set.Fields[ _currentState.CurrentFieldIndex + 1 ];
			} else if( _currentState.CurrentSetIndex == App.CurrentTask.ContextSets.Count - 1 ) {
				return null;
			} else {
				ContextVerificationSet anotherSet = App.CurrentTask.ContextSets[ _currentState.CurrentSetIndex + 1 ];
				return anotherSet.Fields[ 0 ];
			}
		}

		/// <summary>
		/// Hides the icon first, so a null field leaves nothing shown; a state outside the three
		/// handled ones goes to the assertion.
		/// </summary>
		private void drawFieldState( ContextVerificationObject field, Image stateImage )
		{
			stateImage.Visibility = Visibility.Collapsed;
			if( field != null ) {
				stateImage.Visibility = Visibility.Visible;
				switch( field.State ) {
					case VerificationObjectState.Initial:
						stateImage.Source = new BitmapImage( new Uri( "Images/FieldInitial.png", UriKind.Relative ) );
						break;
					case VerificationObjectState.Confirmed:
						stateImage.Source = new BitmapImage( new Uri( "Images/FieldConfirmed.png", UriKind.Relative ) );
						break;
					case VerificationObjectState.Postponed:
						stateImage.Source = new BitmapImage( new Uri( "Images/FieldPostponed.png", UriKind.Relative ) );
						break;
					default:
						Assertions.ArgumentValid( false );
						break;
				} 
			}
		}

		/// <summary>
		/// Clears the old preview every time. The hand cursor marks the panel as clickable only
		/// when it holds a field.
		/// </summary>
		private void drawFieldText( ContextVerificationObject field, StackPanel textPanel )
		{
			textPanel.Children.Clear();
			textPanel.Cursor = Cursors.Arrow;
			if( field != null ) {
				textPanel.Cursor = Cursors.Hand;
				RichTextViewer viewer = new RichTextViewer( textPanel );
				viewer.SizeMultiplier = 1.0;
				viewer.SetText( field.Text, field.SymbolFlags, true );
			}
		}

		private void analogFieldScroll_MouseWheel( object sender, MouseWheelEventArgs e )
		{
            Tools.MouseWheelScrolling(analogFieldScroll, e);
		}

		private void prevFieldTextPanel_MouseLeftButtonDown( object sender, MouseButtonEventArgs e )
		{
			// The prompt's visibility, set by showAnalogFieldsForCurrentSet, tells whether a
			// neighbour exists, so clicking an empty panel does nothing.
			if( prevFieldPrompt.Visibility == Visibility.Visible ) {
				_currentState.CurrentFieldIndex -= 1;
			}
		}

		private void nextFieldTextPanel_MouseLeftButtonDown( object sender, MouseButtonEventArgs e )
		{
			if( nextFieldPrompt.Visibility == Visibility.Visible ) {
				_currentState.CurrentFieldIndex += 1;
			}
		}

		private void fillTaskProperties()
		{
			operatorTextBlock.Text = string.Format( StringRes.OperatorFormat, App.CurrentTask.TaskInformation.FullUserName );
			projectTextBlock.Text = string.Format( StringRes.ProjectFormat, App.CurrentTask.TaskInformation.ProjectName );
			batchTextBlock.Text = string.Format( StringRes.BatchFormat, App.CurrentTask.TaskInformation.BatchName );
			// With no task comment, the prompt label is blanked while the other text blocks still
			// receive the empty value.
			taskCommentPromptTextBlock.Text = string.IsNullOrEmpty( App.CurrentTask.TaskInformation.TaskComment ) ? "" : StringRes.TaskCommentPrompt;
			taskCommentTextBlock.Text = App.CurrentTask.TaskInformation.TaskComment;
			commentTextBlock.Text = string.Format( StringRes.TaskCommentFormat, App.CurrentTask.TaskInformation.TaskComment );
		}

		private void saveChangesTextBlock_MouseLeftButtonDown( object sender, MouseButtonEventArgs e )
		{
			try {
				using( IsolatedStorageFile f = IsolatedStorageFile.GetUserStoreForApplication() ) {
					// Saves only if isolated storage has at least twice the task XML size free.
					// Otherwise it first asks to grow the quota by that amount: for example, with
					// XmlSize 100 KB and 150 KB free, it requests the current quota plus 200 KB.
					// IncreaseQuotaTo needs a user-initiated event such as this click and returns
					// false when the user declines.
					if( f.AvailableFreeSpace < 2 * App.CurrentTask.XmlSize ) {
						if( f.IncreaseQuotaTo( f.Quota + 2 * App.CurrentTask.XmlSize ) ) {
							_blockPanel.SaveUserChanges();
							App.CurrentTask.SaveXmlToIsolatedStorage( f );
							MessageBoxChildWindow win = new MessageBoxChildWindow( StringRes.ChangesSaved );
							win.Show();
						} else {
							MessageBoxChildWindow noSpaceWin = new MessageBoxChildWindow( StringRes.LocalStorageQuotaCancel );
							noSpaceWin.Show();
						} 
					} else {
						_blockPanel.SaveUserChanges();
						App.CurrentTask.SaveXmlToIsolatedStorage( f );
						MessageBoxChildWindow win = new MessageBoxChildWindow( StringRes.ChangesSaved );
						win.Show();
					}
				}
			} catch( System.Exception err ) {
				// Any failure is reported with its message, type and stack trace, plus the same
				// details for one level of inner exception.
				string msg = StringRes.LocalStorageError + Environment.NewLine + StringRes.Exception + Environment.NewLine + StringRes.ExceptionMessage + err.Message 
					+ Environment.NewLine + StringRes.ExceptionType + err.GetType().Name + Environment.NewLine 
					+ StringRes.ExceptionStackTrace + Environment.NewLine + err.StackTrace;
				if( err.InnerException != null ) {
					msg += Environment.NewLine + StringRes.InnerException + Environment.NewLine + StringRes.ExceptionMessage + err.InnerException.Message 
						+ Environment.NewLine + StringRes.ExceptionType + err.InnerException.GetType().Name + Environment.NewLine 
						+ StringRes.ExceptionStackTrace + Environment.NewLine + err.InnerException.StackTrace;
				}
				MessageBox.Show( msg, StringRes.MessageBoxCaption, MessageBoxButton.OK );
			} 
		}

		private void cancelTaskTextBlock_MouseLeftButtonDown( object sender, MouseButtonEventArgs e )
		{
			CancelPromptChildWindow win = new CancelPromptChildWindow();
			win.Closed += new EventHandler( cancelPrompt_Closed );
			win.Show();
		}

		private void cancelPrompt_Closed( object sender, EventArgs e )
		{
			CancelPromptChildWindow win = (CancelPromptChildWindow)sender;
			// Only the two listed results act; any other result closes the prompt without saving
			// or cancelling.
			switch( win.Result ) {
				case CancelPromptResult.SaveChanges:
					App.CurrentTask.SaveChangesAndCancelTask();
					break;
				case CancelPromptResult.DoNotSaveChanges:
					App.CurrentTask.Cancel();
					break;
			}
		}

		private void sendToExceptionsTextBlock_MouseLeftButtonDown( object sender, MouseButtonEventArgs e )
		{
			App.CurrentTask.SendToExceptions();
		}

		private void techSupportTextBlock_MouseLeftButtonDown( object sender, MouseButtonEventArgs e )
		{
			HtmlPage.Window.Navigate( new Uri( StringRes.TechSupportUrl ), "_blank" );
		}

		[ScriptableMember]
		public string OnBeforeUnload()
		{
			// Called by the injected onbeforeunload script. An empty string makes that script
			// return nothing, so the browser shows no prompt.
			if( !App.CurrentTask.ShouldConfirmExit ) {
				return "";
			}
			string errorMessage = "";
			try {
				using( IsolatedStorageFile f = IsolatedStorageFile.GetUserStoreForApplication() ) {
					// Uses the same twice-XmlSize threshold as the save link, but here a lack of
					// space becomes an error message instead of a quota request.
					if( f.AvailableFreeSpace >= 2 * App.CurrentTask.XmlSize ) {
						_blockPanel.SaveUserChanges();
						App.CurrentTask.SaveXmlToIsolatedStorage( f );
					} else {
						errorMessage = string.Format( StringRes.StorageError, StringRes.IncreaseQuota );
					}
				}
			} catch( Exception ex ) {
				errorMessage = string.Format( StringRes.StorageError, ex.Message );
			}
			// The returned prompt either confirms closing after a save or embeds the reason saving
			// failed.
			if( !string.IsNullOrEmpty( errorMessage ) ) {
				return string.Format( StringRes.ClosePromptNoSave, errorMessage );
			}
			return StringRes.ClosePrompt;
		}

		private void registerOnBeforeUnload()
		{
			// Chrome fails to call onbeforeunload periodically
			// Firefox 2.0.0.6 hangs when calling onbeforeunload
			if( HtmlPage.BrowserInformation.UserAgent.IndexOf( "Chrome/" ) != -1
				|| HtmlPage.BrowserInformation.UserAgent.IndexOf( "Firefox/" ) != -1 ) {
				return;
			}

			// Registration exposes OnBeforeUnload and ShouldConfirm to script as members of the
			// plugin's Content under ScriptableObjectName.
			HtmlPage.RegisterScriptableObject( ContextVerification.ScriptableObjectName, this );
			string pluginId = HtmlPage.Plugin.Id;
			// Doubled braces are string.Format escapes for the JavaScript function body; {0} is
			// the plugin element id and {1} is the scriptable object name.
			HtmlPage.Window.Eval( string.Format( 
				@"window.onbeforeunload = function() {{
					var silverlightApp = document.getElementById('{0}');
					var result = silverlightApp.Content.{1}.OnBeforeUnload();
					if(result.length > 0)
						return result;
				}}", pluginId, ContextVerification.ScriptableObjectName ) );				
		}

		/// <summary>
		/// Read-once: returns the current flag and clears it, so a second call returns false.
		/// </summary>
		[ScriptableMember]
		public bool ShouldConfirm()
		{
			bool result = App.CurrentTask.ShouldConfirmExit;
			App.CurrentTask.ShouldConfirmExit = false;
			return result;
		}

		private void rootScroll_MouseWheel( object sender, MouseWheelEventArgs e )
		{
			// Marks wheel events handled so the outer scroll viewer does not move.
			e.Handled = true;
		}

		private void fieldScroll_MouseWheel( object sender, MouseWheelEventArgs e )
		{
            Tools.MouseWheelScrolling(fieldScroll, e);
		}

		private void linkMouseEnter( object sender, MouseEventArgs e )
		{
			// Brushes are looked up in application resources by key, and senders that are not
			// TextBlocks are ignored.
			TextBlock text = sender as TextBlock;
			if( text != null ) {
				text.Foreground = App.GetXamlBrush( "FocusedLinkBrush" );
			}
		}

		private void linkMouseLeave( object sender, MouseEventArgs e )
		{
			TextBlock text = sender as TextBlock;
			if( text != null ) {
				text.Foreground = App.GetXamlBrush( "UnfocusedLinkBrush" );
			}
		}

		private void settingsLinkClicked( object sender, MouseButtonEventArgs e )
		{
			SettingsChildWindow window = new SettingsChildWindow();
			window.Closed += new EventHandler( settingsWindowClosed );
			window.Show();
		}

		private void settingsWindowClosed( object sender, EventArgs e )
		{
			SettingsChildWindow window = (SettingsChildWindow)sender;
			// DialogResult is a nullable bool, so only an explicit true applies the new settings;
			// false or null changes nothing. The redraw then follows the same steps as
			// toggleShowColorPageImages.
			if( window.DialogResult == true ) {
				App.CurrentTask.PageImages.ShouldUseColorImages = window.ShouldUseColorImages;
				App.CurrentSettings.ShouldSaveSelectionModeForCheckmarks = window.ShouldSaveSelectionModeForCheckmarks;
				App.CurrentSettings.SelectFirstUncertainCharacter = window.SelectFirstUncertainCharacter;
				App.CurrentSettings.SelectWholeFieldText = window.SelectWholeFieldText;
				_blockPanel.Redraw();
				if( pageImageScroll.Visibility == Visibility.Visible ) {
					_pageImageViewer.ClearImageTag();
					showCurrentFieldContextRect();
				}
			}
		}
	} 
} 
