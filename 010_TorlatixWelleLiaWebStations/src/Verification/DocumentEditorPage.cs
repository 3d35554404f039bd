using System;
using System.ComponentModel;
using System.Windows;
using System.Windows.Browser;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Threading;
using Torlatix.WelleLia.WebStations.TaskView;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using System.Xml.Linq;
using System.Collections.Generic;
using System.Linq;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Represents the Document Editor page.
	/// </summary>
	public partial class DocumentEditorPage : UserControl
	{
	/// <summary>
	/// A time in milliseconds to wait before showing the document
	/// after constructing the Document Editor.
	/// </summary>
	public const int ShowDocDelayInMilliseconds = 300;
	
	public const int FieldViewScrollMargin = 0;
	public const int ErrorViewPanelMargin = 0;
	public const int ErrorViewMinWidth = 295;

	// Undo operations performed on the current page
	private UndoList _undoableOperations = new UndoList();
	
	private DispatcherTimer _updateTimer = new DispatcherTimer();
	
	// Raised before and after the active field changes
	public event EventHandler<ModificationEventArgs<DocumentField>> ActiveFieldChanging, ActiveFieldChanged;
	
	// The document being edited
	private VerificationDocument _document; // @Nullable
	
	// The active data field
	private DocumentField _activeField; // @Nullable
	
	// Client-side suggest popup that shows, for example, the list of valid values for a field
	private SuggestPopup _suggestPopup; // @Nullable
	
	private TableTools selectedTool = TableTools.None;
	private Dictionary<TableTools, Border> tools = new Dictionary<TableTools, Border>();

	private PageWordsPopup pageWordsPopup; // @Nullable

	// The ID of the document to move to (if Back/Next button in pressed in the Document Editor)
	private int _targetDocumentId; // Used for a callback method
	
	// Set to true when rules are checked before closing the Document Editor to avoid repeated rule check
	private bool _isCheckingRules;
	
	/// <summary>
	/// Initializes a new instance of the <see cref="DocumentEditorPage" /> class.
	/// </summary>
	public DocumentEditorPage(VerificationDocument document)
	{
		InitializeComponent();

		// Hide native elements
		if (bool.TrueString.Equals((string)HtmlPage.Window.Invoke("gsGetAttribute", "enableCustomization"), StringComparison.OrdinalIgnoreCase))
		{
			HeaderGrid.Visibility = Visibility.Collapsed;
			TORLATIXFooter.Visibility = Visibility.Visible;
		}

		Assertions.ArgumentNotNull(document != null);
		_document = document;

		int index = 0;

		// This finds the document's zero-based position in the list, which is shown one-based in
		// the title. When the id is not found, the index ends up equal to the list count.
		foreach (DocumentControl documentControl in App.DocumentControls)
		{
			if (documentControl.Id == document.Information.DocumentId)
				break;
			index++;
		}

		HtmlPage.Document.SetProperty(NonLocalizedStrings.HtmlTitle, String.Format(StrRes.DocumentNameFormat, index + 1, _document.Header.TemplateName));
		
		DocumentNameTextBlock.Text = String.Format(StrRes.DocumentNameFormat, index + 1, _document.Header.TemplateName);
		
		if (String.IsNullOrEmpty(App.GeneralInformation.FullUserName))
			UserTextBlock.Text = App.GeneralInformation.UserLogin;
		else
			UserTextBlock.Text = App.GeneralInformation.FullUserName;
		
		ProjectTextBlock.Text = App.GeneralInformation.ProjectName;

		// Collect the tools
		StackPanel panel = (StackPanel)TableToolBar.Child;
		foreach (UIElement child in panel.Children)
		{
			Border childBorder = (Border)child;
			if (childBorder.Tag != null)
			{
				// Each tool button's Tag holds the TableTools value as an integer string. Untagged
				// children are skipped.
				TableTools childTool = (TableTools)int.Parse((string)childBorder.Tag);
				tools.Add(childTool, childBorder);
			}
		}

		// Collect the cell tools
		StackPanel cellPanel = (StackPanel)CopyCellToolBar.Child;
		foreach (UIElement child in cellPanel.Children)
		{
			Border childBorder = (Border)child;
			if (childBorder.Tag != null)
			{
				TableTools childTool = (TableTools)int.Parse((string)childBorder.Tag);
				tools.Add(childTool, childBorder);
			}
		}

		// Hide the toolbars
		TableToolBar.Visibility = GroupToolBar.Visibility = TableExtraToolBar.Visibility = CopyRowToolBar.Visibility = CopyCellToolBar.Visibility = Visibility.Collapsed;
		
		this.Loaded += new RoutedEventHandler(pageLoaded);
		this.Unloaded += new RoutedEventHandler(pageUnloaded);
		this.SizeChanged += new SizeChangedEventHandler(pageSizeChanged);
		
		App.CurrentUserSettings.PageImageLocationChanged += new EventHandler(layoutModeChanged);
		
		// These handlers are registered with handledEventsToo set to true. They still run when a
		// child control has already handled the key or mouse event, so shortcuts and popup hiding
		// always work.
		this.AddHandler(KeyDownEvent, new KeyEventHandler(keyPressed), true);
		this.AddHandler(MouseLeftButtonDownEvent, new MouseButtonEventHandler(mouseClickOnPage), true);
		this.AddHandler(MouseWheelEvent, new MouseWheelEventHandler(mouseWheelOnPage), true);
		VerticalSplitter.LostMouseCapture += new MouseEventHandler(verticalSplitterLostMouseCapture);
		HorizontalSplitter.LostMouseCapture += new MouseEventHandler(horizontalSplitterLostMouseCapture);
		POItemsSplitter.LostMouseCapture += new MouseEventHandler(poItemsSplitterLostMouseCapture);
		
		FieldViewControl.Initialize(_document);
		RegionViewControl.Initialize(_document);
		ErrorViewControl.Initialize(_document);

		// "Use for training" button		
		if (_document.Template.IsInvoice && isTrainingEnabled())
		{
			UseForMatchingPanel.Visibility = Visibility.Visible;

			UseForTrainingButton.Background = _document.Header.UseForTraining ?
				App.GetXamlBrush("FocusBorderBrush") : ColorTools.TransparentBrush;
			ToolTipService.SetToolTip(UseForMatchingPanel, StrRes.UseDocumentForTraining);
			ToolTipService.SetToolTip(UseForMatchingTipPanel, StrRes.UseDocumentForTraining);
		}
	}

	private bool isTrainingEnabled()
	{
		// Only the first child of the invoice settings is examined. When no OperatorTraining
		// feature is found, training counts as enabled.
		var invTraining = Document.Template.InvoiceSettings;
		if (invTraining != null && invTraining.Elements().Count() > 0)
		{
			var trainingEl = invTraining.Elements().First();
            foreach (var trainingItem in trainingEl.Elements())
			{
				if (trainingItem.Name.LocalName == "AdditionalFeatures")
				{
					foreach (var addFeatures in trainingItem.Elements())
					{
						if (addFeatures.Name.LocalName == "Feature" && addFeatures.SafeKeyValue("Id") == "OperatorTraining")
						{
							return addFeatures.SafeKeyBoolValue("IsEnabled");
						}
					}
				}
			}
		}
		return true;
	}

	private void trainButtonMouseEnter(object sender, MouseEventArgs e)
	{
		if (!_document.Header.UseForTraining)
			UseForTrainingButton.Background = App.GetXamlBrush("HighlightBorderBrush");
	}

	private void trainButtonMouseLeave(object sender, MouseEventArgs e)
	{
		if (!_document.Header.UseForTraining)
			UseForTrainingButton.Background = ColorTools.TransparentBrush;
	}

	private void trainButtonClick(object sender, MouseButtonEventArgs e)
	{
		if (_document.Header.UseForTraining)
		{
			this._document.Header.UseForTraining = false;
			UseForTrainingButton.Background = App.GetXamlBrush("HighlightBorderBrush");
		}
		else
		{
			UseForTrainingButton.Background = App.GetXamlBrush("FocusBorderBrush");
			this._document.Header.UseForTraining = true;
		}
	}

	public void UpdateTrainingCheck(bool enabled)
	{
		// This acts only when the panel is visible and the enabled state actually changes.
		// Disabling training also clears the document's flag.
		if (UseForMatchingPanel.Visibility == Visibility.Visible && enabled != UseForTrainingButton.IsHitTestVisible)
		{
			UseForTrainingButton.IsHitTestVisible = enabled;
			UseForTrainingButtonText.Foreground = ColorTools.SolidBrushFromName(enabled ? ColorName.DefaultForeground : ColorName.DisabledForeground);
			UseForTrainingButtonIcon.Opacity = enabled ? 1.0 : 0.5;
			if (!enabled)
			{
				UseForTrainingButton.Background = ColorTools.TransparentBrush;
				this._document.Header.UseForTraining = false;
			}
			UseForMatchingTipPanel.Visibility = enabled ? Visibility.Collapsed : Visibility.Visible;
			ToolTipService.SetToolTip(this.UseForMatchingPanel, enabled ? StrRes.UseDocumentForTraining : StrRes.VendorNotSpecified);
			ToolTipService.SetToolTip(this.UseForMatchingTipPanel, enabled ? StrRes.UseDocumentForTraining : StrRes.VendorNotSpecified);
		}
	}

	/// <summary>
	/// Gets or sets the active data field.
	/// </summary>
	public DocumentField ActiveField
	{
		get { return _activeField; }
		set
		{
			// Nothing below runs when the same field is assigned again. Callers that need a
			// refresh set null first, as msgBoxClosed does.
			if (_activeField != value)
			{
				DocumentField oldValue = _activeField;

				if (ActiveFieldChanging != null)
				{
					// Changing is raised while _activeField still holds the old value. Changed is
					// raised only after the new value is stored, so handlers may read ActiveField
					// and get the right field for each event.
					ActiveFieldChanging(this, new ModificationEventArgs<DocumentField>(oldValue, value));
				}

				_activeField = value;

				if (ActiveFieldChanged != null)
				{
					ActiveFieldChanged(this, new ModificationEventArgs<DocumentField>(oldValue, value));
				}

				{
					// Client rules run for the field being left, and only after the new field is
					// already active. Text fields are excluded even though they are data fields.
					DocumentDataField oldTextField = oldValue as DocumentDataField; // do not run rules for text fields
					if (oldTextField != null && !(oldValue is DocumentTextField))
						CheckClientRules(oldTextField);
				}

				// Copy cell to all table/group rows
				if (SelectedTool == TableTools.CopyCell)
				{
					// The copy-cell tool works only when moving within one table and one column,
					// from a text cell. The old cell's text, uncertainties and verified flag are
					// copied into every row between the old row and the new row, with both rows
					// included. For example, leaving row 2 and clicking row 5 in the same column
					// writes rows 2 through 5.
					if (oldValue.IsCell && _activeField.IsCell
						&& oldValue.Parent.Parent == _activeField.Parent.Parent
						&& oldValue.GetIndex() == _activeField.GetIndex()
						&& oldValue is DocumentTextField)
					{
						DocumentTextField activeItem = (DocumentTextField)oldValue;
						int index = _activeField.GetIndex();
						List<IUndoableOperation> operations = new List<IUndoableOperation>();
                        // Min and Max let the range work in either direction, whether the user
                        // moves down or up the table.
                        int first = Math.Min(_activeField.Parent.GetIndex(), oldValue.Parent.GetIndex());
                        int last = Math.Max(_activeField.Parent.GetIndex(), oldValue.Parent.GetIndex());
						var table = _activeField.Parent.Parent;
						for (int i = first; i <= last; i++)
						{
							IUndoableOperation op = ((DocumentTextField)table.GetDescendant(i).GetDescendant(index))
								.SetText(activeItem.Text, activeItem.SymbolUncertainties, activeItem.IsVerified, userChange: false);
							if (op != null)
								operations.Add(op);
						}
						// All the per-row edits go into one undo step, so a single Undo reverts
						// the whole copy. SetText returns null when it makes no change, and those
						// rows are skipped. No undo entry is added when nothing changed.
						if (operations.Count > 0)
							UndoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));
					}
					// The copy-cell tool is one-shot and is cleared after any field change,
					// whether or not a copy happened.
					SelectedTool = TableTools.None;
                }

				CopyCellToolBar.Visibility = _activeField != null && _activeField.IsCell && _activeField is DocumentTextField
					? Visibility.Visible : Visibility.Collapsed;
				CopyRowToolBar.Visibility = _activeField != null && _activeField.IsCell
					? Visibility.Visible : Visibility.Collapsed;

				// Show the table ToolBar
				bool showTableToolbar = _activeField != null && (_activeField.IsCell || _activeField is DocumentTableRow || _activeField is DocumentTable);
				TableToolBar.Visibility = showTableToolbar ? Visibility.Visible : Visibility.Collapsed;
				updateTableCellZIndices();

				// Show the group ToolBar
				bool showGroupToolBar = !showTableToolbar && _activeField != null
					&& (isInstanceGroup(_activeField) || isInstanceGroup(_activeField.Parent) || isGroupTableCell(_activeField));
				GroupToolBar.Visibility = showGroupToolBar ? Visibility.Visible : Visibility.Collapsed;

				UpdateTableExtraToolBarVisibility();

				// The PO items panel closes whenever focus moves to a field with a different
				// parent, and also when either field is null.
				if (_activeField == null || oldValue == null || _activeField.Parent != oldValue.Parent)
					ClosePOItems();
			}
		}
	}

	/// <summary>
	/// Updates the visibility of the table extra toolbar.
	/// </summary>
	public void UpdateTableExtraToolBarVisibility()
	{
		if(!_document.Template.IsInvoice)
			return;

		// Show the reanalyze and extrapolate buttons (only when a row/cell of a matched table is focused,
		// specific case for Invoice template)
		bool tableExtraToolBar = false;
		if (_activeField != null && _activeField.Parent != null && _activeField.Parent.Parent != null)
		{
			// The extra toolbar needs the focus on a row of the line-items table, or on a cell
			// inside such a row. The table must sit directly in a section, and the row must be
			// matched.
			tableExtraToolBar = 
				(isLineItems(_activeField.Parent) && _activeField.Parent.Parent is DocumentSection && isMatchedLineItemRow(_activeField)
				|| isLineItems(_activeField.Parent.Parent) && _activeField.Parent.Parent.Parent is DocumentSection && isMatchedLineItemRow(_activeField.Parent));
		}
		TableExtraToolBar.Visibility = tableExtraToolBar ? Visibility.Visible : Visibility.Collapsed;
	}

	/// <summary>
	/// Indicates whether a field is an instance group.
	/// </summary>
	/// <param name="field">The field to check.</param>
	/// <returns>True, if the field is an instance group. Otherwise, false.</returns>
	private bool isInstanceGroup(DocumentField field)
	{
		// Sections are groups too but are excluded here. Instance groups whose instances are
		// tables are also excluded, so only non-table instance groups count.
		if (field != null && field is DocumentGroup && !(field is DocumentSection)
			&& field.TemplateField != null && field.TemplateField.Type == TemplateFieldType.InstanceGroup)
		{
			TemplateInstanceGroup groupAsEditored = field.TemplateField as TemplateInstanceGroup;
			if (groupAsEditored != null && groupAsEditored.InstanceTemplateField.Type != TemplateFieldType.Table)
				return true;
		}

		return false;
	}

	/// <summary>
	/// Indicates whether a field is a table cell inside a group as table.
	/// </summary>
	/// <param name="field">The field to check.</param>
	/// <returns>True, if the field is a table cell inside a group as table. Otherwise, false.</returns>
	private bool isGroupTableCell(DocumentField field)
	{
		// The focused field's grandparent must be an instance group whose instance template is
		// shown as a table. Otherwise this is not a group-table cell.
		if (field != null && field.Parent != null && isInstanceGroup(field.Parent.Parent)
			&& ((TemplateGroup)((TemplateInstanceGroup)field.Parent.Parent.TemplateField).InstanceTemplateField).ShowAsTable)
			return true;

		return false;
	}

	/// <summary>
	/// Gets the FieldView editor.
	/// </summary>
	public FieldView FieldViewEditor
	{
		get { return FieldViewControl; }
	}

	/// <summary>
	/// Gets or sets the suggest popup.
	/// </summary>
	public SuggestPopup SuggestPopup
	{
		get { return _suggestPopup; }
		set
		{
			// Any popup that is already open is hidden before it is replaced, so it cannot be left
			// on screen.
			HideSuggestPopup();
			_suggestPopup = value;
		}
	}

	public PageWordsPopup PageWordsPopup
	{
		get { return pageWordsPopup; }
		set { pageWordsPopup = value; }
	}

	/// <summary>
	/// Gets the list of undoable operations.
	/// </summary>
	public UndoList UndoableOperations
	{
		get { return _undoableOperations; }
	}
	
	/// <summary>
	/// Runs client rules for the given document and the template.
	/// </summary>
	public void CheckClientRules(DocumentDataField trigger)
	{
		_document.CheckRules(trigger);
		
		// Show/Hide error view panel according errors are or not
		bool hadErrors = ErrorViewControl.UpdateView();
		// The panel is toggled only when the error state differs from what is currently shown.
		// This avoids a layout pass on every rule check.
		bool hadErrorsBefore = (ErrorViewControl.Visibility == Visibility.Visible);
		if(hadErrors != hadErrorsBefore)
			setErrorViewVisibility(hadErrors);
	}

	/// <summary>
	/// Update the active field after clipboard paste conversion and its descendants values on controls and on all caret pages thumbnails.
	/// </summary>
	public void UpdateActiveFieldAndDescendants()
	{
		FieldViewControl.UpdateActiveFieldAndDescendants();
	}

	public VerificationDocument Document
	{
		get { return _document; }
	}

	/// <summary>
	/// Invokes when the Document Editor page is shown.
	/// </summary>
	private void pageLoaded(object sender, RoutedEventArgs e)
	{
		setErrorViewVisibility(_document.Errors.HasErrors);
		
		PreviousDocumentButton.IsEnabled = false;
		NextDocumentButton.IsEnabled = false;
		// This gives the page a short delay after it loads before the document is filled in.
		// Document navigation stays disabled until the focus timer enables it.
		DispatcherTimer showDocTimer = new DispatcherTimer();
		showDocTimer.Interval = TimeSpan.FromMilliseconds(ShowDocDelayInMilliseconds);
		showDocTimer.Tick += new EventHandler(showDocTimerFired);
		showDocTimer.Start();

		setControlsLayout();
	}
	
	/// <summary>
	/// Invokes when the Document Editor page is unloaded.
	/// </summary>
	private void pageUnloaded(object sender, RoutedEventArgs e)
	{
		_updateTimer.Stop();
		
		// Handlers are detached when the page unloads, so that an app-wide settings event does not
		// keep calling into this page.
		App.CurrentUserSettings.PageImageLocationChanged -= new EventHandler(layoutModeChanged);
	}
	
