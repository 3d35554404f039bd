/*
 * Hosts the editor for one verification document. It lays out a field editor, a page-image region
 * view and an error list in a resizable grid, and turns toolbar, keyboard and button input into
 * edits, rule checks and navigation. Setting ActiveField drives most of the page: it raises the
 * changing and changed events, runs client rules on the field being left, applies a pending
 * copy-cell tool and decides which table, group and copy toolbars are shown. Edits go into one
 * UndoList, which serves undo, redo and the unsaved-changes test. Loading is staged by timers: the
 * document appears 300 ms after Loaded, focus is placed one second later, and a 500 ms timer keeps
 * the bottom buttons' enabled state current.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Browser;
using System.Windows.Threading;
using Torlatix.WelleLia.WebStations.TaskView;
using Torlatix.WelleLia.WebStations.Verification.Resources;
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.Verification {
	public partial class DocumentEditorPage : UserControl {
		//-----------------------------------------------------------------------
		// Constants
		//-----------------------------------------------------------------------
		public const int ShowDocDelayInMilliseconds = 300;
		public const int FieldViewScrollMargin = 0;
		public const int ErrorViewPanelMargin = 0;
		public const int ErrorViewMinWidth = 295;
		
		//-----------------------------------------------------------------------
		// Private members (ActiveFieldChanged)
		//-----------------------------------------------------------------------
		// Delegates that handle the ActiveFieldChanged event.
		private EventHandler<ModificationEventArgs<DocumentField>> _activeFieldChangingDelg = null;
		/// <summary>
		/// Invoked by the ActiveField setter after _activeField has been replaced; the changing
		/// delegate runs before it, and both receive the old and new field.
		/// </summary>
		private EventHandler<ModificationEventArgs<DocumentField>> _activeFieldChangedDelg = null;
		
		//-----------------------------------------------------------------------
		// Undo buffer
		//-----------------------------------------------------------------------
		private UndoList _undoableOperations = new UndoList();
						
		//-----------------------------------------------------------------------
		// Private fields
		//-----------------------------------------------------------------------
		private VerificationDocument _document;
		private DocumentField _activeField = null;
		/// <summary>
		/// Started by createUpdateTimer once the document is shown and stopped in pageUnloaded;
		/// each tick refreshes the undo, redo and confirm buttons.
		/// </summary>
		private DispatcherTimer _updateTimer = new DispatcherTimer();
		/// <summary>
		/// Set by whatever opens a suggestion popup; assigning through the SuggestPopup property
		/// hides the previous popup first.
		/// </summary>
		private SuggestPopup _suggestPopup = null;
		private PageWordsPopup pageWordsPopup = null;
		/// <summary>
		/// Target chosen by the last navigation request. 0 makes navigateFromEditor return to the
		/// thumbnail view, and a nonzero value makes promptSaveChangesAndNavigateAway check rules
		/// without asking first.
		/// </summary>
		private int _targetDocumentId = 0;
		/// <summary>
		/// Blocks checkRulesBeforeClosing from starting a second server check while one is pending;
		/// rulesCheckedBeforeClosing clears it.
		/// </summary>
		private bool _isCheckingRules = false;
		/// <summary>
		/// Set by the close-task button and cleared by the close and delete buttons; in eForm mode
		/// it decides whether leaving exports the task or cancels it.
		/// </summary>
		private bool needCloseTask = false;

		//toolbar
		private TableTools selectedTool = TableTools.None;
		/// <summary>
		/// Maps each tool, parsed from its button's integer Tag, to that button's Border, so a tool
		/// can be highlighted or cleared by value. The constructor fills it only from TableToolBar
		/// and CopyCellToolBar.
		/// </summary>
		private Dictionary<TableTools, Border> tools = new Dictionary<TableTools, Border>();

		//-----------------------------------------------------------------------
		// Construction and initialization
		//-----------------------------------------------------------------------
		public DocumentEditorPage(VerificationDocument document) {
			// Named XAML elements exist only after this call, so it has to come before any of them
			// is touched.
			InitializeComponent();
																													
			// The host page's script function is asked for the customization attribute. Only the
			// text "True", in any letter case, swaps the header for the footer; any other result,
			// null included, keeps the default.
			if(String.Equals(HtmlPage.Window.Invoke("gsGetAttribute", "enableCustomization") as string, bool.TrueString, StringComparison.OrdinalIgnoreCase)) {
				HeaderGrid.Visibility = Visibility.Collapsed;
				TORLATIXFooter.Visibility = Visibility.Visible;
			}

			// Expecting a valid document.
			Assertions.ArgumentNotNull(document != null);
			_document = document;
			// The document's number is its position in App.DocumentControls plus one. Example: a
			// match at index 2 is shown as document 3. If no control matches, the loop ends with
			// index equal to the count, so the shown number is the count plus one.
			int index = 0;
			foreach(DocumentControl control in App.DocumentControls) {
				if(control.Id == document.Information.DocumentId) {
					break;
				}
				index++;
			}
			HtmlPage.Document.SetProperty(NonLocalizedStrings.HtmlTitle, String.Format(StrRes.DocumentNameFormat, index + 1, _document.Header.TemplateName));
			DocumentNameTextBlock.Text = String.Format(StrRes.DocumentNameFormat, index + 1, _document.Header.TemplateName);
			// When no full user name is known, the login name is shown instead.
			if(String.IsNullOrEmpty(App.GeneralInformation.FullUserName)) {
				UserTextBlock.Text = App.GeneralInformation.UserLogin;
			} else {
				UserTextBlock.Text = App.GeneralInformation.FullUserName;
			}
			ProjectTextBlock.Text = App.GeneralInformation.ProjectName;

			//toolbar
			var panel = (System.Windows.Controls.StackPanel)TableToolBar.Child;
			// Every child of the panel is cast to Border. A child with a Tag must hold an integer
			// string naming a TableTools value, and a repeated value makes Dictionary.Add throw.
			foreach (var uiElement in panel.Children) {
				var button = (Border)uiElement;
				if (button.Tag != null) {
					TableTools tool = (TableTools)int.Parse((string)button.Tag);
					tools.Add(tool, button);
				}
			}
			var copyPanel = (System.Windows.Controls.StackPanel)CopyCellToolBar.Child;
			foreach (var uiElement in copyPanel.Children) {
				var button = (Border)uiElement;
				if (button.Tag != null) {
					TableTools tool = (TableTools)int.Parse((string)button.Tag);
					tools.Add(tool, button);
				}
			}

			// All table, group and copy toolbars start hidden; the ActiveField setter shows the
			// ones that fit the focused field.
			TableToolBar.Visibility = Visibility.Collapsed;
			GroupToolBar.Visibility = Visibility.Collapsed;
			TableExtraToolBar.Visibility = Visibility.Collapsed;
			CopyRowToolBar.Visibility = Visibility.Collapsed;
			CopyCellToolBar.Visibility = Visibility.Collapsed;

			// Hooking for events.
			Loaded += pageLoaded;
			Unloaded += pageUnloaded;
			SizeChanged += pageSizeChanged;
			// Removed again in pageUnloaded, so the settings object stops calling back into a page
			// that has left the tree.
			App.CurrentUserSettings.PageImageLocationChanged += layoutModeChanged;
			// Registered with handledEventsToo, so shortcuts still fire after a child control such
			// as a text box has handled the key.
			AddHandler(UserControl.KeyDownEvent, new System.Windows.Input.KeyEventHandler(keyPressed), true /*handle even if already handled*/);
			// Clicks and wheel turns are also caught when already handled, so the suggestion and
			// page-words popups close wherever the user clicks or scrolls.
			AddHandler(UserControl.MouseLeftButtonDownEvent, new MouseButtonEventHandler(mouseClickOnPage), true);
			AddHandler(UserControl.MouseWheelEvent, new MouseWheelEventHandler(mouseWheelOnPage), true);
			// The end of a splitter drag shows up as lost mouse capture, and that is when the new
			// size is saved to the user settings.
			VerticalSplitter.LostMouseCapture += verticalSplitterLostMouseCapture;
			HorizontalSplitter.LostMouseCapture += horizontalSplitterLostMouseCapture;
			POItemsSplitter.LostMouseCapture += poItemsSplitterLostMouseCapture;

			// Initializing child controls.
			FieldViewControl.Initialize(_document);
			RegionViewControl.Initialize(_document);
			ErrorViewControl.Initialize(_document);

			// The training toggle appears only for invoice templates whose settings do not switch
			// the feature off. Its background shows the header's current UseForTraining flag.
			if (_document.Template.IsInvoice && isTrainingEnabled()) {
				UseForMatchingPanel.Visibility = Visibility.Visible;
				UseForTrainingButton.Background = _document.Header.UseForTraining ? App.GetXamlBrush("FocusBorderBrush") : ColorTools.TransparentBrush;
				ToolTipService.SetToolTip(UseForMatchingPanel, StrRes.UseDocumentForTraining);
				ToolTipService.SetToolTip(UseForMatchingTipPanel, StrRes.UseDocumentForTraining);
			}
		}	//DocumentEditorPage

		/// <summary>
		/// Reads the root element of the invoice settings, finds an AdditionalFeatures child and
		/// inside it a Feature whose Id is OperatorTraining, then returns that feature's IsEnabled
		/// value. If the settings are missing or empty, or no such feature is listed, training
		/// counts as enabled.
		/// </summary>
		private bool isTrainingEnabled() {
			XDocument invoiceSettings = Document.Template.InvoiceSettings;

			if (invoiceSettings != null && invoiceSettings.Elements().Count() > 0) {
				var globalParametersNode = invoiceSettings.Elements().First();
				foreach (XElement parameter in globalParametersNode.Elements()) {
					if (parameter.Name.LocalName == "AdditionalFeatures") {
						foreach (XElement feature in parameter.Elements()) {
							// The first matching feature decides the result; any later duplicates
							// are never read.
							if (feature.Name.LocalName == "Feature" && feature.SafeKeyValue("Id") == "OperatorTraining") {
								return feature.SafeKeyBoolValue("IsEnabled");
							}
						}
					}
				}
			}

			return true;
		}

		/// <summary>
		/// The hover brush is used only while training is off, so the focus brush of the on state
		/// stays in place.
		/// </summary>
		private void trainButtonMouseEnter(object sender, MouseEventArgs e) {
			if (!_document.Header.UseForTraining) {
				UseForTrainingButton.Background = App.GetXamlBrush("HighlightBorderBrush");
			}
		}

		private void trainButtonMouseLeave(object sender, MouseEventArgs e) {
			if (!_document.Header.UseForTraining) {
				UseForTrainingButton.Background = ColorTools.TransparentBrush;
			}
		}

		/// <summary>
		/// Toggles the header flag. Turning it off applies the hover brush rather than transparent,
		/// because the pointer is still over the button.
		/// </summary>
		private void trainButtonClick(object sender, MouseButtonEventArgs e) {
			if (_document.Header.UseForTraining) {
				_document.Header.UseForTraining = false;
				UseForTrainingButton.Background = App.GetXamlBrush("HighlightBorderBrush");
			} else {
				UseForTrainingButton.Background = App.GetXamlBrush("FocusBorderBrush");
				_document.Header.UseForTraining = true;
			}			
		}

		/// <summary>
		/// Acts only while the panel is shown and the requested state differs from the current one,
		/// using IsHitTestVisible as the stored state. Disabling also clears the training flag,
		/// greys the text and icon, and shows a tip panel whose tooltip says the vendor is not
		/// specified.
		/// </summary>
		public void UpdateTrainingCheck(bool enabled) {
			if(UseForMatchingPanel.Visibility == Visibility.Visible && enabled != UseForTrainingButton.IsHitTestVisible) {
				UseForTrainingButton.IsHitTestVisible = enabled;
				UseForTrainingButtonText.Foreground = ColorTools.SolidBrushFromName(enabled ? Verification.ColorName.Black : Verification.ColorName.GreyHeader);
				UseForTrainingButtonIcon.Opacity = enabled ? 1.0 : 0.5;
				if(!enabled) {
					UseForTrainingButton.Background = ColorTools.TransparentBrush;
					_document.Header.UseForTraining = false;
				}
				UseForMatchingTipPanel.Visibility = enabled ? Visibility.Collapsed : Visibility.Visible;

				ToolTipService.SetToolTip(UseForMatchingPanel, enabled ? StrRes.UseDocumentForTraining : StrRes.VendorNotSpecified);
				ToolTipService.SetToolTip(UseForMatchingTipPanel, enabled ? StrRes.UseDocumentForTraining : StrRes.VendorNotSpecified);
			}
		}

		//-----------------------------------------------------------------------
		// Properties
		//-----------------------------------------------------------------------
		public DocumentField ActiveField {
			get {
				return _activeField;
			}
			set {
				// Assigning the field that is already active does nothing: no events fire and no
				// toolbars are recomputed. msgBoxClosed relies on this by assigning null before
				// assigning the field again.
				if(_activeField != value) {
					DocumentField oldValue = _activeField;

					// Handlers of the changing event still see the old field in _activeField,
					// because the new value is stored only afterwards.
					if(_activeFieldChangingDelg != null) {
						_activeFieldChangingDelg(this, new ModificationEventArgs<DocumentField>(oldValue, value));
					}

					_activeField = value;

					if(_activeFieldChangedDelg != null) {
						_activeFieldChangedDelg(this, new ModificationEventArgs<DocumentField>(oldValue, value));
					}

					// Client rules run for the field being left, not for the new one, and fields
					// that are DocumentTextField are skipped here.
					DocumentDataField dataField = oldValue as DocumentDataField;
					if (dataField != null && !(oldValue is DocumentTextField)) {
						CheckClientRules(dataField);
					}

					//determine if CopyCell in a table should be activated
					if (SelectedTool == TableTools.CopyCell) {
						// Copy-cell applies when the user moves from a text cell to another cell
						// in the same column of the same table. Every cell between the two rows,
						// both ends included, gets the old cell's text, symbol uncertainties and
						// verified flag. Example: leaving row 5, column 2 for row 2, column 2
						// writes rows 2 through 5.
						if (oldValue.IsCell && _activeField.IsCell 
							&& oldValue.Parent.Parent == _activeField.Parent.Parent
							&& oldValue.GetIndex() == _activeField.GetIndex()
							&& oldValue is DocumentTextField) {
							var newTextField = (DocumentTextField)oldValue;
							
							//copy the value from the old cell to the cells of the same column
							var cellIndex = _activeField.GetIndex();
							var list = new List<IUndoableOperation>();
							// The range is ordered with min and max, so moving upward or downward
							// both fill the same rows.
							var minRow = Math.Min(_activeField.Parent.GetIndex(), oldValue.Parent.GetIndex());
							var maxRow = Math.Max(_activeField.Parent.GetIndex(), oldValue.Parent.GetIndex());
							var table = _activeField.Parent.Parent;
							for (int i = minRow; i <= maxRow; i++) {
								var operation = ((DocumentTextField)table.GetDescendant(i).GetDescendant(cellIndex))
									.SetText(newTextField.Text, newTextField.SymbolUncertainties, newTextField.IsVerified, false);
								// Only non-null operations returned by SetText are kept, and they
								// are wrapped in one group so that a single undo reverts the whole
								// copy.
								if(operation != null) {
									list.Add(operation);
								}
							}
							//Register the operation in the undo buffer if there is anything to do
							if(list.Count > 0) {
								this.UndoableOperations.AddOperation(new UndoableOperationGroup(list.ToArray()));
							}
						}
						// The tool is used once: it is cleared whether or not a copy happened.
						SelectedTool = TableTools.None;
					}
					//CopyCell is available in a text cell that can be edited
					CopyCellToolBar.Visibility = _activeField != null && _activeField.IsCell && _activeField is DocumentTextField
						&& App.CanModifyDocumentData ? Visibility.Visible : Visibility.Collapsed;
					//CopyRow is available in a cell that can be edited
					CopyRowToolBar.Visibility = _activeField != null && _activeField.IsCell 
						&& App.CanModifyDocumentData ? Visibility.Visible : Visibility.Collapsed;
					//Table toolbar is available in a table cell, a table row, or a table
					var fieldIsTableIsh = _activeField != null && (_activeField.IsCell || _activeField is DocumentTableRow || _activeField is DocumentTable)
						&& App.CanModifyDocumentData && App.CanModifyDocumentLayout;
					// The table toolbar needs the right to modify both data and layout, in
					// addition to a cell, row or table being active.
					TableToolBar.Visibility = fieldIsTableIsh ? Visibility.Visible : Visibility.Collapsed;
					// Cell stacking order on the page image is refreshed whenever the table
					// toolbar may have changed visibility.
					updateTableCellZIndices();

					//Group toolbar is available in a group or an instance of a form group
					var fieldIsGroupish = !fieldIsTableIsh && _activeField != null && App.CanModifyDocumentData
						&& (isInstanceGroup(_activeField) || isInstanceGroup(_activeField.Parent) || isGroupTableCell(_activeField));
					// When data may be changed but the layout may not, a table field gets the
					// group toolbar instead of the table toolbar.
					if (_activeField != null) {
						if(_activeField.IsCell || _activeField is DocumentTableRow || _activeField is DocumentTable) {
							if(App.CanModifyDocumentData && !App.CanModifyDocumentLayout) {
								fieldIsGroupish = true;
							}
						}
					}
					GroupToolBar.Visibility = fieldIsGroupish ? Visibility.Visible : Visibility.Collapsed;
					UpdateTableExtraToolBarVisibility();

					// The PO items pane closes when the new field has a different parent than the
					// old one, or when either field is null.
					if(_activeField == null || oldValue == null || _activeField.Parent != oldValue.Parent) {
						ClosePOItems();
					}
				}
			}
		}	//ActiveField

		/// <summary>
		/// Does nothing for non-invoice templates, so the toolbar keeps the collapsed state set in
		/// the constructor. Otherwise it shows the toolbar when the active field is a row of a
		/// LineItems table that sits directly in a section, or a cell of such a row, and that row
		/// counts as matched.
		/// </summary>
		public void UpdateTableExtraToolBarVisibility() {
			if (!_document.Template.IsInvoice) return;
			
			var fieldIsTableIsh = false;
			if (_activeField != null && _activeField.Parent != null && _activeField.Parent.Parent != null
				&& App.CanModifyDocumentData && App.CanModifyDocumentLayout) {
					fieldIsTableIsh = isLineItems(_activeField.Parent) && _activeField.Parent.Parent is DocumentSection && isMatchedLineItemRow(_activeField)
						|| isLineItems(_activeField.Parent.Parent) && _activeField.Parent.Parent.Parent is DocumentSection && isMatchedLineItemRow(_activeField.Parent);
			}
			TableExtraToolBar.Visibility = fieldIsTableIsh ? Visibility.Visible : Visibility.Collapsed;
		}

		/// <summary>
		/// True for a group that is not a section, whose template type is InstanceGroup and whose
		/// instance template is not a table.
		/// </summary>
		private bool isInstanceGroup(DocumentField field) {
			if (field != null && field is DocumentGroup && !(field is DocumentSection) && field.TemplateField != null && field.TemplateField.Type == TemplateFieldType.InstanceGroup) {
				var instanceGroup = field.TemplateField as TemplateInstanceGroup;
				if (instanceGroup != null && instanceGroup.InstanceTemplateField.Type != TemplateFieldType.Table) {
					return true;
				}
			}
			return false;
		}

		/// <summary>
		/// True when the field's grandparent is such an instance group and its instance template is
		/// a group shown as a table. The field is then a cell, and its parent is one instance
		/// acting as a row.
		/// </summary>
		private bool isGroupTableCell(DocumentField field) {
			if (field != null && field.Parent != null && isInstanceGroup(field.Parent.Parent)
				&& (((TemplateInstanceGroup)field.Parent.Parent.TemplateField).InstanceTemplateField as TemplateGroup).ShowAsTable) {
				return true;
			}
			return false;
		}

		public FieldView FieldViewEditor {
			get { return FieldViewControl; }
		}

		public SuggestPopup SuggestPopup {
			get { return _suggestPopup; }
			// The previous popup is hidden before being replaced, so two suggestion popups are
			// never shown at once.
			set {
				HideSuggestPopup();
				_suggestPopup = value;
		}
		}

		public PageWordsPopup PageWordsPopup {
			get { return pageWordsPopup; }
			set { pageWordsPopup = value; }
		}

		// ActiveFieldChangingDelg
		public event EventHandler<ModificationEventArgs<DocumentField>> ActiveFieldChanging {
			// Explicit accessors keep the handlers in a private delegate, which the ActiveField
			// setter invokes directly.
			add {
				_activeFieldChangingDelg = (EventHandler<ModificationEventArgs<DocumentField>>) 
					Delegate.Combine(_activeFieldChangingDelg, value);
			}
			remove {
				_activeFieldChangingDelg = (EventHandler<ModificationEventArgs<DocumentField>>) 
					Delegate.Remove(_activeFieldChangingDelg, value);
			}
		}

		// ActiveFieldChangedDelg
		public event EventHandler<ModificationEventArgs<DocumentField>> ActiveFieldChanged {
			// Stored the same way as ActiveFieldChanging, so the setter can raise the changed
			// event after storing the new field.
			add {
				_activeFieldChangedDelg = (EventHandler<ModificationEventArgs<DocumentField>>) 
					Delegate.Combine(_activeFieldChangedDelg, value);
			}
			remove {
				_activeFieldChangedDelg = (EventHandler<ModificationEventArgs<DocumentField>>) 
					Delegate.Remove(_activeFieldChangedDelg, value);
			}
		}

		/// <summary>
		/// The same list records every edit made on this page, and undo, redo and HasUnsavedChanges
		/// all read it.
		/// </summary>
		public UndoList UndoableOperations {
			get { return _undoableOperations; }
		}

		//-----------------------------------------------------------------------
		// Own verification
		//-----------------------------------------------------------------------
		public void CheckClientRules(DocumentDataField trigger) {
			// Runs the document's own rules for the trigger field, then asks the error view
			// whether it should be shown. The layout is changed only when that answer differs from
			// the current visibility, which leaves an unchanged pane at its current size.
			_document.CheckRules(trigger);
			bool shouldBeVisible = ErrorViewControl.UpdateView();
			bool isVisible = ErrorViewControl.Visibility == Visibility.Visible;
			if(shouldBeVisible != isVisible) {
				setErrorViewVisibility(shouldBeVisible);
			}
		}

		public void UpdateActiveFieldAndDescendants() {
			FieldViewControl.UpdateActiveFieldAndDescendants();
		}

		//-----------------------------------------------------------------------
		// Document viewing code
		//-----------------------------------------------------------------------
		public VerificationDocument Document {
			get { return _document; }
		}

		/// <summary>
		/// Sets the error pane from the document's known errors, switches the bottom buttons for
		/// eForm mode, starts a one-shot timer that shows the document after
		/// ShowDocDelayInMilliseconds, requests the task comment and applies the layout.
		/// </summary>
		private void pageLoaded(object sender, RoutedEventArgs e) {
			// Apply correct layout for image and fields editors.
			setErrorViewVisibility(_document.Errors.HasErrors);

			if(App.GeneralInformation.NeedEForm) {
				ConfirmSeparator.Visibility = Visibility.Collapsed;
				ConfirmButton.Visibility = Visibility.Collapsed;
				CloseTaskButton.Visibility = Visibility.Visible;
				DeleteButton.Visibility = Visibility.Visible;
			}

			// A separate local timer is used, so showDocTimerFired can stop it and detach from it
			// through sender.
			DispatcherTimer timer = new DispatcherTimer();
			timer.Interval = TimeSpan.FromMilliseconds(ShowDocDelayInMilliseconds);
			timer.Tick += showDocTimerFired;
			timer.Start();

			showComment();

			setControlsLayout();
		}

		private void pageUnloaded(object sender, RoutedEventArgs e) {
			// Stops the polling timer so no button updates run after the page has left the tree.
			_updateTimer.Stop();
			App.CurrentUserSettings.PageImageLocationChanged -= layoutModeChanged;
		}

		private void showComment() {
			// The request is asynchronous; the comment arrives later in taskCommentReceived.
			AsyncApplicationServer server = new AsyncApplicationServer();
			server.TaskPropertiesReceived += taskCommentReceived;
			server.ExecuteGetTaskProperties(App.GeneralInformation.TaskId);
		}
		
		private void taskCommentReceived(object sender, ResultReceivedEventArgs<global::Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi.TaskExt> e) {
			// A failed request is treated like an empty comment, which hides the comment strip.
			string comment = e.IsSuccessful ? e.Result.Comment : string.Empty;
			if(string.IsNullOrEmpty(comment)) {
				CommentGrid.Visibility = Visibility.Collapsed;
			} else {
				CommentGrid.Visibility = Visibility.Visible;
				// The expand button is enabled only while the text is taller than its minimum
				// height; the SizeChanged hook keeps this in step as the text reflows.
				CommentTextBlock.SizeChanged += commentSizeChanged;
				CommentTextBlock.Text = comment;
				ShowCommentButton.IsChecked = true;
				ShowCommentButton.IsEnabled = CommentTextBlock.ActualHeight > CommentTextBlock.MinHeight;
			}
		}
		
		private void commentSizeChanged(object sender, EventArgs e) {
			ShowCommentButton.IsEnabled = CommentTextBlock.ActualHeight > CommentTextBlock.MinHeight;
		}

		// Applies page layout depending on settings.
		private void setControlsLayout() {
			// Any mode other than Bottom or Left fails the assertion. Max sizes are recomputed
			// afterwards because minimum sizes and splitter visibility have changed.
			switch(App.CurrentUserSettings.PageImageLocation) {
				case PageImageLocationMode.Bottom:
					setLayoutForImageBottomCase();
					break;

				case PageImageLocationMode.Left:
					setLayuotForImageLeftCase();
					break;

				default:
					Assertions.ArgumentValid(false);
					break;
			}


			recalcMaxWidthAndHeight();
		}

		// Sets page layout for image in bottom settings.
		private void setLayoutForImageBottomCase() {
			// In Bottom mode the fields go to cell (0,0), the errors to (0,2), and the image grid
			// fills row 2 across all three columns.
			FirstViewColumn.MinWidth = FieldViewControl.MinWidth;
			FirstViewRow.MinHeight = FieldViewControl.MinHeight;
			SecondViewRow.MinHeight = RegionViewControl.MinHeight;

			HorizontalSplitter.Visibility = Visibility.Visible;
			// A shown error pane gets the saved column width and its splitter; a hidden one gets a
			// zero-width column with no minimum.
			if(ErrorViewControl.Visibility == Visibility.Visible) {
				SecondViewColumn.MinWidth = ErrorViewControl.MinWidth;
				SecondViewColumn.Width = new GridLength(App.CurrentUserSettings.ErrorViewColumnWidth);
				VerticalSplitter.Visibility = Visibility.Visible;
			} else {
				SecondViewColumn.MinWidth = 0;
				SecondViewColumn.Width = new GridLength(0);
				VerticalSplitter.Visibility = Visibility.Collapsed;
			}

			// The image row takes its saved height, and the field row and column take the
			// remaining star space.
			SecondViewRow.Height = new GridLength(App.CurrentUserSettings.RegionViewRowHeight);
			FirstViewRow.Height = new GridLength(1, GridUnitType.Star);
			FirstViewColumn.Width = new GridLength(1, GridUnitType.Star);

			Grid.SetRowSpan(RegionViewControlGrid, 1);
			Grid.SetColumnSpan(RegionViewControlGrid, 3);

			Grid.SetColumn(HorizontalSplitter, 0);
			Grid.SetColumnSpan(HorizontalSplitter, 3);

			Grid.SetRowSpan(VerticalSplitter, 1);

			// Applying element grid rows.
			Grid.SetRow(FieldViewControl, 0);
			Grid.SetColumn(FieldViewControl, 0);
			Grid.SetRow(ErrorViewControl, 0);
			Grid.SetColumn(ErrorViewControl, 2);
			Grid.SetRow(RegionViewControlGrid, 2);
			Grid.SetColumn(RegionViewControlGrid, 0);

			// eForm mode has no page image: its row is shrunk to zero and hidden along with its
			// splitter, so the field view fills the height.
			if (App.GeneralInformation.NeedEForm) {
				SecondViewRow.MinHeight = 0;
				SecondViewRow.Height = new GridLength(0);
				RegionViewControlGrid.Visibility = Visibility.Collapsed;
				HorizontalSplitter.Visibility = Visibility.Collapsed;
			}
		}

		// Sets page layout for image in left settings.
		private void setLayuotForImageLeftCase() {
			// In Left mode the image grid spans all three rows of column 0, the fields sit at
			// (0,2) and the errors at (2,2).
			FirstViewColumn.MinWidth = RegionViewControl.MinWidth;
			SecondViewColumn.MinWidth = FieldViewControl.MinWidth;
			FirstViewRow.MinHeight = FieldViewControl.MinHeight;

			VerticalSplitter.Visibility = Visibility.Visible;

			// A shown error pane gets the saved row height and the horizontal splitter; a hidden
			// one gets a zero-height row.
			if(ErrorViewControl.Visibility == Visibility.Visible) {
				SecondViewRow.MinHeight = ErrorViewControl.MinHeight;
				SecondViewRow.Height = new GridLength(App.CurrentUserSettings.ErrorViewRowHeight);
				HorizontalSplitter.Visibility = Visibility.Visible;
			} else {
				SecondViewRow.MinHeight = 0;
				SecondViewRow.Height = new GridLength(0);
				HorizontalSplitter.Visibility = Visibility.Collapsed;
			}

			// The image column keeps its saved width, and the field column takes the rest as star
			// space.
			FirstViewColumn.Width = new GridLength(App.CurrentUserSettings.RegionViewColumnWidth);
			SecondViewColumn.Width = new GridLength(1, GridUnitType.Star);
			FirstViewRow.Height = new GridLength(1, GridUnitType.Star);

			Grid.SetRowSpan(RegionViewControlGrid, 3);
			Grid.SetColumnSpan(RegionViewControlGrid, 1);

			Grid.SetColumn(HorizontalSplitter, 2);
			Grid.SetColumnSpan(HorizontalSplitter, 1);

			Grid.SetRowSpan(VerticalSplitter, 3);

			// Applying element grid rows.
			Grid.SetRow(FieldViewControl, 0);
			Grid.SetColumn(FieldViewControl, 2);
			Grid.SetRow(ErrorViewControl, 2);
			Grid.SetColumn(ErrorViewControl, 2);
			Grid.SetRow(RegionViewControlGrid, 0);
			Grid.SetColumn(RegionViewControlGrid, 0);

			// eForm mode collapses the image column and the vertical splitter, so the fields fill
			// the width.
			if (App.GeneralInformation.NeedEForm) {
				FirstViewColumn.MinWidth = 0;
				FirstViewColumn.Width = new GridLength(0);
				RegionViewControlGrid.Visibility = Visibility.Collapsed;
				VerticalSplitter.Visibility = Visibility.Collapsed;
			}
		}

		/// <summary>
		/// The menu is anchored at the horizontal middle of the button's bottom edge, in
		/// coordinates of the current page.
		/// </summary>
		private void layoutButtonClicked(object sender, RoutedEventArgs e) {
			Popup layoutMenuPopup = new Popup();
			layoutMenuPopup.Child = new EditorViewMenu(RegionViewControl);

			GeneralTransform buttonPosition = LayoutButton.TransformToVisual(App.ControlTreeRoot.CurrentPage);
			App.ControlTreeRoot.ShowPopupMenu(layoutMenuPopup,
				new Point(buttonPosition.Transform(new Point(0, 0)).X + LayoutButton.ActualWidth / 2,
					buttonPosition.Transform(new Point(0, 0)).Y + LayoutButton.ActualHeight),
				PopupPlacement.RightTop, false);
		}

		// Changes page layout when image location mode changed.
		private void layoutModeChanged(object sender, EventArgs e) {
			setControlsLayout();
		}

		// Recalculates maximal widths and heights for columns and rows after every
		// visibility change or initialization or resizing.
		private void recalcMaxWidthAndHeight() {
			// There are four cases when you should change visibility for Error column or Row,
			// examples are provided for that cases. Given variables are different for that cases.
			//   1. Error column     2. Error column     3. Error row        4. Error row
			//      visible              hidden              visible             hidden

			double errorColumnWidth = ((VerticalSplitter.Visibility == Visibility.Visible) ? VerticalSplitter.Width : 0);														// 1         2         0          0
			// A splitter's thickness counts only while it is shown; a collapsed splitter takes no
			// space.
			double errorRowHeight = ((HorizontalSplitter.Visibility == Visibility.Visible) ? HorizontalSplitter.Height : 0);															// 0         0         1          0

			// Recalculating row maximum height.
			FirstViewRow.MaxHeight = Math.Max(FirstViewRow.MinHeight, ViewGrid.ActualHeight - SecondViewRow.MinHeight - errorRowHeight);				// change    change    not change not change
			// A track may grow until the other track is at its minimum, after the splitter is
			// subtracted, but never below its own minimum. Example: a grid 800 high, another row
			// with minimum 200 and a splitter of 5 give 595; if that were below this row's
			// minimum, the minimum would win.
			SecondViewRow.MaxHeight = Math.Max(SecondViewRow.MinHeight, ViewGrid.ActualHeight - FirstViewRow.MinHeight - errorRowHeight);				// change    change    change     not change

			// Recalculating column maximum width.
			FirstViewColumn.MaxWidth = Math.Max(FirstViewColumn.MinWidth, ViewGrid.ActualWidth - SecondViewColumn.MinWidth - errorColumnWidth);			// change    not change change     not change
			// Columns follow the same rule, using the vertical splitter's width.
			SecondViewColumn.MaxWidth = Math.Max(SecondViewColumn.MinWidth, ViewGrid.ActualWidth - FirstViewColumn.MinWidth - errorColumnWidth);		// change    change    change     not change
		}

		private void pageSizeChanged(object sender, RoutedEventArgs e) {
			// ActualWidth and ActualHeight change with the page, so the max limits are recomputed
			// from them.
			recalcMaxWidthAndHeight();
		}

		// Saves new ErrorView height when it was changed. 
		private void horizontalSplitterLostMouseCapture(object sender, RoutedEventArgs e) {
			// The horizontal splitter resizes the second row, which holds the image in Bottom mode
			// and the errors in Left mode, so the matching setting is saved. Nothing is saved when
			// the height equals the stored value.
			switch(App.CurrentUserSettings.PageImageLocation) {
				case PageImageLocationMode.Bottom:
					if(SecondViewRow.ActualHeight != App.CurrentUserSettings.RegionViewRowHeight) {
						saveRegionViewRowHeight();
					}
					break;

				case PageImageLocationMode.Left:
					if(SecondViewRow.ActualHeight != App.CurrentUserSettings.ErrorViewRowHeight) {
						saveErrorViewRowHeight();
					}
					break;
			}
		}

		// Saves RegionViewRowHeight.
		private void saveRegionViewRowHeight() {
			// The height is truncated to whole pixels, and a height below the view's minimum is
			// not stored, so the setting never goes below what the control can show.
			int realHeight = (int)SecondViewRow.ActualHeight;
			if(realHeight >= RegionViewControl.MinHeight) {
				App.CurrentUserSettings.RegionViewRowHeight = realHeight;
			}
		}

		// Saves ErrorViewRowHeight.
		private void saveErrorViewRowHeight() {
			// Same rule as for the image row, checked against the error view's minimum height.
			int realHeight = (int)SecondViewRow.ActualHeight;
			if(realHeight >= ErrorViewControl.MinHeight) {
				App.CurrentUserSettings.ErrorViewRowHeight = realHeight;
			}
		}

		// Saves new ErrorView width when it was changed.
		private void verticalSplitterLostMouseCapture(object sender, RoutedEventArgs e) {
			// The vertical splitter resizes the error column in Bottom mode and the image column
			// in Left mode.
			switch(App.CurrentUserSettings.PageImageLocation) {
				case PageImageLocationMode.Bottom:
					if(SecondViewColumn.ActualWidth != App.CurrentUserSettings.ErrorViewColumnWidth) {
						saveErrorViewColumnWidth();
					}
					break;

				case PageImageLocationMode.Left:
					if(FirstViewColumn.ActualWidth != App.CurrentUserSettings.RegionViewColumnWidth) {
						saveRegionViewColumnWidth();
					}
					break;
			}
		}

		// Saves ErrorViewColumnWidth.
		private void saveErrorViewColumnWidth() {
			// Truncated to whole pixels; widths below the error view's minimum are not saved.
			int realWidth = (int)SecondViewColumn.ActualWidth;
			if(realWidth >= ErrorViewControl.MinWidth) {
				App.CurrentUserSettings.ErrorViewColumnWidth = realWidth;
			}
		}

		// Saves RegionViewColumnWidth.
		private void saveRegionViewColumnWidth() {
			// Truncated to whole pixels; widths below the region view's minimum are not saved.
			int realWidth = (int)FirstViewColumn.ActualWidth;
			if(realWidth >= RegionViewControl.MinWidth) {
				App.CurrentUserSettings.RegionViewColumnWidth = realWidth;
			}
		}

		private void poItemsSplitterLostMouseCapture(object sender, RoutedEventArgs e) {
			// The PO items row height is stored as it is, with no minimum check.
			var height = (int)PoItemsRow.ActualHeight;
			App.CurrentUserSettings.POItemsRowHeight = height;
		}

		/// <summary>
		/// The error pane sits in the second column in Bottom mode and in the second row in Left
		/// mode. Showing it restores the saved size and its splitter; hiding it collapses the track
		/// to zero. Max sizes are recomputed because the minimums changed.
		/// </summary>
		private void setErrorViewVisibility(bool isVisible) {
			switch(App.CurrentUserSettings.PageImageLocation) {
				case PageImageLocationMode.Bottom:
					if(isVisible) {
						ErrorViewControl.Visibility = Visibility.Visible;
						VerticalSplitter.Visibility = Visibility.Visible;

						SecondViewColumn.MinWidth = ErrorViewControl.MinWidth;
						SecondViewColumn.Width = new GridLength(App.CurrentUserSettings.ErrorViewColumnWidth);

					} else {
						ErrorViewControl.Visibility = Visibility.Collapsed;
						VerticalSplitter.Visibility = Visibility.Collapsed;

						SecondViewColumn.MinWidth = 0;
						SecondViewColumn.Width = new GridLength(0);
					}
					break;

				case PageImageLocationMode.Left:
					if(isVisible) {
						ErrorViewControl.Visibility = Visibility.Visible;
						HorizontalSplitter.Visibility = Visibility.Visible;
						SecondViewRow.MinHeight = ErrorViewControl.MinHeight;
						SecondViewRow.Height = new GridLength(App.CurrentUserSettings.ErrorViewRowHeight);
					} else {
						ErrorViewControl.Visibility = Visibility.Collapsed;
						HorizontalSplitter.Visibility = Visibility.Collapsed;
						SecondViewRow.MinHeight = 0;
						SecondViewRow.Height = new GridLength(0);
					}
					break;

				default:
					Assertions.ArgumentValid(false);
					break;
			}

			recalcMaxWidthAndHeight();
		}

		// Shows the document after delay after page loaded.
		private void showDocTimerFired(object sender, EventArgs e) {
			// The one-shot timer is stopped and detached, so the document is shown only once.
			DispatcherTimer timer = sender as DispatcherTimer;
			if(timer != null) {
				timer.Stop();
				timer.Tick -= showDocTimerFired;
			}	//if(timer != null)

			showDocument();
		}

		// Shows the document on the page.
		private void showDocument() {
			// Field controls and rule controls are built first; only after that can the error view
			// tell whether it has anything to show.
			FieldViewControl.AddFieldControlsToGrid();
			ErrorViewControl.CreateRuleControls();

			bool isVisible = ErrorViewControl.UpdateView();
			setErrorViewVisibility(isVisible);

			// The polling timer starts only now, when the controls it reads exist.
			createUpdateTimer();

			// Focus first or last field after 1 second when document is shown.
			DispatcherTimer timer = new DispatcherTimer();
			// Focus is set a second later, on a fresh one-shot timer.
			timer.Interval = TimeSpan.FromMilliseconds(1000);
			timer.Tick += focusTimerFired;
			timer.Start();
		}

		// Called after 1 second delay when document is shown.
		private void focusTimerFired(object sender, EventArgs e) {
			// Any exception is logged and not allowed to leave the dispatcher tick.
			try {
				// Return scroll position to top left corner.
				FieldViewControl.FieldViewScroll.ScrollToVerticalOffset(0);
				// The field view scrolls back to its top-left corner before focus is placed.
				FieldViewControl.FieldViewScroll.ScrollToHorizontalOffset(0);
	
				// Stop the timer.
				DispatcherTimer timer = sender as DispatcherTimer;
				if(timer != null) {
					timer.Stop();
					timer.Tick -= focusTimerFired;
				}
				
				// The navigation, error and check buttons are enabled here, after the first focus
				// has been set.
				focusFirstOrLastField();
				// Enable all buttons at bottom of editor.
				PreviousDocumentButton.IsEnabled = (App.DocumentControls.Count > 1 && CanGoToNextDocument);
				NextDocumentButton.IsEnabled = (App.DocumentControls.Count > 1 && CanGoToNextDocument);
				PrevErrorButton.IsEnabled = true;
				NextErrorButton.IsEnabled = true;
				CheckRulesButton.IsEnabled = true;
				updateEditorButtonsIsEnabled();
			} catch(Exception exception) {
				ApplicationLogger.WriteExceptionToLog(exception);
			}
		}	//focusTimerFired()

		// Focus first or last field.
		private void focusFirstOrLastField() {
			// FocusFirstField prefers a field path saved in App.InitialFocusFieldIDs, such as the
			// one a rule check stores, and clears it after one use so later opens do not reuse it.
			// If the list is empty or the field is not found, the first data field is taken.
			switch(App.InitialFocusMode) {
				case OpenDocumentMode.FocusFirstField:
					// Get specific field to focus from application.
					if(App.InitialFocusFieldIDs.Count > 0) {
						ActiveField = DocumentFieldSearcher.FindFieldByIDs(_document.Root, App.InitialFocusFieldIDs);
						App.InitialFocusFieldIDs.Clear();
					}

					// If no specific field to focus or it not found, find first data field.
					if(ActiveField == null) {
						ActiveField = DocumentFieldSearcher.FindNextDataField(_document.Root);
					}
					break;

				case OpenDocumentMode.FocusFirstError:
					ActiveField = DocumentFieldSearcher.FindNextUncertainField(_document.Root);
					break;

				case OpenDocumentMode.FocusLastField:
					ActiveField = DocumentFieldSearcher.FindLastDataField(_document.Root);
					break;

				case OpenDocumentMode.FocusLastError:
					ActiveField = DocumentFieldSearcher.FindLastUncertainField(_document.Root);
					break;

				default:
					Assertions.OperationValid(false);
					break;
			} 

			// When nothing can be focused, the region view still shows a page: the first page for
			// the two "first" modes, the last page otherwise.
			if(ActiveField == null) {
				if(App.InitialFocusMode == OpenDocumentMode.FocusFirstField || App.InitialFocusMode == OpenDocumentMode.FocusFirstError) {
					RegionViewControl.MakeFirstPageActive();
				} else {
					RegionViewControl.MakeLastPageActive();
				}
			}
		}

		// Updates appearance of buttons at bottom.
		private void updateEditorButtonsIsEnabled() {
			// Undo is also offered when text is typed but not yet saved. Confirm needs data-edit
			// rights and a data field active in the app's current editor.
			UndoButton.IsEnabled = _undoableOperations.CanUndo || FieldViewControl.HasUnsavedTextInput;
			RedoButton.IsEnabled = _undoableOperations.CanRedo;
			ConfirmButton.IsEnabled = App.CanModifyDocumentData && App.DocumentEditor != null && App.DocumentEditor.ActiveField is DocumentDataField;
		}

		// Moves to the previous uncertain field.
		private void prevErrorButtonClicked(object sender, RoutedEventArgs e) {
			// Without an active field there is no place to start from, so nothing happens.
			// Otherwise focus moves to the previous uncertain field; when none is left and
			// navigation is allowed, the previous document opens at its last error.
			if(ActiveField == null) {
				return;
			}

			DocumentField nextField = DocumentFieldSearcher.FindPreviousUncertainField(ActiveField);
			if(nextField != null) {
				ActiveField = nextField;
				return;
			}

			if(CanGoToPreviousDocument) {
				GoToPreviousDocument(OpenDocumentMode.FocusLastError);
			}
		}

		// Moves to the next uncertain field.
		private void nextErrorButtonClicked(object sender, RoutedEventArgs e) {
			// Mirrors the previous-error handler: the next uncertain field, or else the next
			// document opened at its first error.
			if(ActiveField == null) {
				return;
			}

			DocumentField nextField = DocumentFieldSearcher.FindNextUncertainField(ActiveField);
			if(nextField != null) {
				ActiveField = nextField;
				return;
			}

			if(CanGoToNextDocument) {
				GoToNextDocument(OpenDocumentMode.FocusFirstError);
			}
		}

		// Called when check rules button pressed.
		private void checkRulesButtonClicked(object sender, RoutedEventArgs e) {
			// The focused field's edit is committed first, so the server checks the current value.
			FieldViewControl.SaveChangesForFocusedField();

			// Mark focused field.
			App.InitialFocusFieldIDs.Clear();
			if(ActiveField != null) {
				// The loop stops before the root, since only fields that have a parent are added,
				// and Insert(0) keeps the list ordered from the root side down. Example: for a
				// cell in a table row inside a section, the list holds the ids of the section,
				// table, row and cell.
				for(DocumentField field = ActiveField; field.Parent != null; field = field.Parent) {
					App.InitialFocusFieldIDs.Insert(0, field.Id);
				}
			}

			// The third argument is false here and true in checkRulesBeforeClosing; only the
			// closing check subscribes to BeforeExit.
			ServerRuleChecker ruleChecker = new ServerRuleChecker(_document, RegionViewControl, false);
			ruleChecker.CheckRules();
		}
		
		private void createUpdateTimer() {
			// Polling every 500 ms keeps the button states current without hooking into each
			// change.
			_updateTimer.Interval = TimeSpan.FromMilliseconds(500);
			_updateTimer.Tick += updateTimerFired;
			_updateTimer.Start();
		}

		private void updateTimerFired(object sender, EventArgs e) {
			try {
				updateEditorButtonsIsEnabled();
			} catch(Exception exception) {
				ApplicationLogger.WriteExceptionToLog(exception);
			}
		}

		// Undo text editing.
		private void undoButtonClicked(object sender, RoutedEventArgs e) {
			// Text still pending in the editor is saved first; then the last recorded operation,
			// if there is one, is undone.
			if(FieldViewControl.HasUnsavedTextInput) {
				FieldViewControl.SaveUnsavedTextInput();
			}
		
			if(_undoableOperations.CanUndo) { 
				_undoableOperations.Undo();
			}
		}

		// Redo text editing.
		private void redoButtonClicked(object sender, RoutedEventArgs e) {
			if(_undoableOperations.CanRedo) {
				_undoableOperations.Redo();
			}
		}

		// Called after confirmButton pressed.
		private void confirmButtonClicked(object sender, RoutedEventArgs e) {
			// The field view does the confirming for the focused field.
			FieldViewControl.ConfirmFocusedField();
		}

		// Called after saveButton pressed.
		private void saveButtonClicked(object sender, RoutedEventArgs e) {
			// Saving commits the focused field and runs the same non-closing server rule check as
			// the check-rules button; no separate save request is made here.
			FieldViewControl.SaveChangesForFocusedField();
			ServerRuleChecker ruleChecker = new ServerRuleChecker(_document, RegionViewControl, false);
			ruleChecker.CheckRules();
		}

		//-----------------------------------------------------------------------
		// Code for navigating within a batch
		//-----------------------------------------------------------------------
		public bool CanGoToPreviousDocument {
			get {
				// Moving between documents is unavailable in eForm mode.
				return !App.GeneralInformation.NeedEForm;
			}
		}

		public bool CanGoToNextDocument {
			get {
				return !App.GeneralInformation.NeedEForm;
			}
		}

		public void GoToPreviousDocument(OpenDocumentMode openMode) {
			// Callers must check CanGoToPreviousDocument first; the assertion enforces that.
			Assertions.OperationValid(CanGoToPreviousDocument);
			// The false argument asks for the document before the current one, and true asks for
			// the one after it.
			promptSaveChangesAndNavigateAway(App.FindAdjacentDocumentId(_document.Information.DocumentId, false), openMode);
		}

		public void GoToNextDocument(OpenDocumentMode openMode) {
			Assertions.OperationValid(CanGoToNextDocument);
			promptSaveChangesAndNavigateAway(App.FindAdjacentDocumentId(_document.Information.DocumentId, true), openMode);
		}

		public void GoToFirstField() {
			ActiveField = DocumentFieldSearcher.FindNextDataField(_document.Root);
		}

		public bool HasUnsavedChanges() {
			// The same test as the undo button: recorded operations, or text typed but not yet
			// saved.
			return _undoableOperations.CanUndo || FieldViewControl.HasUnsavedTextInput;
		}

		//-----------------------------------------------------------------------
		// Navigation
		//-----------------------------------------------------------------------
		private void promptSaveChangesAndNavigateAway(int targetDocumentId, OpenDocumentMode openMode) {
			// The target and the focus mode are kept in shared state, because navigateFromEditor
			// reads them later, possibly after dialogs and server calls have returned.
			_targetDocumentId = targetDocumentId;
			App.InitialFocusMode = openMode;
			
			// With no changes, closing an eForm task asks for confirmation with a message that
			// depends on errors, and everything else leaves at once. With changes, moving to
			// errors or to another document checks rules without asking, and closing asks Yes, No
			// or Cancel.
			if(!_undoableOperations.CanUndo && !FieldViewControl.HasUnsavedTextInput) {
				// If there are no changes, navigate away; eForm asks for confirmation when closing the task.
				// Server rules are not checked for eForm
				if(App.GeneralInformation.NeedEForm && needCloseTask) {
					YesNoWindow promptWindow = new YesNoWindow(Document.Errors.HasErrors || Document.AssemblingErrors.HasKeyFieldMismatch
						? StrRes.HasErrorsBeforeFormCompleted
						: StrRes.PromptBeforeFormCompleted, DialogButton.Yes);
					promptWindow.Closed += promptFormCompleted;
					promptWindow.Show();
				} else {
					navigateFromEditor();
				}
			} else if(openMode == OpenDocumentMode.FocusFirstError || openMode == OpenDocumentMode.FocusLastError || _targetDocumentId != 0) {
				checkRulesBeforeClosing();
			} else {
				// User wants to close verification form or log off, ask whether 
				// to save changes (and save before closing) or not to save changes.
				YesNoCancelWindow promptWindow = new YesNoCancelWindow(StrRes.PromptCloseDocument, DialogButton.Yes);
				promptWindow.Closed += promptCloseDocumentClosed;
				promptWindow.Show();
			}
		}	//promptSaveChangesAndNavigateAway()

		// Called when prompt to complete the form was closed.
		private void promptFormCompleted(object sender, EventArgs e) {
			// Only Yes leaves; any other answer keeps the editor open.
			YesNoWindow promptWindow = (YesNoWindow)sender;
			if(promptWindow.UserChoice == DialogButton.Yes) {
				navigateFromEditor();
			}
		}	//promptFormCompleted()
				
		// Checks rules before closing.
		private void checkRulesBeforeClosing() {
			// The focused field is committed even when a check is already running; the flag then
			// stops a second ServerRuleChecker from starting.
			FieldViewControl.SaveChangesForFocusedField();
						
			if(_isCheckingRules) {
				// Do nothing if code is being called sequentially.
				return;
			}
			
			_isCheckingRules = true;
			ApplicationLogger.WriteMessageToLog("Checking rules for document " + _document.Information.DocumentId);
			
			// The closing check reports through BeforeExit, which leads to
			// rulesCheckedBeforeClosing.
			ServerRuleChecker ruleChecker = new ServerRuleChecker(_document, RegionViewControl, true);
			ruleChecker.BeforeExit += rulesCheckedBeforeClosing;
			ruleChecker.CheckRules();
		}	// checkRulesBeforeClosing()

		// Called when prompt save changes dialog closed.
		private void promptCloseDocumentClosed(object sender, EventArgs e) {
			// Yes saves through the rule check. No discards the edits: the field view is unloaded,
			// the document is rebuilt from its InitialXml and put back into its document control,
			// and the page leaves with justNavigate set, skipping the training save. Cancel does
			// nothing.
			YesNoCancelWindow promptWindow = (YesNoCancelWindow)sender;

			if(promptWindow.UserChoice == DialogButton.Yes) {
				// Check rules and then navigate from editor.
				// INFO: rulesCheckedBeforeClosing() will be called.
				checkRulesBeforeClosing();			
			} else if(promptWindow.UserChoice == DialogButton.No) {
				FieldViewControl.Unload();
				int index = App.FindDocumentIndex(_document.Information.DocumentId);
				DocumentXmlParser docParser = new DocumentXmlParser(_document.InitialXml);
				VerificationDocument copyDocument = new VerificationDocument(_document.Information, _document.Template, 
					docParser, _document.InitialXml);
				App.DocumentControls[index].DocumentXml = copyDocument;
				navigateFromEditor(true);
			}			
		}	//promptCloseDocumentClosed()
		
		// Navigates from document editor.
		private void navigateFromEditor(bool justNavigate = false) {
			// Unless justNavigate is set, a changed training flag is saved first.
			// documentSavedBeforeClosing calls back with justNavigate true once the save succeeds,
			// so this check does not repeat.
			if (!justNavigate && _document.Header.UseForTraining != _document.Header.InitUseForTraining) {
				saveDocumentBeforeClosing();
				return;
			}

			App.HideWaitingWindow();
			RegionViewControl.ClearCurrentPageBitmap();

			// eForm mode exports the task when closing it and cancels it otherwise. Outside eForm,
			// target 0 returns to the thumbnails, the two field modes open the target directly,
			// and the two error modes search for the next document that needs verification.
			if(App.GeneralInformation.NeedEForm) {
				if(needCloseTask) {
					App.LastThumbnailPage.Presenter.ExportTask();
				} else {
					AsyncApplicationServer server = new AsyncApplicationServer();
					server.TaskCanceled += taskCanceled;
					server.ExecuteCancelTask();
				}
			} else if(_targetDocumentId == 0) {
				App.ShowThumbnailViewAfterErrorCheck();
			} else if(App.InitialFocusMode == OpenDocumentMode.FocusFirstField || App.InitialFocusMode == OpenDocumentMode.FocusLastField) {
				App.OpenDocumentEditor(_targetDocumentId);
			} else {
				openAdjacentVerificationItem();
			}
		}

		private void taskCanceled(object sender, RequestCompletedEventArgs e) {
			// On failure the editor stays open and reports the error.
			if(!e.IsSuccessful) {
				ApplicationLogger.WriteExceptionToLog(e.Error);
				App.HideWaitingWindow();
				InformationChildWindow errorWindow = new InformationChildWindow(StrRes.ClosingTaskFailed);
				errorWindow.Show();
				return;
			}

			// The browser's close confirmation is turned off before navigating, so leaving the
			// page does not prompt.
			App.ShouldConfirmCloseBrowser = false;
			HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(NonLocalizedStrings.EFormTaskPage)));
		}

		private void openAdjacentVerificationItem() {
			// Find adjacent document in forward or backward direction.
			int docId = _document.Information.DocumentId;
			int docIndex = App.FindDocumentIndex(docId);
			// Walks forward for FocusFirstError and backward otherwise, wrapping around the list,
			// until it reaches the current index again.
			int step = App.InitialFocusMode == OpenDocumentMode.FocusFirstError ? 1 : -1;
			// At an edge the index is set one step outside the list, so the loop's increment lands
			// on the first or last item. Example with 4 documents, current 2, stepping forward: 3,
			// then 4 becomes -1 and steps to 0, then 1, then 2 ends the search.
			for(int candidateIndex = docIndex + step; candidateIndex != docIndex; candidateIndex += step) {
				if(candidateIndex >= App.DocumentControls.Count) {
					candidateIndex = -1;
					continue;
				} else if(candidateIndex < 0) {
					candidateIndex = App.DocumentControls.Count;
					continue;
				}

				DocumentControl candidate = App.DocumentControls[candidateIndex];
				// A candidate must be loaded, processed, in need of verification and allowed to
				// open in the editor.
				if(candidate.DocumentXml != null && !candidate.DocumentXml.IsUnprocessed && candidate.DocumentXml.DocumentXmlNeedsVerification && !candidate.DocumentXml.IsDocumentEditorForbidden) {
					App.OpenDocumentEditor(candidate.Id);
					return;
				}
			}
			
			// No adjacent unverified document found -> return to thumbnail view.
			App.ShowThumbnailViewAfterErrorCheck();
		}

		// Called when rules was checked before closing or logoff.
		private void rulesCheckedBeforeClosing(object sender, EventArgs e) {
			// The flag is cleared first, so a new check can start. If the server round trip
			// failed, the editor leaves anyway.
			ServerRuleChecker serverRuleChecker = (ServerRuleChecker)sender;
			
			_isCheckingRules = false;
			if(serverRuleChecker.IsRuleCheckFailed) {
				// round trip to server failed
				App.HideWaitingWindow();
				navigateFromEditor();
			} else if(serverRuleChecker.Document.Errors.HasErrors || serverRuleChecker.Document.AssemblingErrors.HasKeyFieldMismatch) {
				App.HideWaitingWindow();
				YesNoWindow promptWindow = new YesNoWindow(StrRes.HasErrorsBeforeClosing, DialogButton.Yes);
				promptWindow.Closed += promptClosedHasErrors;
				_document = serverRuleChecker.Document;
				promptWindow.Show();
			} else {
				// no errors at all, close document
				App.HideWaitingWindow();
				navigateFromEditor();
			}
		}	// rulesCheckedBeforeClosing()

		// Called when after prompt to save document (if rule checking failed) closed.
		private void promptClosedRuleCheckFailed(object sender, EventArgs e) {
			// A Yes answer saves the document, and after a successful save the editor is left.
			YesNoWindow promptWindow = (YesNoWindow)sender;
			if(promptWindow.UserChoice == DialogButton.Yes) {
				saveDocumentBeforeClosing();
			}
		}	//promptClosedRuleCheckFailed()

		// Called when after prompt to save document (if there are errors in document) closed.
		private void promptClosedHasErrors(object sender, EventArgs e) {
			// Yes leaves despite the errors; any other answer reopens the checked document in the
			// editor.
			YesNoWindow promptWindow = (YesNoWindow)sender;
			if(promptWindow.UserChoice == DialogButton.Yes) {
				navigateFromEditor();
			} else {
				App.ShowDocumentAfterRuleCheck(false, _document, null, false);
			}
		}	// promptClosedHasErrors()

		/// <summary>
		/// Serializes the document held in the app's document control and sends it with the
		/// session, project, batch, document id and version; the result arrives in
		/// documentSavedBeforeClosing. An exception while building the request hides the waiting
		/// window and reports the failure.
		/// </summary>
		private void saveDocumentBeforeClosing() {
			try {
				App.ShowWaitingWindow(StrRes.SavingChanges);

				int index = App.FindDocumentIndex(_document.Information.DocumentId);
				DocumentXmlSaver docSaver = new DocumentXmlSaver(App.DocumentControls[index].DocumentXml);
				XDocument docXml = docSaver.SaveDocumentToXml();
				FileServiceRequestArguments args = FileServiceRequestArguments.CreateForSaveDocument(
					new Uri(_document.Information.ApplicationServerUrl), _document.Information.SessionId,
					_document.Information.ProjectId, _document.Information.BatchId,
					_document.Information.DocumentId, _document.Information.DocumentVersion, docXml, -1);
				FileServiceRequest request = new FileServiceRequest(args);
				request.DocumentSaved += documentSavedBeforeClosing;
				request.DoRequest();
			} catch {
				// Processing error occured.
				App.HideWaitingWindow();
				InformationChildWindow infoWindow = new InformationChildWindow(StrRes.SaveChangesFailed);
				infoWindow.Show();
			}
		}	// saveDocumentBeforeClosing()

		// Called after server request to save changes made in document.
		private void documentSavedBeforeClosing(object sender, RequestCompletedEventArgs e) {
			// On success the initial flag is updated to match, so navigateFromEditor no longer
			// sees a pending change. On failure the toggle goes back to its saved value and the
			// button is repainted to match.
			if(e.IsSuccessful) {
				_document.Header.InitUseForTraining = _document.Header.UseForTraining;
				navigateFromEditor(true);
			} else {
				App.HideWaitingWindow();
				_document.Header.UseForTraining = _document.Header.InitUseForTraining;
				UseForTrainingButton.Background = _document.Header.UseForTraining ? App.GetXamlBrush("FocusBorderBrush") : ColorTools.TransparentBrush;
				ApplicationLogger.WriteExceptionToLog(e.Error);
				InformationChildWindow infoWindow = new InformationChildWindow(StrRes.SaveChangesFailed);
				infoWindow.Show();
			}
		}

		//-----------------------------------------------------------------------
		// Work with editor buttons
		//-----------------------------------------------------------------------
		// Called when close task button pressed.
		private void closeTaskButtonClicked(object sender, RoutedEventArgs e) {
			// Target 0 with FocusFirstField means leaving the editor, and needCloseTask makes
			// eForm mode export the task.
			needCloseTask = true;
			promptSaveChangesAndNavigateAway(0, OpenDocumentMode.FocusFirstField);
		}
		
		// Called when delete batch button pressed.
		private void deleteButtonClicked(object sender, RoutedEventArgs e) {
			// Cleared so that, in eForm mode, a later close cancels the task instead of exporting
			// it.
			needCloseTask = false;
			YesNoWindow promptWindow = new YesNoWindow(StrRes.PromptDeleteForm, DialogButton.Yes);
			promptWindow.Closed += promptDeleteBatchClosed;
			promptWindow.Show();
		}
		
		// Called when prompt to delete batch closed.
		private void promptDeleteBatchClosed(object sender, EventArgs e) {
			YesNoWindow promptWindow = (YesNoWindow)sender;
			// The batch is deleted on the server only after Yes; the result arrives in
			// batchDeleted.
			if(promptWindow.UserChoice == DialogButton.Yes) {
				AsyncApplicationServer server = new AsyncApplicationServer();
				server.BatchDeleted += batchDeleted;
				server.ExecuteDeleteBatch();
			}
		}	// promptDeleteBatchClosed()

		// Called when batch deleted.
		private void batchDeleted(object sender, RequestCompletedEventArgs e) {
			// The destination depends on eForm mode, on the current role value and on whether the
			// user should return to the documents view.
			App.ShouldConfirmCloseBrowser = false;
			if(App.GeneralInformation.NeedEForm) {
				HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(NonLocalizedStrings.EFormTaskPage)));
			} else if(App.GeneralInformation.CurrentRole == 13) {
				HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(NonLocalizedStrings.GetTaskPage)));
			} else {	//Employee or Administartor
				HtmlPage.Window.Navigate(new Uri(App.GetPageUrl(App.GeneralInformation.ShouldReturnToDocView ? NonLocalizedStrings.DocumentsPage : NonLocalizedStrings.QueueListPage)));
			}
		}	//batchDeleted()

		// Called when close button pressed.
		private void closeButtonClicked(object sender, RoutedEventArgs e) {
			needCloseTask = false;
			promptSaveChangesAndNavigateAway(0, OpenDocumentMode.FocusFirstField);
		}

		// Called when previous document button pressed.
		private void previousDocumentClicked(object sender, RoutedEventArgs e) {
			GoToPreviousDocument(OpenDocumentMode.FocusFirstField);
		}

		// Called when next document button pressed.
		private void nextDocumentClicked(object sender, RoutedEventArgs e) {
			GoToNextDocument(OpenDocumentMode.FocusFirstField);
		}

		// Navigates to the project selection page.
		private void navigateToSelectProject() {
			App.ShouldConfirmCloseBrowser = false;
			// Each case opens a different selection page, picked by eForm mode and the current
			// role value.
			if(App.GeneralInformation.NeedEForm) {
				HtmlPage.Window.Navigate(new Uri(App.GetPageUrl("SelectProjectAndTemplate.aspx?noRedirect=true")));
			} else if(App.GeneralInformation.CurrentRole == 13) {
				HtmlPage.Window.Navigate(new Uri(App.GetPageUrl("SelectProjectPage.aspx")));
			} else {
				HtmlPage.Window.Navigate(new Uri(App.GetPageUrl("SelectProjectAndRole.aspx?noRedirect=true")));
			}
		}

		// Called when prompt to leave for project selection closed.
		private void promptNavigateToSelectProjectClosed(object sender, EventArgs e) {
			YesNoWindow promptWindow = (YesNoWindow)sender;
			if(promptWindow.UserChoice == DialogButton.Yes) {
				// Leaving without saving: the field view is unloaded and every recorded operation
				// is undone, which puts the in-memory document back in its loaded state before
				// navigation.
				FieldViewControl.Unload();
				while(_undoableOperations.CanUndo) {
					_undoableOperations.Undo();
				}
				navigateToSelectProject();
			}
		}

		// Called when session closed on server.
		private void sessionClosed(object sender, RequestCompletedEventArgs e) {
			App.ShouldConfirmCloseBrowser = false;
			// The login page gets the EForm query flag only in eForm mode.
			HtmlPage.Window.Navigate(new Uri(App.XapFullPath + "Login.aspx" + (App.GeneralInformation.NeedEForm ? "?EForm=true" : "")));
		}

		// Closes session and navigates to login page.
		private void endSessionAndNavigateToLogin() {
			AsyncApplicationServer server = new AsyncApplicationServer();
			server.SessionClosed += sessionClosed;
			// The login page opens in sessionClosed, after the server has closed the session.
			server.ExecuteCloseSession();
		}

		// Called when prompt to log off closed.
		private void promptLogOffClosed(object sender, EventArgs e) {
			YesNoWindow promptWindow = (YesNoWindow)sender;
			if(promptWindow.UserChoice == DialogButton.Yes) {
				// Same discard steps as leaving for project selection, followed by ending the
				// session.
				FieldViewControl.Unload();
				while(_undoableOperations.CanUndo) {
					_undoableOperations.Undo();
				}
				endSessionAndNavigateToLogin();
			}
		}

		// Asks user before leaving with unsaved changes, otherwise leaves at once.
		private void promptNavigateAwayWithoutSaving(EventHandler promptClosed, Action navigateAway) {
			// The default button is No, and the caller's handler decides what Yes does; with
			// nothing unsaved, navigateAway runs at once.
			if(HasUnsavedChanges()) {
				YesNoWindow promptWindow = new YesNoWindow(StrRes.PromptClose, DialogButton.No);
				promptWindow.Closed += promptClosed;
				promptWindow.Show();
				return;
			}

			navigateAway();
		}

		// Called when select project link clicked.
		private void selectProjectClicked(object sender, RoutedEventArgs e) {
			promptNavigateAwayWithoutSaving(promptNavigateToSelectProjectClosed, navigateToSelectProject);
		}

		// Called when log off link clicked.
		private void logOffClicked(object sender, RoutedEventArgs e) {
			promptNavigateAwayWithoutSaving(promptLogOffClosed, endSessionAndNavigateToLogin);
		}

		// Handles editor keyboard shortcuts.
		private void keyPressed(object sender, KeyEventArgs e) {
			// Shortcuts are ignored while the waiting window is shown.
			if(App.IsWaitingWindowShowing()) {
				return;
			}

			switch(e.Key) {
				case Key.PageUp:
					// Ctrl+PageUp opens the previous document at its last field, and Ctrl+PageDown
					// opens the next one at its first field. Both follow the buttons' enabled
					// state, so they stay blocked until the first focus has been set.
					if(Keyboard.Modifiers == ModifierKeys.Control && PreviousDocumentButton.IsEnabled) {
						GoToPreviousDocument(OpenDocumentMode.FocusLastField);
					}
					break;

				case Key.PageDown:
					if(Keyboard.Modifiers == ModifierKeys.Control && NextDocumentButton.IsEnabled) {
						GoToNextDocument(OpenDocumentMode.FocusFirstField);
					}
					break;

				case Key.End:
					if(Keyboard.Modifiers == ModifierKeys.Control) {
						closeButtonClicked(this, null);
					}
					break;

				// Ctrl+Shift with either the 8 key or the keypad multiply key expands or collapses
				// the comment, but only when there is more text to show.
				case Key.D8:
				case Key.Multiply:
					if(Keyboard.Modifiers == (ModifierKeys.Control | ModifierKeys.Shift) && ShowCommentButton.IsEnabled) {
						ShowCommentButton.IsChecked = !ShowCommentButton.IsChecked;
					}
					break;

				case Key.C:
					// Ctrl+Shift+C switches colour for the current page, unless the settings
					// already show every page in colour.
					if(Keyboard.Modifiers == (ModifierKeys.Control | ModifierKeys.Shift) && RegionViewControl.CurrentPageBorder != null
						&& !App.CurrentUserSettings.AlwaysShowColorPageImages) {
						showColorPage();
					}
					break;

				case Key.Q:
					if(Keyboard.Modifiers == (ModifierKeys.Control | ModifierKeys.Alt)) {
						showLogSettings();
					}
					break;

				case Key.U:
					// Ctrl+U behaves like the close-task button, and Ctrl+End like the close
					// button.
					if(Keyboard.Modifiers == ModifierKeys.Control) {
						closeTaskButtonClicked(this, null);
					}
					break;

				case Key.Y:
					// Ctrl+Y and Ctrl+Z reach the undo list through App.DocumentEditor rather than
					// through this page's own field.
					if(Keyboard.Modifiers == ModifierKeys.Control && App.DocumentEditor.UndoableOperations.CanRedo) {
						App.DocumentEditor.UndoableOperations.Redo();
					}
					break;

				case Key.Z:
					if(Keyboard.Modifiers == ModifierKeys.Control && App.DocumentEditor.UndoableOperations.CanUndo) {
						App.DocumentEditor.UndoableOperations.Undo();
					}
					break;

				case Key.Add:
					if(Keyboard.Modifiers == ModifierKeys.Control) {
						App.CurrentUserSettings.DocumentEditorChangeImageZoomByKeyboard(true);
					}
					break;

				case Key.Subtract:
					if(Keyboard.Modifiers == ModifierKeys.Control) {
						App.CurrentUserSettings.DocumentEditorChangeImageZoomByKeyboard(false);
					}
					break;

				case Key.F6:
					if(Keyboard.Modifiers == ModifierKeys.Control) {
						checkRulesButtonClicked(this, null);
					}
					break;

				case Key.F8:
					// Shift+F8 goes to the previous error; F8 with any other modifier goes to the
					// next one.
					if(Keyboard.Modifiers == ModifierKeys.Shift) {
						prevErrorButtonClicked(this, null);
					} else {
						nextErrorButtonClicked(this, null);
					}
					break;
			}
		}

		// Shows log settings window.
		private static void showLogSettings() {
			LogChildWindow logWindow = new LogChildWindow();
			logWindow.Show();
		}

		// Toggles color display of the current page image.
		private void showColorPage() {
			// Toggles the colour flag stored for this page id and reloads the image so the change
			// shows.
			int pageId = RegionViewControl.CurrentPageBorder.PageId;
			bool showInColor = App.PageImages.GetShowInColorForPage(pageId);
			App.PageImages.SetShowInColorForPage(pageId, !showInColor);
			RegionViewControl.ReloadPage();
		}

		public void HideSuggestPopup() {
			// Safe to call when no popup has been assigned yet.
			if(_suggestPopup != null) {
				_suggestPopup.Hide();
			}
		}

		public void HidePageWordsPopup() {
			if(pageWordsPopup != null) {
				pageWordsPopup.Hide();
			}
		}	//HidePageWordsPopup		

		// Called when mouse clicked on page.
		private void mouseClickOnPage(object sender, MouseButtonEventArgs e) {
			HideSuggestPopup();
			HidePageWordsPopup();
		}

		// Called when mouse wheel scrolled on page.
		private void mouseWheelOnPage(object sender, MouseWheelEventArgs e) {
			HideSuggestPopup();
			HidePageWordsPopup();
		}

		// Called when mouse enters settings icon.
		private void settingsButtonMouseEnter(object sender, MouseEventArgs e) {
			SettingsButton.Background = App.GetXamlBrush("SettingsButtonBrush");
		}

		// Called when mouse leaves settings icon.
		private void settingsButtonMouseLeave(object sender, MouseEventArgs e) {
			SettingsButton.Background = ColorTools.TransparentBrush;
		}

		// Called when settings icon clicked.
		private void settingsButtonClicked(object sender, RoutedEventArgs e) {
			GeneralTransform buttonPosition = SettingsButton.TransformToVisual(
				App.ControlTreeRoot.CurrentPage);
			App.ControlTreeRoot.ShowMainMenu(new Point(buttonPosition.Transform(new Point(0, 0)).X + SettingsButton.ActualWidth, 
				buttonPosition.Transform(new Point(0, 0)).Y + SettingsButton.ActualHeight));
		}	//settingsButtonClicked()

		// Called when show comment button checked.
		private void showCommentButtonChecked(object sender, RoutedEventArgs e) {
			// Expanded, the comment may take up to a quarter of the root grid's height without
			// trimming; collapsed, it is capped at 30 with word ellipsis.
			CommentTextBlock.MaxHeight = RootGrid.ActualHeight / 4;
			CommentTextBlock.TextTrimming = TextTrimming.None;
		}

		// Called when show comment button unchecked.
		private void showCommentButtonUnchecked(object sender, RoutedEventArgs e) {
			CommentTextBlock.MaxHeight = 30;
			CommentTextBlock.TextTrimming = TextTrimming.WordEllipsis;
		}

		// Called when options editor icon clicked.
		private void optionsButtonClicked(object sender, RoutedEventArgs e) {
			Popup confidenceMenuPopup = new Popup();
			confidenceMenuPopup.Child = new EditorOptionsMenu();

			GeneralTransform buttonPosition = OptionsButton.TransformToVisual(App.ControlTreeRoot.CurrentPage);
			App.ControlTreeRoot.ShowPopupMenu(confidenceMenuPopup, new Point(buttonPosition.Transform(new Point(0, 0)).X + OptionsButton.ActualWidth,
				buttonPosition.Transform(new Point(0, 0)).Y + OptionsButton.ActualHeight), PopupPlacement.RightTop, false);
		}	//optionsButtonClicked()

		private void toolButtonsMouseEnter(object sender, MouseEventArgs e) {
			var button = (Border)sender;
			TableTools tool = (TableTools)int.Parse((string)button.Tag);
			// The selected tool keeps its focus brush while the pointer passes over it.
			if (tool != selectedTool) {
				button.Background = App.GetXamlBrush("HighlightBorderBrush");
			}
		}

		private void toolButtonsMouseLeave(object sender, MouseEventArgs e) {
			var button = (Border)sender;
			TableTools tool = (TableTools)int.Parse((string)button.Tag);
			if (tool != selectedTool) {
				button.Background = ColorTools.TransparentBrush;
			}
		}

		/// <summary>
		/// Where the new instance goes depends on the active field: in a group shown as a table,
		/// after the active cell's row; on the instance group itself, at index 0; on an instance,
		/// right after it. Example: an active instance at index 2 gives index 3. The addition is
		/// recorded for undo, then the new instance, or its first cell in table form, becomes
		/// active.
		/// </summary>
		private void addGroupInstance() {
			DocumentGroup containingGroup = null;
			int index = -1;
			bool inTableCell = isGroupTableCell(_activeField);

			if (inTableCell) {
				containingGroup = (DocumentGroup)_activeField.Parent.Parent;
				index = _activeField.Parent.GetIndex() + 1;
			} else if (isInstanceGroup(_activeField)) {
				containingGroup = (DocumentGroup)_activeField;
				index = 0;
			} else {
				containingGroup = (DocumentGroup)_activeField.Parent;
				index = _activeField.GetIndex() + 1;
			}
			
			var newInstance = containingGroup.AddInstance(index, null);
			this.UndoableOperations.AddOperation(new AddGroupInstanceOperation(containingGroup, newInstance, index));

			if (inTableCell) {
				ActiveField = newInstance.GetDescendant(0);
			} else {
				ActiveField = newInstance;
			}
		}

		/// <summary>
		/// What to delete and where focus goes are decided before removing, because the active
		/// field has to move off the instances that are about to disappear.
		/// </summary>
		private void deleteGroupInstance() {
			var fields = new List<DocumentField>();
			var indices = new List<int>();
			DocumentField newActiveField = null;

			DocumentGroup containingGroup = null;
			int index = -1;
			int column = -1;

			if (isGroupTableCell(_activeField)) {
				containingGroup = (DocumentGroup)_activeField.Parent.Parent;
				column = _activeField.GetIndex();
				index = _activeField.Parent.GetIndex();
				fields.Add(_activeField.Parent);
				indices.Add(index);
			} else if (isInstanceGroup(_activeField)) {
				// On the instance group itself every instance is deleted and index stays -1, so
				// focus falls back to the group.
				containingGroup = (DocumentGroup)_activeField;
				if (!_activeField.HasDescendants)
					//there are no instances to delete
					return;
				var row = 0;
				foreach (var field in _activeField.Descendants) {
					fields.Add(field);
					indices.Add(row);
					row++;
				}
			} else {
				containingGroup = (DocumentGroup)_activeField.Parent;
				index = _activeField.GetIndex();
				fields.Add(_activeField);
				indices.Add(index);
			}

			// Focus goes to the next instance, else the previous one, else the group. Example:
			// with three instances, deleting index 2 moves focus to index 1.
			if (index != -1 && index < containingGroup.Descendants.Count - 1) {
				newActiveField = containingGroup.GetDescendant(index + 1);
			} else if (index > 0) {
				newActiveField = containingGroup.GetDescendant(index - 1);
			} else {
				newActiveField = containingGroup;
			}

			// In a group shown as a table, focus stays in the same column of the neighbouring row.
			if (newActiveField != containingGroup && column >= 0) {
				newActiveField = newActiveField.GetDescendant(column);
			}

			ActiveField = newActiveField;

			// Instances are removed from the highest index down, so the lower indices still point
			// at the right items. Example: indices 0, 1 and 2 are removed in the order 2, 1, 0.
			for (int i = indices.Count - 1; i >= 0; i--) {
				containingGroup.RemoveInstance(indices[i]);
			}

			// Recorded after removal, holding the removed fields and their original indices.
			this.UndoableOperations.AddOperation(new DeleteGroupInstancesOperation(containingGroup, fields.ToArray(), indices.ToArray()));
		}

		private void addTableRow(bool copyCells) {
			DocumentTable table = null;
			int index = -1;

			// On a table the new row goes first; on a row or a cell it goes right after that row.
			if (_activeField is DocumentTable) {
				table = (DocumentTable)_activeField;
				index = 0;
			} else if (_activeField is DocumentTableRow) {
				table = (DocumentTable)_activeField.Parent;
				index = _activeField.GetIndex() + 1;
			} else {
				table = (DocumentTable)_activeField.Parent.Parent;
				index = _activeField.Parent.GetIndex() + 1;
			}

			// copyCells is passed only when the new row is not at index 0. The first cell of the
			// new row becomes active.
			var newRow = table.CreateRow(null, index, -1, copyCells && index > 0);
			UndoableOperations.AddOperation(new AddTableRowsOperation(table, null, new DocumentField[] { newRow }, new int[] { index }));
			ActiveField = newRow.GetDescendant(0);
		}

		private void copyCellToAllRows() {

			// Text comes from the editor control when it is a TextFieldControl, so text typed but
			// not yet saved is copied as well; otherwise it comes from the field. Every row's cell
			// at the same index receives it, the source cell included, and the changes form one
			// undo step.
			if (_activeField.IsCell && _activeField is DocumentTextField) {
				var control = (DocumentTextField)_activeField;
				var text = control.Text;
				var uncertainties = control.SymbolUncertainties;
				var editorControl = App.DocumentEditor.FieldViewEditor.GetControlForField(_activeField);
				if (editorControl != null && editorControl is TextFieldControl) {
					((TextFieldControl)editorControl).ValueTextBox.GetText(out text, out uncertainties);
				}
				var cellIndex = _activeField.GetIndex();
				var list = new List<IUndoableOperation>();
				foreach (var field in _activeField.Parent.Parent.Descendants) {
					var operation = ((DocumentTextField)field.GetDescendant(cellIndex)).SetText(text, uncertainties, control.IsVerified, false);
					if(operation != null) {
						list.Add(operation);
					}
				}
				//Register the operation in the undo buffer if there is anything to do
				if(list.Count > 0) {
					UndoableOperations.AddOperation(new UndoableOperationGroup(list.ToArray()));
				}
			}
		}

		private void deleteTableRow() {
			var fields = new List<DocumentField>();
			var indices = new List<int>();
			DocumentField newActiveField = null;

			DocumentTable table = null;

			// On a table, every row is deleted and focus stays on the table.
			if (_activeField is DocumentTable) {
				table = (DocumentTable)_activeField;
				newActiveField = table;
				if (!_activeField.HasDescendants)
					//there are no rows to delete
					return;
				var row = 0;
				foreach (var field in _activeField.Descendants) {
					fields.Add(field);
					indices.Add(row);
					row++;
				}
			} else if (_activeField is DocumentTableRow) {
				table = (DocumentTable)_activeField.Parent;
				var row = _activeField.GetIndex();
				fields.Add(_activeField);
				indices.Add(row);
				// Focus moves to the next row, else the previous one, else the table. When a cell
				// was active, the same column is kept.
				if (row < table.Descendants.Count - 1) {
					newActiveField = table.GetDescendant(row + 1);
				} else if (row > 0) {
					newActiveField = table.GetDescendant(row - 1);
				} else {
					newActiveField = table;
				}
			} else {
				table = (DocumentTable)_activeField.Parent.Parent;
				var column = _activeField.GetIndex();
				var row = _activeField.Parent.GetIndex();
				fields.Add(_activeField.Parent);
				indices.Add(row);
				if (row < table.Descendants.Count - 1) {
					newActiveField = table.GetDescendant(row + 1).GetDescendant(column);
				} else if (row > 0) {
					newActiveField = table.GetDescendant(row - 1).GetDescendant(column);
				} else {
					newActiveField = table;
				}
			}

			// The table region is captured before focus moves; after removal its control
			// coordinates are refreshed from the field.
			var rectangleInfo = RegionViewControl.ActiveRegion as TableBorder;
			ActiveField = newActiveField;
			// Rows are removed from the highest index down, so the lower indices stay valid.
			for (int i = indices.Count - 1; i >= 0; i--) {
				table.RemoveRow(indices[i]);
			}
			UndoableOperations.AddOperation(new DeleteTableRowsOperation(table, rectangleInfo, fields.ToArray(), indices.ToArray()));
			if (rectangleInfo != null) rectangleInfo.UpdateControlCoordinatesFromDocumentField();
		}

		private bool isLineItems(DocumentField field) {
			// A LineItems field is recognized only by its exact name.
			return field.Name == "LineItems";
		}

		/// <summary>
		/// A row counts as matched when it has a table block id and a non-negative row number, or
		/// when any of its direct children has a matched region. A field that is not a row is
		/// judged only by its children.
		/// </summary>
		private bool isMatchedLineItemRow(DocumentField field) {
			if (field is DocumentTableRow) {
				var row = field as DocumentTableRow;
				if (!string.IsNullOrEmpty(row.TableBlockId) && row.RowNumber >= 0) {
					return true;
				}
			}

			foreach (var descendant in field.Descendants) {
				if (descendant.Regions.Any(region => region.IsMatched)) {
					return true;
				}
			}

			return false;
		}

		/// <summary>
		/// Searches the groups under the line items' grandparent for BU or Vendor, and returns the
		/// first Country field in them that has no filled value, or null.
		/// </summary>
		private DocumentField findEmptyCountryField(DocumentField lineItem) {
			Assertions.ArgumentValid(lineItem != null);
			var page = lineItem.Parent.Parent;
			foreach(var group in page.Descendants) {
				if (group.Name == "BU" || group.Name == "Vendor") {
					foreach (var field in group.Descendants) {
						if (field.Name == "Country" && !field.HasFilledValue()) {
							return field;
						}
					}
				}
			}
			return null;
		}

		private void msgBoxClosed(object sender, EventArgs e) {
			// Going through null makes the setter run in full again for the same field, raising
			// the change events and recomputing the toolbars.
			var field = ActiveField;
			ActiveField = null;
			ActiveField = field;
		}
		
		private void toolButtonsClick(object sender, MouseButtonEventArgs e) {
			var button = (Border)sender;
			TableTools tool = (TableTools)int.Parse((string)button.Tag);
			// The two row tools find the LineItems field at the active field, its parent or its
			// grandparent, commit edits and store the focus path, then run the extrapolator over
			// the line items.
			if (tool == TableTools.ExtrapolateRows || tool == TableTools.ReanalyzeRows) {
				Assertions.ArgumentValid(ActiveField != null);
				var lineItems = isLineItems(ActiveField) ? ActiveField : isLineItems(ActiveField.Parent) ? ActiveField.Parent : ActiveField.Parent.Parent;
				Assertions.ArgumentValid(isLineItems(lineItems));
				FieldViewControl.SaveChangesForFocusedField();

				// Mark focused field.
				App.InitialFocusFieldIDs.Clear();
				for (DocumentField field = ActiveField; field.Parent != null; field = field.Parent) {
					App.InitialFocusFieldIDs.Insert(0, field.Id);
				}

				if (_document.Template.IsInvoice) {
					// For invoices an empty country field blocks the run: it gets focus and a
					// message is shown instead.
					var emptyCountryField = findEmptyCountryField(lineItems);
					if (emptyCountryField != null) {
						ActiveField = emptyCountryField;
						InformationChildWindow errorWindow = new InformationChildWindow(StrRes.DBSaveErrorCountryEmpty);
						errorWindow.Closed += msgBoxClosed;
						errorWindow.Show();
						return;
					}
				}

				// The extrapolator gets the line items' index, plus true for reanalysis and false
				// for extrapolation.
				var update = new TableRowsExtrapolator(_document, RegionViewControl, lineItems.GetIndex(),
					tool == TableTools.ReanalyzeRows);
				update.Process();
				return;
			}

			// AddInstance and DeleteInstance act on table rows when the active field is a cell, a
			// row or a table, and on group instances otherwise. They and the tools after them are
			// momentary: they act at once and do not change the selection.
			if(tool == TableTools.AddInstance) {
				button.Background = App.GetXamlBrush("FocusBorderBrush");
				if (_activeField.IsCell || _activeField is DocumentTableRow || _activeField is DocumentTable) {
					addTableRow(false);
				} else {
					addGroupInstance();
				}
				return;
			} else if(tool == TableTools.DeleteInstance) {
				button.Background = App.GetXamlBrush("FocusBorderBrush");
				if (_activeField.IsCell || _activeField is DocumentTableRow || _activeField is DocumentTable) {
					deleteTableRow();
				} else {
					deleteGroupInstance();
				}
				return;
			} else if (tool == TableTools.AddRow || tool == TableTools.CopyRow) {
				button.Background = App.GetXamlBrush("FocusBorderBrush");
				addTableRow(tool == TableTools.CopyRow);
				return;
			} else if (tool == TableTools.DeleteRow) {
				button.Background = App.GetXamlBrush("FocusBorderBrush");
				deleteTableRow();
				return;
			} else if(tool == TableTools.CopyCellCol) {
				button.Background = App.GetXamlBrush("FocusBorderBrush");
				copyCellToAllRows();
				return;
			} 

			// The remaining tools are toggles. Clicking the selected tool clears it; clicking
			// another one clears the old highlight and selects the new tool.
			if (tool == selectedTool) {
				selectedTool = TableTools.None;
				button.Background = App.GetXamlBrush("HighlightBorderBrush");
			} else {
				if (selectedTool != TableTools.None) {
					tools[selectedTool].Background = ColorTools.TransparentBrush;
				}
				button.Background = App.GetXamlBrush("FocusBorderBrush");
				selectedTool = tool;
			}
			// Cell stacking order is refreshed after every change of the selected tool.
			updateTableCellZIndices();
		}

		private void toolButtonUp(object sender, MouseButtonEventArgs e) {
			//reset color of momentary buttons when releasing the mouse button
			var button = (Border)sender;
			TableTools tool = (TableTools)int.Parse((string)button.Tag);
			// Momentary buttons get the hover brush back when the mouse button is released,
			// because the pointer is still over them.
			if (tool == TableTools.AddRow || tool == TableTools.CopyRow || tool == TableTools.DeleteRow || tool == TableTools.CopyCellCol
				|| tool == TableTools.AddInstance || tool == TableTools.DeleteInstance) 
			{
				button.Background = App.GetXamlBrush("HighlightBorderBrush");
			}
		}

		private void updateTableCellZIndices() {
			// Only table regions on the current page are updated, and nothing happens when no page
			// is shown.
			updateChildTableCellZIndices(RegionViewControl.CurrentPageBorder);
		}

		private void updateChildTableCellZIndices(IRegionBorder parent) {
			if(parent == null) {
				return;
			}

			// Only direct child regions of the page are visited.
			foreach(IRegionBorder child in parent.ChildBorders) {
				if(child is TableBorder) {
					((TableBorder)child).UpdateCellZIndices();
				}
			}
		}

		private void poCloseButtonClicked(object sender, RoutedEventArgs e) {
			ClosePOItems();
		}

		public void OpenPOItems() {
			POItemsTitle.Visibility = Visibility.Visible;
			// Opens the PO items pane at the saved row height, with its splitter so the user can
			// resize it.
			PoItemsRow.Height = new GridLength(App.CurrentUserSettings.POItemsRowHeight);
			POItemsGrid.Visibility = Visibility.Visible;
			POItemsSplitter.Visibility = Visibility.Visible;
		}

		public void ClosePOItems() {
			// The title is cleared and the row collapsed to zero, so a reopened pane starts empty.
			POItemsTitleText.Text = "";
			POItemsTitle.Visibility = Visibility.Collapsed;
			POItemsGrid.Visibility = Visibility.Collapsed;
			PoItemsRow.Height = new GridLength(0);
			POItemsSplitter.Visibility = Visibility.Collapsed;
		}

		public TableTools SelectedTool {
			get {
				// Reads as None while the table toolbar is hidden, even if a tool is still stored.
				return TableToolBar.Visibility == Visibility.Visible ? selectedTool : TableTools.None;
			}
			set {
				// Setting a tool simulates a click on its button, so the toggle logic and
				// highlighting apply. Setting None clears the stored tool's highlight and
				// refreshes the cell stacking order.
				if (value != selectedTool) {
					if(value != TableTools.None) {
						toolButtonsClick(tools[value], null);
					} else {
						tools[selectedTool].Background = ColorTools.TransparentBrush;
						selectedTool = TableTools.None;
						updateTableCellZIndices();
					}
				}
			}
		}
	}
}