#region Manage document editor layout
	
	private void setControlsLayout()
	{
		switch(App.CurrentUserSettings.PageImageLocation)
		{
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
	
	private void setLayoutForImageBottomCase()
	{
		FirstViewColumn.MinWidth = FieldViewControl.MinWidth;
		FirstViewRow.MinHeight = FieldViewControl.MinHeight;
		SecondViewRow.MinHeight = RegionViewControl.MinHeight;
		HorizontalSplitter.Visibility = Visibility.Visible;
		if (ErrorViewControl.Visibility == Visibility.Visible)
		{
			SecondViewColumn.MinWidth = ErrorViewControl.MinWidth;
			SecondViewColumn.Width = new GridLength(App.CurrentUserSettings.ErrorViewColumnWidth);
			VerticalSplitter.Visibility = Visibility.Visible;
		}
		else
		{
			SecondViewColumn.MinWidth = 0;
			SecondViewColumn.Width = new GridLength(0);
			VerticalSplitter.Visibility = Visibility.Collapsed;
		}
		
		SecondViewRow.Height = new GridLength(App.CurrentUserSettings.RegionViewRowHeight);
		FirstViewRow.Height = new GridLength(1, GridUnitType.Star);
		FirstViewColumn.Width = new GridLength(1, GridUnitType.Star);
		
		RegionViewControlGrid.SetValue(Grid.RowSpanProperty, (int)1);
		RegionViewControlGrid.SetValue(Grid.ColumnSpanProperty, (int)3);
		HorizontalSplitter.SetValue(Grid.ColumnProperty, (int)0);
		HorizontalSplitter.SetValue(Grid.ColumnSpanProperty, (int)3);
		VerticalSplitter.SetValue(Grid.RowSpanProperty, (int)1);
		FieldViewControl.SetValue(Grid.RowProperty, (int)0);
		FieldViewControl.SetValue(Grid.ColumnProperty, (int)0);
		ErrorViewControl.SetValue(Grid.RowProperty, (int)0);
		ErrorViewControl.SetValue(Grid.ColumnProperty, (int)2);
		RegionViewControlGrid.SetValue(Grid.RowProperty, (int)2);
		RegionViewControlGrid.SetValue(Grid.ColumnProperty, (int)0);
	}
	
	private void setLayuotForImageLeftCase()
	{
		FirstViewColumn.MinWidth = RegionViewControl.MinWidth;
		SecondViewColumn.MinWidth = FieldViewControl.MinWidth;
		FirstViewRow.MinHeight = FieldViewControl.MinHeight;
		VerticalSplitter.Visibility = Visibility.Visible;
		if (ErrorViewControl.Visibility == Visibility.Visible)
		{
			SecondViewRow.MinHeight = ErrorViewControl.MinHeight;
			SecondViewRow.Height = new GridLength(App.CurrentUserSettings.ErrorViewRowHeight);
			HorizontalSplitter.Visibility = Visibility.Visible;
		}
		else
		{
			SecondViewRow.MinHeight = 0;
			SecondViewRow.Height = new GridLength(0);
			HorizontalSplitter.Visibility = Visibility.Collapsed;
		}

		FirstViewColumn.Width = new GridLength(App.CurrentUserSettings.RegionViewColumnWidth);
		SecondViewColumn.Width = new GridLength(1, GridUnitType.Star);
		FirstViewRow.Height = new GridLength(1, GridUnitType.Star);
		
		RegionViewControlGrid.SetValue(Grid.RowSpanProperty, (int)3);
		RegionViewControlGrid.SetValue(Grid.ColumnSpanProperty, (int)1);
		HorizontalSplitter.SetValue(Grid.ColumnProperty, (int)2);
		HorizontalSplitter.SetValue(Grid.ColumnSpanProperty, (int)1);
		VerticalSplitter.SetValue(Grid.RowSpanProperty, (int)3);
		FieldViewControl.SetValue(Grid.RowProperty, (int)0);
		FieldViewControl.SetValue(Grid.ColumnProperty, (int)2);
		ErrorViewControl.SetValue(Grid.RowProperty, (int)2);
		ErrorViewControl.SetValue(Grid.ColumnProperty, (int)2);
		RegionViewControlGrid.SetValue(Grid.RowProperty, (int)0);
		RegionViewControlGrid.SetValue(Grid.ColumnProperty, (int)0);
	}
	
	private void layoutButtonClicked(object sender, RoutedEventArgs e)
	{
		Popup layoutMenuPopup = new Popup();
		
		layoutMenuPopup.Child = new EditorViewMenu(RegionViewControl);
		
		GeneralTransform t = LayoutButton.TransformToVisual(App.ControlTreeRoot.CurrentPage);
		App.ControlTreeRoot.ShowPopupMenu(
			layoutMenuPopup,
			new Point(
				t.Transform(new Point(0, 0)).X + LayoutButton.ActualWidth / 2,
				t.Transform(new Point(0, 0)).Y + LayoutButton.ActualHeight),
			PopupPlacement.RightTop,
			false);
	}

	private void layoutModeChanged(object sender, EventArgs e)
	{
		setControlsLayout();
	}
	
	private void recalcMaxWidthAndHeight()
	{
		// A collapsed splitter takes no space, so it counts as 0.
		double widthOfVerticalSplitter = this.VerticalSplitter.Visibility == Visibility.Visible
			? this.VerticalSplitter.Width : 0;
		double widthOfHorizontalSplitter = this.HorizontalSplitter.Visibility == Visibility.Visible
			? this.HorizontalSplitter.Height : 0;
		// Each pane's maximum size is whatever the grid leaves after the other pane's minimum and
		// any visible splitter. It is never below the pane's own minimum. For example, with a
		// height of 800, a second-row minimum of 150 and a 5-pixel splitter, the maximum for the
		// first row is 645.
		this.FirstViewRow.MaxHeight =
			Math.Max(this.FirstViewRow.MinHeight, this.ViewGrid.ActualHeight - this.SecondViewRow.MinHeight- widthOfHorizontalSplitter);
		this.SecondViewRow.MaxHeight =
			Math.Max(this.SecondViewRow.MinHeight, this.ViewGrid.ActualHeight - this.FirstViewRow.MinHeight - widthOfHorizontalSplitter);
		this.FirstViewColumn.MaxWidth =
			Math.Max(this.FirstViewColumn.MinWidth, this.ViewGrid.ActualWidth - this.SecondViewColumn.MinWidth - widthOfVerticalSplitter);
		this.SecondViewColumn.MaxWidth =
			Math.Max(this.SecondViewColumn.MinWidth, this.ViewGrid.ActualWidth - this.FirstViewColumn.MinWidth - widthOfVerticalSplitter);
	}
	
	private void pageSizeChanged(object sender, RoutedEventArgs e)
	{
		recalcMaxWidthAndHeight();
	}
	
	private void horizontalSplitterLostMouseCapture(object sender, RoutedEventArgs e)
	{
		switch(App.CurrentUserSettings.PageImageLocation)
		{
			case PageImageLocationMode.Bottom:
				if (SecondViewRow.ActualHeight != App.CurrentUserSettings.RegionViewRowHeight)
					saveRegionViewRowHeight();
				break;
			case PageImageLocationMode.Left:
				if (SecondViewRow.ActualHeight != App.CurrentUserSettings.ErrorViewRowHeight)
					saveErrorViewRowHeight();
				break;
		}
	}
	
	private void saveRegionViewRowHeight()
	{
		int value = (int)SecondViewRow.ActualHeight;
		// The fractional pixel height is truncated. A height below the control's minimum is never
		// saved to the user settings.
		if (value >= RegionViewControl.MinHeight)
			App.CurrentUserSettings.RegionViewRowHeight = value;
	}
	
	private void saveErrorViewRowHeight()
	{
		int value = (int)SecondViewRow.ActualHeight;
		if (value >= ErrorViewControl.MinHeight)
			App.CurrentUserSettings.ErrorViewRowHeight = value;
	}
	
	private void verticalSplitterLostMouseCapture(object sender, RoutedEventArgs e)
	{
		switch(App.CurrentUserSettings.PageImageLocation)
		{
			case PageImageLocationMode.Bottom:
				if (SecondViewColumn.ActualWidth != App.CurrentUserSettings.ErrorViewColumnWidth)
					saveErrorViewColumnWidth();
				break;
			case PageImageLocationMode.Left:
				if (FirstViewColumn.ActualWidth != App.CurrentUserSettings.RegionViewColumnWidth)
					saveRegionViewColumnWidth();
				break;
		}
	}
	
	private void saveErrorViewColumnWidth()
	{
		int value = (int)SecondViewColumn.ActualWidth;
		if (value >= ErrorViewControl.MinWidth)
			App.CurrentUserSettings.ErrorViewColumnWidth = value;
	}

	private void saveRegionViewColumnWidth()
	{
		int value = (int)FirstViewColumn.ActualWidth;
		if (value >= RegionViewControl.MinWidth)
			App.CurrentUserSettings.RegionViewColumnWidth = value;
	}
	
	private void poItemsSplitterLostMouseCapture(object sender, RoutedEventArgs e)
	{
		int value = (int)this.PoItemsRow.ActualHeight;
		App.CurrentUserSettings.POItemsRowHeight = value;
	}

	private void setErrorViewVisibility(bool isVisible)
	{
		switch(App.CurrentUserSettings.PageImageLocation)
		{
			case PageImageLocationMode.Bottom:
				if(isVisible)
				{
					ErrorViewControl.Visibility = Visibility.Visible;
					VerticalSplitter.Visibility = Visibility.Visible;
					SecondViewColumn.MinWidth = ErrorViewControl.MinWidth;
					SecondViewColumn.Width = new GridLength(App.CurrentUserSettings.ErrorViewColumnWidth);
				}
				else
				{
					ErrorViewControl.Visibility = Visibility.Collapsed;
					VerticalSplitter.Visibility = Visibility.Collapsed;
					SecondViewColumn.MinWidth = 0;
					SecondViewColumn.Width = new GridLength(0);
				}
				break;
			case PageImageLocationMode.Left:
				if(isVisible)
				{
					ErrorViewControl.Visibility = Visibility.Visible;
					HorizontalSplitter.Visibility = Visibility.Visible;
					SecondViewRow.MinHeight = ErrorViewControl.MinHeight;
					SecondViewRow.Height = new GridLength(App.CurrentUserSettings.ErrorViewRowHeight);
				}
				else
				{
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
#endregion
	
	// Invokes after ShowDocDelayInMilliseconds to call showDocument
	private void showDocTimerFired(object sender, EventArgs e)
	{
		DispatcherTimer timer = sender as DispatcherTimer;
		if(timer != null)
		{
			timer.Stop();
			timer.Tick -= new EventHandler(showDocTimerFired);
		}
		
		showDocument();
	}
	
	// Fills the document editor, sets the focus and starts the update timer
	private void showDocument()
	{
		// Enumerate the document fields and their regions, creating the respective controls
		// (but do not add these controls to the visual tree)
		FieldViewControl.AddFieldControlsToGrid();

		// Enumerate the rules and create the respective controls
		// (but do not add these controls to the visual tree)
		ErrorViewControl.CreateRuleControls();

		// Set the error panel state (visible/invisible)
		bool hadErrors = ErrorViewControl.UpdateView();
		setErrorViewVisibility(hadErrors);

		// Start the update timer
		createUpdateTimer();

		// Set the posistion in the document after 1 second, as if it was a scroll operation
		DispatcherTimer dept = new DispatcherTimer();
		dept.Interval = TimeSpan.FromMilliseconds(1000);
		dept.Tick += new EventHandler(focusTimerFired);
		dept.Start();
	}

	// Invokes after 1 sec to set the focus and initial scroll position in the Document Editor
	private void focusTimerFired(object sender, EventArgs e)
	{
		try
		{
			FieldViewControl.FieldViewScroll.ScrollToVerticalOffset(0.0);
			FieldViewControl.FieldViewScroll.ScrollToHorizontalOffset(0.0);

			// Each one-shot timer stops itself and detaches its handler, so it fires only once.
			DispatcherTimer timer = sender as DispatcherTimer;
			if (timer != null)
			{
				timer.Stop();
				timer.Tick -= new EventHandler(focusTimerFired);
			}

			focusFirstOrLastField();
			
			// Previous and Next are enabled only when more than one document is loaded.
			PreviousDocumentButton.IsEnabled = App.DocumentControls.Count > 1;
			NextDocumentButton.IsEnabled = App.DocumentControls.Count > 1;
			PrevErrorButton.IsEnabled = true;
			NextErrorButton.IsEnabled = true;
			CheckRulesButton.IsEnabled = true;
			updateEditorButtonsIsEnabled();
		}
		catch(Exception ex)
		{
			ApplicationLogger.WriteExceptionToLog(ex);
		}
	}
	
	private void focusFirstOrLastField()
	{
		switch(App.InitialFocusMode)
		{
			case OpenDocumentMode.FocusFirstField:
				// The stored id path is used once and then cleared. When it is empty, or no field
				// matches it, the first data field gets the focus instead.
				if(App.InitialFocusFieldIDs.Count > 0)
				{
					ActiveField = DocumentFieldSearcher.FindFieldByIDs(_document.Root, App.InitialFocusFieldIDs);
					App.InitialFocusFieldIDs.Clear();
				}
				if(ActiveField == null)
					ActiveField = DocumentFieldSearcher.FindNextDataField(_document.Root);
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

		// When no field gets the focus, the first or last page is shown, matching the direction of
		// the open mode.
		if (ActiveField == null) // No data fields in the document, focus the document on its first/last page
		{
			if (App.InitialFocusMode == OpenDocumentMode.FocusFirstField || App.InitialFocusMode == OpenDocumentMode.FocusFirstError)
				RegionViewControl.MakeFirstPageActive();
			else
				RegionViewControl.MakeLastPageActive();
		}
	}

	/// <summary>
	/// Updates the states (hidden/visible) of the buttons that handle undo/redo operations.
	/// </summary>
	private void updateEditorButtonsIsEnabled()
	{
		// Undo is also enabled for text that has been typed but not saved. The undo handler first
		// saves that text, so it becomes the operation that gets undone.
		UndoButton.IsEnabled = _undoableOperations.CanUndo || FieldViewControl.HasUnsavedTextInput;
		RedoButton.IsEnabled = _undoableOperations.CanRedo;
		ConfirmButton.IsEnabled = App.DocumentEditor != null && App.DocumentEditor.ActiveField is DocumentDataField;
	}
	
	// Navigates to the previous error
	private void prevErrorButtonClicked(object sender, RoutedEventArgs e)
	{
		if(ActiveField == null)
			return;
			
		DocumentField previousError = DocumentFieldSearcher.FindPreviousUncertainField(ActiveField);
		if(previousError != null)
			ActiveField = previousError;
		else
			GoToPreviousDocument(OpenDocumentMode.FocusLastError);
	}
	
	// Navigates to the next error
	private void nextErrorButtonClicked(object sender, RoutedEventArgs e)
	{
		if (ActiveField == null)
			return;

		DocumentField nextError = DocumentFieldSearcher.FindNextUncertainField(ActiveField);
		if (nextError != null)
			ActiveField = nextError;
		else
			GoToNextDocument(OpenDocumentMode.FocusFirstError);
	}
		
	// Saves changes for the focused field and runs client and server rules
	private void checkRulesButtonClicked(object sender, RoutedEventArgs e)
	{
		FieldViewControl.SaveChangesForFocusedField();
		App.InitialFocusFieldIDs.Clear();
		if(ActiveField != null)
		{
			DocumentField current = ActiveField;
			// This builds the id path from the active field up to the root, but leaves out the
			// root itself. Each id is inserted at the front, so the list ends up ordered root to
			// leaf, for example [group, row, cell]. FocusFirstField uses this path after the rule
			// check to restore the focus.
			while(current.Parent != null)
			{
				App.InitialFocusFieldIDs.Insert(0, current.Id);
				current = current.Parent;
			}
		}
		var checker = new ServerRuleChecker(_document, RegionViewControl, false);
		checker.CheckRules();
	}
	
	/// <summary>
	/// Sets a timer that updates the status of the undo/redo buttons.
	/// </summary>
	private void createUpdateTimer()
	{
		_updateTimer.Interval = TimeSpan.FromMilliseconds(500);
		_updateTimer.Tick += new EventHandler(updateTimerFired);
		_updateTimer.Start();
	}
	
	// Invokes when the update timer is fired
	private void updateTimerFired(object sender, EventArgs e)
	{
		try
		{
			updateEditorButtonsIsEnabled();
		}
		catch(Exception ex)
		{
			ApplicationLogger.WriteExceptionToLog(ex);
		}
	}
	
	// Saves changes for the focused field and undoes the last field modification
	private void undoButtonClicked(object sender, RoutedEventArgs e)
	{
		if (FieldViewControl.HasUnsavedTextInput)
			FieldViewControl.SaveUnsavedTextInput();
		if (_undoableOperations.CanUndo)
			_undoableOperations.Undo();
	}
	
	// Redoes the last field modification
	private void redoButtonClicked(object sender, RoutedEventArgs e)
	{
		if (_undoableOperations.CanRedo)
			_undoableOperations.Redo();
	}
	
	// Saves the changes for the focused field
	private void confirmButtonClicked(object sender, RoutedEventArgs e)
	{
		FieldViewControl.ConfirmFocusedField();
	}

	// Saves changes for the focused field and runs the rule check.
	private void saveButtonClicked(object sender, RoutedEventArgs e)
	{
		FieldViewControl.SaveChangesForFocusedField();
		
		var checker = new ServerRuleChecker(_document, RegionViewControl, false);
		checker.CheckRules();
	}
	
	// Saves the changes and goes to the previous document
	public void GoToPreviousDocument(OpenDocumentMode openMode)
	{
		promptSaveChangesAndNavigateAway(App.FindAdjacentDocumentId(_document.Information.DocumentId, false), openMode);
	}
	
	// Saves the changes and goes to the next document
	public void GoToNextDocument(OpenDocumentMode openMode)
	{
		promptSaveChangesAndNavigateAway(App.FindAdjacentDocumentId(_document.Information.DocumentId, true), openMode);
	}
	
	public void GoToFirstField()
	{
		ActiveField = DocumentFieldSearcher.FindNextDataField(_document.Root);
	}
		
	/// <summary>
	/// Returns true if the user has performed editing operations and the page has unsaved modifications.
	/// </summary>
	public bool HasUnsavedChanges()
	{
		return _undoableOperations.CanUndo || FieldViewControl.HasUnsavedTextInput;
	}
	
	// Intended only for loading another page in the Document Editor.
	// Runs a rule check for the document data or prompts the user, then goes to the target document.
	private void promptSaveChangesAndNavigateAway(int targetDocumentId, OpenDocumentMode openMode)
	{
		_targetDocumentId = targetDocumentId;
		App.InitialFocusMode = openMode;
		
		// When there is nothing to undo and no pending text input, the page leaves without
		// checking rules.
		if(!_undoableOperations.CanUndo && !FieldViewControl.HasUnsavedTextInput)
		{
			navigateFromEditor();
		}
		else // There are unsaved changes, check rules
		{
			// The yes/no/cancel prompt appears only when closing (target 0) in a field-focus mode.
			// Navigating to another document, or moving by error, runs the rule check straight
			// away without asking.
			if (openMode == OpenDocumentMode.FocusFirstError
				|| openMode == OpenDocumentMode.FocusLastError
				|| _targetDocumentId != 0)
			{
				checkRulesBeforeClosing();
				return;
			}

			YesNoCancelWindow prompt = new YesNoCancelWindow(StrRes.PromptCloseDocument, DialogButton.Yes);
			prompt.Closed += new EventHandler(promptCloseDocumentClosed);
			prompt.Show();
		}
	}

	// Runs client and server rules and invokes rulesCheckedBeforeClosing after the server rules are checked
	private void checkRulesBeforeClosing()
	{
		// The focused field is saved before the guard, so pending input is stored even when the
		// check is skipped.
		FieldViewControl.SaveChangesForFocusedField();

		// This guard stops a second rule check from starting while one is already running, for
		// example when the button is pressed twice. The flag is cleared only in
		// rulesCheckedBeforeClosing.
		if (_isCheckingRules)
			return;
		_isCheckingRules = true;

		ApplicationLogger.WriteMessageToLog("Checking rules for document " + _document.Information.DocumentId);
		var checker = new ServerRuleChecker(_document, RegionViewControl, true);
		checker.OnClosingRulesChecked += new EventHandler(rulesCheckedBeforeClosing);
		checker.CheckRules();
	}

	/// <summary>
	/// Processes the result of yes/no/cancel dialog about closing the document.
	/// </summary>
	private void promptCloseDocumentClosed(object sender, EventArgs e)
	{
		YesNoCancelWindow prompt = (YesNoCancelWindow)sender;
		if(prompt.UserChoice == DialogButton.Yes)
		{
			checkRulesBeforeClosing();
		}
		else if(prompt.UserChoice == DialogButton.No)
		{
			// Choosing No throws away the edits. The in-memory document is rebuilt from its
			// initial XML and replaces this document's entry before the page leaves, so edits from
			// this page do not stay in that entry.
			FieldViewControl.Unload();
			int index = App.FindDocumentIndex(_document.Information.DocumentId);
			DocumentXmlParser parser = new DocumentXmlParser(_document.InitialXml);
			VerificationDocument doc = new VerificationDocument(_document.Information, _document.Template, parser, _document.InitialXml);
			App.DocumentControls[index].DocumentXml = doc;
			navigateFromEditor(justNavigate:true);
		}
	}
	
	// Saves changes (if justNavigate == false and the UseForTraining flag is changed) and navigates to other documents
	private void navigateFromEditor(bool justNavigate = false)
	{
		// A change to the training flag has to be saved to the server before leaving. The save
		// callback calls back in with justNavigate true, which stops this branch from running
		// again.
		if (!justNavigate && _document.Header.UseForTraining != _document.Header.InitUseForTraining)
		{
			saveDocumentBeforeClosing();
			return;
		}

		App.HideWaitingWindow();
		RegionViewControl.ClearCurrentPageBitmap();
		// A target id of 0 means the editor is being closed, and the thumbnail view is shown. Any
		// other value opens that document, or the nearest one with errors when the mode is an
		// error mode.
		if(_targetDocumentId == 0)
		{
			App.ShowThumbnailViewAfterErrorCheck();
		}
		else
		{
			if (App.InitialFocusMode == OpenDocumentMode.FocusFirstField || App.InitialFocusMode == OpenDocumentMode.FocusLastField)
			{
				App.OpenDocumentEditor(_targetDocumentId);
			}
			else // Open a document with the error
			{
				openAdjacentVerificationItem();
			}
		}
	}

	// Opens a previous/next document (the neares to the current one) with errors
	// If no one has errors, shows the thumbnail view
	private void openAdjacentVerificationItem()
	{
		int currentDocumentId = _document.Information.DocumentId;
		int initialIdx = App.FindDocumentIndex(currentDocumentId);
		
		int increment = (App.InitialFocusMode == OpenDocumentMode.FocusFirstError) ? 1 : -1;
		// This search walks the document list in a circle, starting next to the current document.
		// It goes forward for FocusFirstError and backward otherwise, and it stops when it comes
		// back to the start. Going past the end sets idx to -1, and the increment then makes it 0.
		// Going below 0 sets idx to Count, and the -1 step then makes it Count-1. For example,
		// with Count 4 and a start at 3 going forward, the order is 3→4(wrap)→0,1,2 and then it
		// stops at 3.
		for (int idx = initialIdx + increment; idx != initialIdx; idx += increment)
		{
			if (idx >= App.DocumentControls.Count)
				idx = -1;
			else if(idx < 0)
				idx = App.DocumentControls.Count;
			else
			{
				DocumentControl documentControl = App.DocumentControls[idx];
				// Only documents that are loaded, processed, in need of verification and allowed
				// in the editor can be opened. When no such document exists, the code falls
				// through to the thumbnail view.
				if (documentControl.DocumentXml != null
					&& !documentControl.DocumentXml.IsUnprocessed && documentControl.DocumentXml.DocumentXmlNeedsVerification
					&& !documentControl.DocumentXml.IsDocumentEditorForbidden)
				{
					App.OpenDocumentEditor(documentControl.Id);
					return;
				}
			}
		}
		
		// No documents with errors have been found
		App.ShowThumbnailViewAfterErrorCheck();
	}
	
	/// <summary>
	/// Processes OperationCompleted event of the client/server rule check run before saving changes and going to other document.
	/// </summary>
	/// <param name="sender">The ServerRuleChecker object that has raised this event.</param>
	/// <param name="e">Empty.</param>
	private void rulesCheckedBeforeClosing(object sender, EventArgs e)
	{
		ServerRuleChecker checker = (ServerRuleChecker)sender;
		_isCheckingRules = false;
		
		// If the rule check itself fails, the page still navigates away. The user is not shown the
		// errors.
		if (checker.IsRuleCheckFailed)
		{
			App.HideWaitingWindow();
			navigateFromEditor();
		}
		else if (checker.Document.Errors.HasErrors || checker.Document.AssemblingErrors.HasKeyFieldMismatch)
		{
			App.HideWaitingWindow();
			
			YesNoWindow prompt = new YesNoWindow(StrRes.HasErrorsBeforeClosing, DialogButton.Yes);
			prompt.Closed += new EventHandler(promptClosedHasErrors);
			
			// _document is replaced by the checked document before the prompt. This way, answering
			// No reopens the checked copy, with its errors, for editing.
			_document = checker.Document;
			
			prompt.Show();
		}
		else
		{
			App.HideWaitingWindow();
			navigateFromEditor();
		}
	}
	
	// Invokes when the prompt about rule check failure is closed (there may have been an internal rule check error or a deffered handling error, there are no errors in the document).
	private void promptClosedRuleCheckFailed(object sender, EventArgs e)
	{
		YesNoWindow prompt = (YesNoWindow)sender;
		if (prompt.UserChoice == DialogButton.Yes)
		{
			saveDocumentBeforeClosing();
		}
	}
	
	// Invokes when the prompt about known error in document is closed (wait for user decision).
	private void promptClosedHasErrors(object sender, EventArgs e)
	{
		YesNoWindow prompt = (YesNoWindow)sender;
		if (prompt.UserChoice == DialogButton.Yes)
		{
			navigateFromEditor();
		}
		else // return to edit mode
		{
			App.ShowDocumentAfterRuleCheck(_document, isCurrentDocument:false);
		}
	}
	
	// Saves the document to the server before navigating away.
	private void saveDocumentBeforeClosing()
	{
		try
		{
			App.ShowWaitingWindow(StrRes.SavingChanges);
			
			// Find the document and saves it to the server
			int index = App.FindDocumentIndex(_document.Information.DocumentId);
			DocumentXmlSaver saver = new DocumentXmlSaver(App.DocumentControls[index].DocumentXml);
			XDocument xmlDoc = saver.SaveDocumentToXml();
			
			FileServiceRequestArguments args = FileServiceRequestArguments.CreateForSaveDocument(
				new Uri(_document.Information.ApplicationServerUrl), _document.Information.SessionId, _document.Information.ProjectId,
				_document.Information.BatchId,
                _document.Information.DocumentId, _document.Information.DocumentVersion, xmlDoc, -1);
			FileServiceRequest request = new FileServiceRequest(args);
			request.DocumentSaved += new EventHandler<RequestCompletedEventArgs>(documentSavedBeforeClosing);
			request.DoRequest();
		}
		catch
		{
			App.HideWaitingWindow();
			InformationChildWindow msgBox = new InformationChildWindow(StrRes.SaveChangesFailed);
			msgBox.Show();
		}
	}

	// Invokes when the document was saved on the server.
	private void documentSavedBeforeClosing(object sender, RequestCompletedEventArgs e)
	{
		if (e.IsSuccessful)
		{
			// The initial value is updated only after a successful save. After that, later
			// navigation sees no pending training-flag change.
			_document.Header.InitUseForTraining = _document.Header.UseForTraining;
			navigateFromEditor(justNavigate: true);
		}
		else
		{
			App.HideWaitingWindow();
			// When the save fails, the training flag and its button go back to the last saved
			// value, and the page stays open.
			_document.Header.UseForTraining = _document.Header.InitUseForTraining;
			UseForTrainingButton.Background = _document.Header.UseForTraining ?
				App.GetXamlBrush("FocusBorderBrush") : ColorTools.TransparentBrush;
			ApplicationLogger.WriteExceptionToLog(e.Error);

			InformationChildWindow msgBox = new InformationChildWindow(StrRes.SaveChangesFailed);
			msgBox.Show();
		}
	}
#region Event handlers
	
	// Closes the editor, prompting to save changes if there are any
	private void closeButtonClicked(object sender, RoutedEventArgs e)
	{
		promptSaveChangesAndNavigateAway(0, OpenDocumentMode.FocusFirstField);
	}
	
	// Saves the current document if it was changed and goes to the previous document
	private void previousDocumentClicked(object sender, RoutedEventArgs e)
	{
		GoToPreviousDocument(OpenDocumentMode.FocusFirstField);
	}
	
	// Saves the current document if it was changed and goes to the next document
	private void nextDocumentClicked(object sender, RoutedEventArgs e)
	{
		GoToNextDocument(OpenDocumentMode.FocusFirstField);
	}
	
	// Navigates to the Select Project page without asking user about anything
	// Use promptNavigateAwayWithoutSaving instead if there are unsaved changes for the current document
	private void navigateToSelectProject()
	{
		App.ShouldConfirmCloseBrowser = false;
		HtmlPage.Window.Navigate(new Uri(App.GetPageUrl("SelectProjectPage.aspx")));
	}
	
	// Invokes when the editor proposes to user to discard changes and if the user confirms the action
	private void promptNavigateToSelectProjectClosed(object sender, EventArgs e)
	{
		YesNoWindow prompt = (YesNoWindow)sender;
		if (prompt.UserChoice == DialogButton.Yes)
		{
			// Every undoable operation is rolled back before leaving without saving, so the
			// in-memory document goes back to its loaded state.
			FieldViewControl.Unload();
			while (_undoableOperations.CanUndo)
				_undoableOperations.Undo();
			
			navigateToSelectProject();
		}
	}

	// Navigates to the login page after the session is closed on the server
	private void sessionClosed(object sender, RequestCompletedEventArgs e)
	{
		App.ShouldConfirmCloseBrowser = false;
		HtmlPage.Window.Navigate(new Uri(App.XapFullPath + "Login.aspx"));
	}

	// Tries to destroy the current session on the server and navigates to the login page
	private void endSessionAndNavigateToLogin()
	{
		AsyncApplicationServer aas = new AsyncApplicationServer();
		aas.SessionClosed += new EventHandler<RequestCompletedEventArgs>(sessionClosed);
		aas.ExecuteCloseSession();
	}
	
	// Invokes when the editor proposes to user to discard changes and if the user confirms the action
	private void promptLogOffClosed(object sender, EventArgs e)
	{
		YesNoWindow prompt = (YesNoWindow)sender;
		if (prompt.UserChoice == DialogButton.Yes)
		{
			FieldViewControl.Unload();
			while (_undoableOperations.CanUndo)
				_undoableOperations.Undo();
			
			endSessionAndNavigateToLogin();
		}
	}
	
	private void promptNavigateAwayWithoutSaving(EventHandler promptClosed, Action navigateAway)
	{
		if (HasUnsavedChanges())
		{
			YesNoWindow prompt = new YesNoWindow(StrRes.PromptClose, DialogButton.No);
			prompt.Closed += promptClosed;
			prompt.Show();
		}
		else
		{
			navigateAway();
		}
	}

	// Navigates to the Select Project page with asking user about discarding changes for the current document (if any)
	private void selectProjectClicked(object sender, RoutedEventArgs e)
	{
		promptNavigateAwayWithoutSaving(promptNavigateToSelectProjectClosed, navigateToSelectProject);
	}
	
	/// <summary>
	/// Invokes when the user wants to go to the Login page with asking user about discarding changes for the current document (if any)
	/// </summary>
	private void logOffClicked(object sender, RoutedEventArgs e)
	{
		promptNavigateAwayWithoutSaving(promptLogOffClosed, endSessionAndNavigateToLogin);
	}

	// Processes the keyboard shortcuts
	private void keyPressed(object sender, KeyEventArgs e)
	{
		// Ignore keys while the waiting window is shown
		if(App.IsWaitingWindowShowing())
			return;

		Key key = e.Key;
		switch(key)
		{
#region Common keyboard actions
			// The shortcut keys check the button state, so a shortcut does nothing while the
			// matching button is disabled.
			case Key.PageUp: // "Ctrl+PageUp" - previous document
				if(Keyboard.Modifiers == ModifierKeys.Control && PreviousDocumentButton.IsEnabled)
					GoToPreviousDocument(OpenDocumentMode.FocusLastField);
				break;
			case Key.PageDown: // "Ctrl+PageDown" - next document
				if(Keyboard.Modifiers == ModifierKeys.Control && NextDocumentButton.IsEnabled)
					GoToNextDocument(OpenDocumentMode.FocusFirstField);
				break;
			case Key.End: // "Ctrl+End" - close the document
				if(Keyboard.Modifiers == ModifierKeys.Control)
					closeButtonClicked(this, null);
				break;
			case Key.F6: // "Ctrl+F6" - check rules
				if (Keyboard.Modifiers == ModifierKeys.Control)
					checkRulesButtonClicked(this, null);
				break;
			case Key.Add: // "Ctrl+Plus" - zoom in the image
				if(Keyboard.Modifiers == ModifierKeys.Control)
					App.CurrentUserSettings.DocumentEditorChangeImageZoomByKeyboard(isZoomIncreased:true);
				break;
			case Key.Subtract: // "Ctrl+Minus" - zoom out of the image
				if(Keyboard.Modifiers == ModifierKeys.Control)
					App.CurrentUserSettings.DocumentEditorChangeImageZoomByKeyboard(isZoomIncreased:false);
				break;
			case Key.C: // "Ctrl+Shift+C" - switch between color/bw modes
				if(Keyboard.Modifiers == (ModifierKeys.Control | ModifierKeys.Shift) && RegionViewControl.CurrentPageBorder != null
					&& !App.CurrentUserSettings.AlwaysShowColorPageImages)
					showColorPage();
				break;
			case Key.Q: // "Ctrl+Alt+Q" - log settings
				if(Keyboard.Modifiers == (ModifierKeys.Control | ModifierKeys.Alt))
					showLogSettings();
				break;
			// F8 with any modifier other than Shift goes to the next error.
			case Key.F8: // "Shift+F8" - previous error, "F8" - next error
				if(Keyboard.Modifiers == ModifierKeys.Shift)
					prevErrorButtonClicked(this, null);
				else
					nextErrorButtonClicked(this, null);
				break;
			case Key.Y: // "Ctrl+Y" - redo
				if(Keyboard.Modifiers == ModifierKeys.Control)
				{
					if(App.DocumentEditor.UndoableOperations.CanRedo)
						App.DocumentEditor.UndoableOperations.Redo();
				}
				break;
			case Key.Z: // "Ctrl+Z" - undo
				if(Keyboard.Modifiers == ModifierKeys.Control)
				{
					if(App.DocumentEditor.UndoableOperations.CanUndo)
						App.DocumentEditor.UndoableOperations.Undo();
				}
				break;
#endregion
		}
	}
#endregion Event handlers
	
	private static void showLogSettings()
	{
		LogChildWindow log = new LogChildWindow();
		log.Show();
	}

	// The current page only, not ALL pages
	private void showColorPage()
	{
		int pageId = RegionViewControl.CurrentPageBorder.PageId;
		
		// The color mode is toggled for the current page only, and then that page is reloaded.
		bool currentColor = App.PageImages.GetShowInColorForPage(pageId);
		App.PageImages.SetShowInColorForPage(pageId, !currentColor);

		RegionViewControl.ReloadPage();
	}
	
	/// <summary>
	/// Hides the suggest popup.
	/// </summary>
	public void HideSuggestPopup()
	{
		if (_suggestPopup != null)
			_suggestPopup.Hide();
	}

	/// <summary>
	/// Hides the page words popup.
	/// </summary>
	public void HidePageWordsPopup()
	{
		if (pageWordsPopup != null)
		   pageWordsPopup.Hide();
	}

	/// <summary>
	/// Processes the mouse click event.
	/// </summary>
	private void mouseClickOnPage(object sender, MouseButtonEventArgs e)
	{
		HideSuggestPopup();
		HidePageWordsPopup();
	}

	/// <summary>
	/// Processes the mouse wheel event.
	/// </summary>
	private void mouseWheelOnPage(object sender, MouseWheelEventArgs e)
	{
		HideSuggestPopup();
		HidePageWordsPopup();
	}

	/// <summary>
	/// Processes the Mouse Enter event.
	/// </summary>
	private void settingsButtonMouseEnter(object sender, MouseEventArgs e)
	{
		SettingsButton.Background = App.GetXamlBrush("SettingsButtonBrush");
	}

	/// <summary>
	/// Processes the Mouse Leave event.
	/// </summary>
	private void settingsButtonMouseLeave(object sender, MouseEventArgs e)
	{
		SettingsButton.Background = ColorTools.TransparentBrush;
	}

	/// <summary>
	/// Invokes when the Settings button is clicked.
	/// </summary>
	private void settingsButtonClicked(object sender, RoutedEventArgs e)
	{
		GeneralTransform t = SettingsButton.TransformToVisual(App.ControlTreeRoot.CurrentPage);
		App.ControlTreeRoot.ShowMainMenu(new Point(
			t.Transform(new Point(0, 0)).X + SettingsButton.ActualWidth,
			t.Transform(new Point(0, 0)).Y + SettingsButton.ActualHeight));
	}
	
	private void optionsButtonClicked(object sender, RoutedEventArgs e)
	{
		Popup popup = new Popup();
		popup.Child = new EditorOptionsMenu();
		
		GeneralTransform t = OptionsButton.TransformToVisual(App.ControlTreeRoot.CurrentPage);
		App.ControlTreeRoot.ShowPopupMenu(popup,
			new Point(t.Transform(new Point(0, 0)).X, t.Transform(new Point(0, 0)).Y + OptionsButton.ActualHeight),
			PopupPlacement.RightTop,
			false);
	}

	private void toolButtonsMouseEnter(object sender, MouseEventArgs e)
	{
		Border border = (Border)sender;
		TableTools tool = (TableTools)int.Parse((string)border.Tag);
		if (tool != selectedTool)
			border.Background = App.GetXamlBrush("HighlightBorderBrush");
	}

	private void toolButtonsMouseLeave(object sender, MouseEventArgs e)
	{
		Border border = (Border)sender;
		TableTools tool = (TableTools)int.Parse((string)border.Tag);
		if (tool != selectedTool)
			border.Background = ColorTools.TransparentBrush;
	}

	// Indicates if the field is a line items group
	private bool isLineItems(DocumentField field)
	{
		return field.Name == "LineItems";
	}

	// Indicates if the field is a matched line items table row
	private bool isMatchedLineItemRow(DocumentField field)
	{
		DocumentTableRow row;
			
		if(field is DocumentTableRow)
		{
			row = (DocumentTableRow)field;
			// A row counts as matched when it has a table block id and a row number of 0 or more,
			// or when any of its descendants has a matched region.
			if (!string.IsNullOrEmpty(row.TableBlockId) && row.RowNumber >= 0) // Matched or user-added row
				return true;
		}

		foreach (DocumentField descendant in field.Descendants)
			foreach (FieldRegion reg in descendant.Regions)
				if (reg.IsMatched)
					return true;
		return false;
	}

	// Finds the first 'Country' template field of the 'BU' or 'Vendor' group if its value is empty.
	// Multi-region Country fields having empty value still have default region with empty value
	private DocumentField findEmptyCountryField(DocumentField lineItem)
	{
		Assertions.ArgumentValid(lineItem != null);
		// This goes up two levels from the line-items field to reach the level whose descendants
		// are searched for BU and Vendor groups.
		DocumentField document = lineItem.Parent.Parent;
		foreach (var ancestor in document.Descendants)
		{
			if (ancestor.Name == "BU" || ancestor.Name == "Vendor")
			{
				foreach (var descendant in ancestor.Descendants)
					if (descendant.Name == "Country" && !descendant.HasFilledValue())
						return descendant;
			}
		}
		return null;
	}

	/// <summary>
	/// Invokes when the Information window with a text field triggering is closed.
	/// </summary>
	/// <param name="sender">The Information window object.</param>
	private void msgBoxClosed(object sender, EventArgs e)
	{
		// Clearing the active field and then setting it back makes the setter run in full.
		// Assigning the same value directly would be ignored by its equality check, so the
		// toolbars and highlight would not refresh after the message box closes.
		DocumentField oldItem = ActiveField;
		ActiveField = null;
		ActiveField = oldItem;
	}

	// Copies "ActiveField" cell value to all rows
	private void copyCellToAllRows()
	{
		// Unlike the copy-cell tool, this copies to every row of the table. It reads the text box
		// first so that unsaved typing is copied too.
		if (_activeField.IsCell && _activeField is DocumentTextField)
		{
			DocumentTextField activeItem = (DocumentTextField)_activeField;

			string currentValue = activeItem.Text;
			bool[] currentUncertainties = activeItem.SymbolUncertainties;
			
			// Read the latest actual version from the editor field
			FieldControl control = App.DocumentEditor.FieldViewEditor.GetControlForField(_activeField);
			if (control != null && control is TextFieldControl)
				((TextFieldControl)control).ValueTextBox.GetText(out currentValue, out currentUncertainties);

			// Copy to all cell rows
			int index = _activeField.GetIndex();
			var operations = new List<IUndoableOperation>();
			foreach (var row in _activeField.Parent.Parent.Descendants)
			{
				// The whole column copy is recorded as one undo step. Rows where SetText made no
				// change add nothing to it.
				IUndoableOperation op = ((DocumentTextField)row.GetDescendant(index))
					.SetText(currentValue, currentUncertainties, activeItem.IsVerified, userChange: false);
				if (op != null)
					operations.Add(op);
			}
			if (operations.Count > 0)
				UndoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));
		}
	}

	// Processes the table tool buttons clicking events
	private void toolButtonsClick(object sender, MouseButtonEventArgs e)
	{
		Border border = (Border)sender;
		TableTools tool = (TableTools)int.Parse((string)border.Tag);

		// Reanalyze/Extrapolate rows
		if (tool == TableTools.ExtrapolateRows || tool ==TableTools.ReanalyzeRows)
		{
			// Extrapolate and reanalyze expect the focus to be on the line-items table, on one
			// of its rows or on a cell of one of its rows.
			Assertions.ArgumentValid(ActiveField != null);
			DocumentField lineItems = isLineItems(ActiveField) ? ActiveField
				: isLineItems(ActiveField.Parent) ? ActiveField.Parent : ActiveField.Parent.Parent;
			Assertions.ArgumentValid(isLineItems(lineItems));

			// Save the current data & set initial focus position
			FieldViewControl.SaveChangesForFocusedField();
			App.InitialFocusFieldIDs.Clear();
			DocumentField current = ActiveField;
			while (current.Parent != null)
			{
				App.InitialFocusFieldIDs.Insert(0, current.Id);
				current = current.Parent;
			}

			// For invoices, a rows operation is blocked while a BU or Vendor Country field is
			// empty. The empty field gets the focus and a message is shown.
			if (_document.Template.IsInvoice)
			{
				DocumentField emptyField = findEmptyCountryField(lineItems);
				if (emptyField != null)
				{
					ActiveField = emptyField;
					InformationChildWindow msgBox = new InformationChildWindow(StrRes.DBSaveErrorCountryEmpty);
					msgBox.Closed += new EventHandler(msgBoxClosed);
					msgBox.Show();
					return;
				}
			}

			TableRowsExtrapolator extrapolator = new TableRowsExtrapolator(_document,
				RegionViewControl, // Need for a region zoom changing (the use case with a focused invisible field is disabled in the UI)
				lineItems.GetIndex(),
				tool == TableTools.ReanalyzeRows);
			extrapolator.Process();
			return;
		}

		// Instance group tools
		if (tool == TableTools.AddInstance)
		{
			border.Background = App.GetXamlBrush("FocusBorderBrush");

			// Obtain parameters
			DocumentGroup parent = null; int index = -1;
			bool createCell = isGroupTableCell(_activeField);
			if (createCell)
			{
				parent = (DocumentGroup)_activeField.Parent.Parent;
				index = _activeField.Parent.GetIndex() + 1;
			}
			else if (isInstanceGroup(_activeField))
			{
				parent = (DocumentGroup)_activeField;
				index = 0;
			}
			else
			{
				parent = (DocumentGroup)_activeField.Parent;
				index = _activeField.GetIndex() + 1;
			}

			// Add an instance
			DocumentField newGroup = parent.AddInstance(index, null);
			UndoableOperations.AddOperation(new AddGroupInstanceOperation(parent, newGroup, index));
			// For a group shown as a table, the first cell of the new row gets the focus rather
			// than the row.
			ActiveField = createCell ? newGroup.GetDescendant(0) : newGroup;

			return;
		}
		if (tool == TableTools.DeleteInstance)
		{
			border.Background = App.GetXamlBrush("FocusBorderBrush");

			// Obtain parameters
			var removedGroups = new List<DocumentField>();
			var removedGroupIndices = new List<int>();
			DocumentField newActiveField = null;
			DocumentGroup parent = null;
			int parentIndex = -1, childIndex = -1;
			if (isGroupTableCell(_activeField))
			{
				parent = (DocumentGroup)_activeField.Parent.Parent;
				childIndex = _activeField.GetIndex();
				parentIndex = _activeField.Parent.GetIndex();
				removedGroups.Add(_activeField.Parent);
				removedGroupIndices.Add(parentIndex);
			}
			else if (isInstanceGroup(_activeField))
			{
				parent = (DocumentGroup)_activeField;
				if (!_activeField.HasDescendants)
					return;

				// Iterate all instance groups
				int currentIndex = 0;
				foreach (var child in _activeField.Descendants)
				{
					removedGroups.Add(child);
					removedGroupIndices.Add(currentIndex);
					currentIndex++;
				}
			}
			else
			{
				parent = (DocumentGroup)_activeField.Parent;
				parentIndex = _activeField.GetIndex();
				removedGroups.Add(_activeField);
				removedGroupIndices.Add(parentIndex);
			}

			// Find the next active field index (prefer a next neighbour)
			if (parentIndex != -1 && parentIndex < parent.Descendants.Count - 1)
				newActiveField = parent.GetDescendant(parentIndex + 1);
			else if (parentIndex > 0)
				newActiveField = parent.GetDescendant(parentIndex - 1);
			else
				newActiveField = parent;
			if (newActiveField != parent && childIndex >= 0)
				newActiveField = newActiveField.GetDescendant(childIndex);
			// The new active field is chosen and set before anything is removed, because the
			// indices used to find it refer to the list before removal.
			ActiveField = newActiveField;

			// Remove instances (all or selected)
			for (int idx = removedGroupIndices.Count - 1; idx >= 0; idx--) // *1
				parent.RemoveInstance(removedGroupIndices[idx]);
			// *1: Iterate descendants backwards to be able to use indices
			//      that will not become invalid while decreasing the List<> size

			// Create undo operation
			UndoableOperations.AddOperation(new DeleteGroupInstancesOperation(parent, removedGroups.ToArray(), removedGroupIndices.ToArray()));

			return;
		}

		// Other tools
		if (tool == TableTools.AddRow || tool == TableTools.CopyRow)
		{
			border.Background = App.GetXamlBrush("FocusBorderBrush");

			// Obtain parameters
			DocumentTable table = null; int index = -1;
			if (_activeField is DocumentTable)
			{
				table = (DocumentTable)_activeField;
				index = 0;
			}
			else if (_activeField is DocumentTableRow)
			{
				table = (DocumentTable)_activeField.Parent;
				index = _activeField.GetIndex() + 1;
			}
			else
			{
				table = (DocumentTable)_activeField.Parent.Parent;
				index = _activeField.Parent.GetIndex() + 1;
			}

			// Add a row
			DocumentTableRow newRow = table.CreateRow(null, index, -1, tool == TableTools.CopyRow && index > 0);
			UndoableOperations.AddOperation(new AddTableRowsOperation(table, null,new DocumentField[] { newRow }, new int[] { index }));

			ActiveField = newRow.GetDescendant(0);
		}
		else if (tool == TableTools.CopyCellCol)
		{
			border.Background = App.GetXamlBrush("FocusBorderBrush");
			copyCellToAllRows();
		}
		else if (tool == TableTools.DeleteRow)
		{
			border.Background = App.GetXamlBrush("FocusBorderBrush");

			// Obtain parameters
			var removedRows = new List<DocumentField>();
			var removedRowIndices = new List<int>();
			DocumentField newActiveField = null;
			DocumentTable table = null;
			if (_activeField is DocumentTable)
			{
				table = (DocumentTable)_activeField;
				newActiveField = table;
				int currentIndex = 0;
				if (!_activeField.HasDescendants)
					return;
				foreach (var descendant in _activeField.Descendants)
				{
					removedRows.Add(descendant);
					removedRowIndices.Add(currentIndex);
					currentIndex++;
				}
			}
			else if (_activeField is DocumentTableRow)
			{
				table = (DocumentTable)_activeField.Parent;
				int removedRowIndex = _activeField.GetIndex();
				removedRows.Add(_activeField);
				removedRowIndices.Add(removedRowIndex);
				// Focus prefers the next row, then the previous one, and falls back to the table.
				// For a cell, the same column is kept in the neighbouring row.
				if (removedRowIndex < table.Descendants.Count - 1)
					newActiveField = table.GetDescendant(removedRowIndex + 1);
				else if (removedRowIndex > 0)
					newActiveField = table.GetDescendant(removedRowIndex - 1);
				else
					newActiveField = table;
			}
			else
			{
				table = (DocumentTable)_activeField.Parent.Parent;
				int removedCellIndex = _activeField.GetIndex();
				int removedRowIndex = _activeField.Parent.GetIndex();
				removedRows.Add(_activeField.Parent);
				removedRowIndices.Add(removedRowIndex);
				if (removedRowIndex < table.Descendants.Count - 1)
					newActiveField = table.GetDescendant(removedRowIndex + 1).GetDescendant(removedCellIndex);
				else if (removedRowIndex > 0)
					newActiveField = table.GetDescendant(removedRowIndex - 1).GetDescendant(removedCellIndex);
				else
					newActiveField = table;
			}

			// The active table region, if any
			TableBorder tableBorder = RegionViewControl.ActiveRegion as TableBorder;

			ActiveField = newActiveField;
			for (int idx = removedRowIndices.Count - 1; idx >= 0; idx--) // *1
				table.RemoveRow(removedRowIndices[idx]);

			UndoableOperations.AddOperation(new DeleteTableRowsOperation(table, tableBorder, removedRows.ToArray(), removedRowIndices.ToArray()));

			if (tableBorder != null)
			{
				tableBorder.UpdateControlCoordinatesFromDocumentField();
			}
		}
		// *1: Iterate descendants backwards to be able to use indices
		//      that will not become invalid while decreasing the List<> size
		else
		{
			// Any tool not handled above is a toggle. Clicking it again deselects it, and clicking
			// another tool moves the highlight to that one.
			if (tool == selectedTool)
			{
				selectedTool = TableTools.None;
				border.Background = App.GetXamlBrush("HighlightBorderBrush");
			}
			else
			{
				if (selectedTool != TableTools.None)
					tools[selectedTool].Background = ColorTools.TransparentBrush;
				border.Background = App.GetXamlBrush("FocusBorderBrush");
				selectedTool = tool;
			}

			updateTableCellZIndices();
		}
	}

	// Processes the mouse button up event of the toolbar buttons
	private void toolButtonUp(object sender, MouseButtonEventArgs e)
	{
		Border border = (Border)sender;
		TableTools tool = (TableTools)int.Parse((string)border.Tag);
		switch (tool)
		{
			case TableTools.AddRow:
			case TableTools.CopyRow:
			case TableTools.DeleteRow:
			case TableTools.CopyCellCol:
			case TableTools.AddInstance:
			case TableTools.DeleteInstance:
				border.Background = App.GetXamlBrush("HighlightBorderBrush");
				break;
		}
	}

	// Sets the Z-order for the table cells to bring the focused one to the top
	private void updateTableCellZIndices()
	{
		updateChildTableCellZIndices(RegionViewControl.CurrentPageBorder);
	}

	// Updates the cell Z-order of the table regions that are direct children of "parent".
	private void updateChildTableCellZIndices(IRegionBorder parent)
	{
		if (parent == null)
			return;
		foreach (IRegionBorder border in parent.ChildBorders)
		{
			if (border is TableBorder)
			{
				((TableBorder)border).UpdateCellZIndices();
			}
		}
	}

	private void poCloseButtonClicked(object sender, RoutedEventArgs e)
	{
		ClosePOItems();
	}

	public void OpenPOItems()
	{
		this.POItemsTitle.Visibility = Visibility.Visible;
		this.PoItemsRow.Height = new GridLength(App.CurrentUserSettings.POItemsRowHeight);
		this.POItemsGrid.Visibility = Visibility.Visible;
		this.POItemsSplitter.Visibility = Visibility.Visible;
	}

	public void ClosePOItems()
	{
		this.POItemsTitleText.Text = "";
		this.POItemsTitle.Visibility = Visibility.Collapsed;
		this.POItemsGrid.Visibility = Visibility.Collapsed;
		this.PoItemsRow.Height = new GridLength(0);
		this.POItemsSplitter.Visibility = Visibility.Collapsed;
	}

	public TableTools SelectedTool
	{
		// When the table toolbar is hidden, no tool is reported as selected, even if one is still
		// recorded.
		get { return TableToolBar.Visibility == Visibility.Visible ? selectedTool : TableTools.None; }
		set
		{
			if (value == selectedTool)
				return;
			// Selecting a tool goes through the same path as a click, so the highlight and the
			// z-order stay in step with it.
			if (value != TableTools.None)
				toolButtonsClick(tools[value], null);
			else
			{
				tools[selectedTool].Background = ColorTools.TransparentBrush;
				selectedTool = TableTools.None;
				updateTableCellZIndices();
			}
		}
	}
}
}
