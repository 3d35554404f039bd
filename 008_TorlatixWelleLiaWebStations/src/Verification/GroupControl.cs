/*
 * Shows a document group field as a collapsible block: a header with an optional expand button and
 * the name, a two-column child grid for child field controls, a summary line shown while collapsed
 * and, for editable non-table instance groups, an add-item link. The constructor builds these
 * pieces and subscribes to field events. AddControlToParentGrid places the children first, then
 * this block into the parent grid, and Clear drops the subscriptions. Add and delete events keep
 * child controls and grid rows matched to the field's descendants, and IsExpanded drives the
 * visibility of every part.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Threading;
using System.Runtime.Serialization.Json;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class GroupControl : FieldControl
	{
		/// <summary>
		/// When true, neither the constructor nor Clear touches DescendantAdded or
		/// DescendantDeleting; both read this flag, so it must not change between them.
		/// </summary>
		private bool skipDescedantNotification = false;
		/// <summary>
		/// Stays null unless the field is a non-section instance group whose instances are not
		/// tables and document data can be modified, so every use checks it.
		/// </summary>
		private TextBlock addNewItemButton = null;
		// Instance group
		private Border _instanceBorder = null;
		/// <summary>
		/// Built only in AddControlToParentGrid for instance fields; a non-null _instanceBorder
		/// switches Focus and the offset methods from the header to the border.
		/// </summary>
		private StackPanel _instanceBorderPanel = null;
		private Button _instanceBorderButton = null;

		public bool IsExpanded 
		{ 
			get { return _isExpanded; } 

			set 
			{
				_isExpanded = value;

				_expandGroupButton.Content = _isExpanded ? NonLocalizedStrings.ExpandedGroupButton : NonLocalizedStrings.CollapsedGroupButton;

				ChildGrid.Height = _isExpanded ? double.NaN : 0;
				// Also hides the enclosing border. The second branch matches the instance wrapper,
				// a StackPanel inside _instanceBorder, so collapsing hides the whole instance
				// including its focus button.
				if (ChildGrid.Parent is Border)
					(ChildGrid.Parent as Border).Visibility = _isExpanded ? Visibility.Visible : Visibility.Collapsed;
				else if (ChildGrid.Parent is StackPanel &&
					(ChildGrid.Parent as StackPanel).Parent is Border)
					((ChildGrid.Parent as StackPanel).Parent as Border).Visibility = _isExpanded ? Visibility.Visible : Visibility.Collapsed;

				summaryTextBlock.Text = generateSummaryText();
				summaryTextBlock.Visibility = _isExpanded || summaryTextBlock.Text.Length == 0 ? Visibility.Collapsed : Visibility.Visible;
				if (addNewItemButton != null)
					addNewItemButton.Visibility = _isExpanded ? Visibility.Visible : Visibility.Collapsed;

				// The image border appears only when expanded and a matched region exists.
				if (image != null)
					imageBorder.Visibility = _isExpanded && findFirstMatchedRegion() != null ? Visibility.Visible : Visibility.Collapsed;

				// For these groups the name turns red while collapsed, signalling format errors
				// hidden inside, and back to black when expanded.
				if (SkipControlAdding && Field.HasFormatErrors())
					_groupNameTextBlock.Foreground = new SolidColorBrush(_isExpanded ? Colors.Black : Colors.Red);
			} 
		}

		public StackPanel GroupNamePanel = new StackPanel();

		private Button _expandGroupButton = new Button();
		
		private TextBlock _groupNameTextBlock = new TextBlock();
		private TextBlock summaryTextBlock = new TextBlock();

		private bool _isExpanded = true;
		private bool bigTitle = false;

		public GroupControl(DocumentField field, FieldControl parent, bool skipControlAdding = false, string title = null, bool _bigTitle = false, bool _skipDescedantNotification = false, bool skipMargins = false, VerificationDocument _document = null)
			: base(field, parent, skipControlAdding, title, false, _document)
		{
			bigTitle = _bigTitle;
			skipDescedantNotification = _skipDescedantNotification;

			// Without a Parent the constructor stops after storing the flags: no child grid,
			// header setup or event subscription happens.
			if (Parent == null)
				return;

			// Built through the overridable CreateChildGrid so derived controls can supply their
			// own grid.
			ChildGrid = CreateChildGrid();
			if (skipMargins)
				ChildGrid.Style = App.GetXamlStyle("ChildGridZeroMarginStyle");

			_groupNameTextBlock.Style = App.GetXamlStyle("DescriptionTextBlockStyle");
			UpdateFieldName(_groupNameTextBlock);
			if (bigTitle)
				_groupNameTextBlock.FontWeight = FontWeights.Bold;

			summaryTextBlock.Style = App.GetXamlStyle("DescriptionTextBlockStyle");
			summaryTextBlock.Text = generateSummaryText();
			summaryTextBlock.Margin = skipMargins ? new Thickness(0) : new Thickness(22, 5, 5, 5);
			summaryTextBlock.Visibility = Visibility.Collapsed;

			// Create the button for adding new item for instance group
			if (field.TemplateField != null && field.TemplateField.Type == TemplateFieldType.InstanceGroup && !(field is DocumentSection))
			{
				TemplateInstanceGroup templateGroup = field.TemplateField as TemplateInstanceGroup;
				// Tables still handled as groups, but add trailing AddItemButton support for standard instance groups only
				if (templateGroup != null && templateGroup.InstanceTemplateField.Type != TemplateFieldType.Table && App.CanModifyDocumentData)
				{
					addNewItemButton = new TextBlock();
					addNewItemButton.Text = string.Format(StrRes.AddNewItemButton, FieldDisplayName);
					addNewItemButton.Style = App.GetXamlStyle("LinkTextBlockStyle");
					addNewItemButton.Margin = skipMargins ? new Thickness(0) : new Thickness(20, 0, 0, 5);
					addNewItemButton.MouseLeftButtonDown += addNewItemButton_MouseLeftButtonDown;
					addNewItemButton.HorizontalAlignment = HorizontalAlignment.Left;
				}
			}

			_expandGroupButton.Style = App.GetXamlStyle("ExpandButtonStyle");
			_expandGroupButton.Content = NonLocalizedStrings.ExpandedGroupButton;

			GroupNamePanel.Orientation = Orientation.Horizontal;

			// Only instance groups, groups with descendants and tables get the expand button and
			// click handlers; any other group shows a name that cannot be toggled.
			bool deletableField = field.TemplateField != null && field.TemplateField.Type == TemplateFieldType.InstanceGroup;
			if (deletableField || field.HasDescendants || field is DocumentTable)
			{
				_groupNameTextBlock.MouseLeftButtonDown += groupNameTextBlockClicked;
				summaryTextBlock.MouseLeftButtonDown += summaryBlockClicked;
				_expandGroupButton.Click += expandGroupButtonClicked;
				_expandGroupButton.GotFocus += expandGroupButton_GotFocus;

				GroupNamePanel.Children.Add(_expandGroupButton);
			}
			GroupNamePanel.Children.Add(_groupNameTextBlock);

			// With no XML layout on the parent, a section that is its parent's only descendant
			// gets no header row.
			if (parent.XmlLayout == null && field.TemplateField.Type == TemplateFieldType.Section && field.Parent.Descendants.Count == 1)
				GroupNamePanel.Visibility = Visibility.Collapsed;

			if (!skipDescedantNotification)
			{
				if (deletableField)
				{
					// Instance groups follow instances being added and deleted so the child grid
					// can be updated in place.
					field.DescendantDeleting += instanceDeleting;
					field.DescendantAdded += instanceAdded;
				}
			}

			field.RegionChanged += fieldRegionChanged;
		}
		
		/// <summary>
		/// Undoes the constructor's subscriptions using the same flag and deletableField test, so
		/// the handlers that were added are the ones removed; until then the field's events keep
		/// referencing this control.
		/// </summary>
		public void Clear()
		{
			Field.RegionChanged -= fieldRegionChanged;

			bool deletableField = Field.TemplateField != null && Field.TemplateField.Type == TemplateFieldType.InstanceGroup;
			if (!skipDescedantNotification)
			{
				if (deletableField)
				{
					Field.DescendantDeleting -= instanceDeleting;
					Field.DescendantAdded -= instanceAdded;
				}
			}
		}

		private void fieldRegionChanged(object sender, EventArgs e)
		{
			UpdateFieldName(_groupNameTextBlock);
			if (image != null)
			{
				imageBorder.Visibility = _isExpanded && findFirstMatchedRegion() != null ? Visibility.Visible : Visibility.Collapsed;
				showPicture();
			}
		}

		void _expandGroupButton_LostFocus(object sender, RoutedEventArgs e)
		{
			if (App.DocumentEditor != null)
				App.DocumentEditor.ActiveField = App.DocumentEditor.ActiveField; // Hack for restore lost focus
		}

		void expandGroupButton_GotFocus(object sender, RoutedEventArgs e)
		{
			if (App.DocumentEditor != null) 
				App.DocumentEditor.ActiveField = Field;
		}

		void instanceBorderButton_GotFocus(object sender, RoutedEventArgs e)
		{
			if (App.DocumentEditor != null)
				App.DocumentEditor.ActiveField = Field;
		}

		void addNewItemButton_MouseLeftButtonDown(object sender, MouseButtonEventArgs e)
		{
			// A table gets a new row appended at index Descendants.Count, any other group a new
			// instance; either way the addition and its index are recorded in the undoable
			// operations.
			DocumentField addedField = null;
			if (Field is DocumentTable)
			{
				DocumentTable table = (DocumentTable)Field;
				addedField = table.CreateRow(null, table.Descendants.Count, -1);
				App.DocumentEditor.UndoableOperations.AddOperation(
					new AddTableRowsOperation(table, null, new DocumentField[] { addedField }, new int[] { addedField.GetIndex() }));
			}
			else
			{
				DocumentGroup group = (DocumentGroup)Field;
				addedField = group.AddInstance();
				App.DocumentEditor.UndoableOperations.AddOperation(new AddGroupInstanceOperation(group, addedField, addedField.GetIndex()));
			}

			// Если новая строка таблицы - переключиться на первую ячейку (и на строку) для удобства редактирования
			App.DocumentEditor.ActiveField = addedField.TemplateField is TemplateGroup && ((TemplateGroup)addedField.TemplateField).ShowAsTable ? addedField.GetDescendant(0) : addedField;
		}

		/// <summary>
		/// Runs after the field has gained the descendant at e.Index: creates its control with this
		/// group as parent and places it into the grid.
		/// </summary>
		void instanceAdded(object sender, DescedantEventArgs e)
		{
			FieldControl fc = App.DocumentEditor.FieldViewEditor.CreateInstanceControl(Field.GetDescendant(e.Index), this);
			fc.AddControlToParentGrid();
		}

		/// <summary>
		/// Runs while GetDescendant(e.Index) still finds the instance. Each instance sits in the
		/// ChildGrid row equal to its index: deleting index 1 of rows 0 to 3 removes row 1's
		/// elements, renumbers rows 2 and 3 to 1 and 2, and drops one row definition.
		/// </summary>
		void instanceDeleting(object sender, DescedantEventArgs e)
		{
			DocumentField field = Field.GetDescendant(e.Index);
			// Stops right after Remove so Children is not enumerated after being modified.
			foreach (FieldControl fc in Children)
			{
				if (fc.Field == field)
				{
					clearControlFromView(fc);
					Children.Remove(fc);
					break;
				}
			}

			// Delete element from grid
			int rowIndex;
			// Elements are collected first because removing them while iterating
			// ChildGrid.Children would break the enumeration.
			List<FrameworkElement> children = new List<FrameworkElement>();
			foreach (FrameworkElement child in ChildGrid.Children)
			{
				rowIndex = Grid.GetRow(child);
				if (rowIndex == e.Index)
					children.Add(child);
				else if (rowIndex > e.Index)
					Grid.SetRow(child, rowIndex - 1);
			}

			foreach (FrameworkElement child in children)
				ChildGrid.Children.Remove(child);
			ChildGrid.RowDefinitions.RemoveAt(e.Index);
		}

		/// <summary>
		/// Clears the subtree depth-first; if the active field belonged to it, the active field
		/// falls back to this group before the control leaves the view editor.
		/// </summary>
		private void clearControlFromView(FieldControl control)
		{
			foreach (FieldControl fc in control.Children)
				clearControlFromView(fc);

			// Сброс ActiveField при удалении или изменении
			if (App.DocumentEditor.ActiveField == control.Field)
				App.DocumentEditor.ActiveField = Field;

			App.DocumentEditor.FieldViewEditor.RemoveFieldControl(control);
		}

		/// <summary>
		/// Children are sized and placed into this group's child grid first, even when
		/// SkipControlAdding keeps the group's own elements out of the parent grid.
		/// </summary>
		public override void AddControlToParentGrid()
		{
			UpdateFieldTextSize();
			foreach (FieldControl child in Children)
			{
				child.UpdateFieldTextSize();
				child.AddControlToParentGrid();
			}

			if (SkipControlAdding)
				return;

			if (Parent != null)
			{
				// An instance becomes a single bordered row at its own index, with a blank 15-wide
				// button before the child grid as its focus target; other groups append header,
				// child grid, summary and add link as separate rows in that order.
				if (Field.IsInstance)
				{
					_instanceBorderButton = new Button();
					_instanceBorderButton.Content = "";
					_instanceBorderButton.Width = 15;
					_instanceBorderButton.GotFocus += instanceBorderButton_GotFocus;

					_instanceBorderPanel = new StackPanel();
					_instanceBorderPanel.Orientation = Orientation.Horizontal;
					_instanceBorderPanel.Children.Add(_instanceBorderButton);
					_instanceBorderPanel.Children.Add(ChildGrid);

					_instanceBorder = new Border();
					_instanceBorder.Style = App.GetXamlStyle("FieldGroupBorderStyle");
					_instanceBorder.Margin = new Thickness(0, 2, 0, 2);
					_instanceBorder.Child = _instanceBorderPanel;

					AddTwoColumnRowToGrid(_instanceBorder, ParentGrid, Field.GetIndex());
				}
				else
				{
					AddTwoColumnRowToGrid(GroupNamePanel, ParentGrid);
					AddTwoColumnRowToGrid(ChildGrid, ParentGrid);
					AddTwoColumnRowToGrid(summaryTextBlock, ParentGrid);
					if (addNewItemButton != null)
						AddTwoColumnRowToGrid(addNewItemButton, ParentGrid);
				}
			}
		}

		/// <summary>
		/// Only refreshes while collapsed; when expanded, the IsExpanded setter rebuilds the
		/// summary on the next toggle.
		/// </summary>
		public void UpdateSummary()
		{
			if (!IsExpanded)
			{
				SummaryTextBlock.Text = generateSummaryText();
				summaryTextBlock.Visibility = summaryTextBlock.Text.Length == 0 ? Visibility.Collapsed : Visibility.Visible;
			}
		}
		
		public override void Focus()
		{
			if (_instanceBorderButton != null)
				_instanceBorderButton.Focus();
			else
				_expandGroupButton.Focus();
		}

		public override void FocusLost()
		{
		}

		/// <summary>
		/// The offset methods report, relative to rootGrid, the instance border's edges or, for
		/// other groups, the name block's top-left; bottom and right then add the expand button's
		/// height and width, not the name's.
		/// </summary>
		public override double GetControlTopOffset(Grid rootGrid)
		{
			if (_instanceBorder != null)
			{
				GeneralTransform gt = _instanceBorder.TransformToVisual(rootGrid);
				Point p = gt.Transform(new Point(0, 0));
				return p.Y;
			}
			else
			{
				GeneralTransform gt = _groupNameTextBlock.TransformToVisual(rootGrid);
				return gt.Transform(new Point(0, 0)).Y;
			}
		}

		public override double GetControlBottomOffset(Grid rootGrid)
		{
			if (_instanceBorder != null)
			{
				GeneralTransform gt = _instanceBorder.TransformToVisual(rootGrid);
				Point p = gt.Transform(new Point(0, 0));
				return p.Y + _instanceBorder.ActualHeight;
			}
			else
			{
				GeneralTransform gt = _groupNameTextBlock.TransformToVisual(rootGrid);
				return gt.Transform(new Point(0, 0)).Y + _expandGroupButton.ActualHeight;
			}
		}

		public override double GetControlLeftOffset(Grid rootGrid)
		{
			if (_instanceBorder != null)
			{
				GeneralTransform gt = _instanceBorder.TransformToVisual(rootGrid);
				Point p = gt.Transform(new Point(0, 0));
				return p.X;
			}
			else
			{
				GeneralTransform gt = _groupNameTextBlock.TransformToVisual(rootGrid);
				return gt.Transform(new Point(0, 0)).X;
			}
		}

		public override double GetControlRightOffset(Grid rootGrid)
		{
			if (_instanceBorder != null)
			{
				GeneralTransform gt = _instanceBorder.TransformToVisual(rootGrid);
				Point p = gt.Transform(new Point(0, 0));
				return p.X + _instanceBorder.ActualWidth;
			}
			else
			{
				GeneralTransform gt = _groupNameTextBlock.TransformToVisual(rootGrid);
				return gt.Transform(new Point(0, 0)).X + _expandGroupButton.ActualWidth;
			}
		}

		/// <summary>
		/// A group holds no value of its own, so saving only cascades to child controls.
		/// </summary>
		public override void SaveValueToDocumentField()
		{
			foreach (FieldControl fieldControl in Children)
				fieldControl.SaveValueToDocumentField();
		}

		public override void UpdateFromDocumentField()
		{
			if (image != null)
				showPicture();
		}

		public override void ConfirmField()
		{
		}

		/// <summary>
		/// A big title is 5 larger than the mapped size for the user's setting; a mapped 12 gives
		/// 17.
		/// </summary>
		public override void UpdateFieldTextSize()
		{
			if (bigTitle)
				_groupNameTextBlock.FontSize = FieldView.FieldTextSizeFontMapping[App.CurrentUserSettings.FieldTextSize] + 5;
			else
				SetControlFontSize(_groupNameTextBlock);
			SetControlFontSize(summaryTextBlock);
			if (addNewItemButton != null)
				SetControlFontSize(addNewItemButton);

			updateChildrenFieldTextSize(ChildGrid);
			if (image != null)
				showPicture();
		}

		/// <summary>
		/// Walks nested panels recursively. TextBlocks are resized only when their Tag is a bool,
		/// true meaning the big size and false the normal one; untagged ones keep their size.
		/// Buttons with string content are resized unless it equals the expanded or collapsed group
		/// button text.
		/// </summary>
		private void updateChildrenFieldTextSize(Panel container)
		{
			object cntrlTag;
			foreach (UIElement elem in container.Children)
			{
				if (elem is Panel)
				{
					updateChildrenFieldTextSize(elem as Panel);
				}
				else if (elem is TextBlock)
				{
					cntrlTag = (elem as TextBlock).Tag;
					if (cntrlTag != null && cntrlTag is bool)
					{
						if ((bool)cntrlTag)
							(elem as TextBlock).FontSize = FieldView.FieldTextSizeFontMapping[App.CurrentUserSettings.FieldTextSize] + 5;
						else
							SetControlFontSize(elem as TextBlock);
					}
				}
				else if (elem is Button)
				{
					Button el = elem as Button;
					if (el.Content is string)
					{
						string content = (string)el.Content;
						if (content != NonLocalizedStrings.ExpandedGroupButton && content != NonLocalizedStrings.CollapsedGroupButton)
							SetControlFontSize(el);
					}
				}
			}
		}

		public TextBlock SummaryTextBlock
		{
			get { return summaryTextBlock; }
		}

		public TextBlock AddNewItemButton
		{
			get { return addNewItemButton; }
		}

		/// <summary>
		/// The first column sizes to its content and the second takes the remaining width.
		/// </summary>
		protected virtual Grid CreateChildGrid()
		{
			Grid grid = new Grid();
			grid.Style = App.GetXamlStyle("ChildGridStyle");

			ColumnDefinition colDef1 = new ColumnDefinition();
			colDef1.Width = new GridLength(0, GridUnitType.Auto);
			grid.ColumnDefinitions.Add(colDef1);

			ColumnDefinition colDef2 = new ColumnDefinition();
			colDef2.Width = new GridLength(1, GridUnitType.Star);
			grid.ColumnDefinitions.Add(colDef2);

			return grid;
		}

		/// <summary>
		/// A click on a collapsed group expands it. On an expanded one it collapses only if the
		/// expand button already has focus, so the first click just focuses and a second click
		/// collapses.
		/// </summary>
		private void groupNameTextBlockClicked(object sender, MouseButtonEventArgs e)
		{
			if(!IsExpanded || FocusManager.GetFocusedElement() == _expandGroupButton)
				IsExpanded = !IsExpanded;

			// Focus moves to the expand button 100 ms later through a one-shot timer (delayedFocus
			// stops and unhooks it), which also makes this the active field via GotFocus.
			DispatcherTimer dt = new DispatcherTimer(); 
			dt.Interval = System.TimeSpan.FromMilliseconds(100);
			dt.Tick += delayedFocus;
			dt.Start();
		}

		void delayedFocus(object sender, EventArgs e)
		{
			DispatcherTimer dt = sender as DispatcherTimer;
			dt.Stop();
			dt.Tick -= delayedFocus;
			_expandGroupButton.Focus();
		}

		private void summaryBlockClicked(object sender, MouseButtonEventArgs e)
		{
			IsExpanded = !IsExpanded;
		}

		private void expandGroupButtonClicked(object sender, RoutedEventArgs e)
		{
			IsExpanded = !IsExpanded;
		}

		/// <summary>
		/// Linear search of the child controls by field reference; null when none matches.
		/// </summary>
		private FieldControl findChild(DocumentField field)
		{
			foreach (FieldControl item in Children)
				if (item.Field == field)
					return item;
			return null;
		}

		/// <summary>
		/// Appends the field's text with a ", " separator and skips empty values. A field with a
		/// text control uses the text in its box; otherwise text fields give Text, a checkmark
		/// group its checked display names joined by "|", a checkmark Yes or No: "A" plus checked X
		/// and Y gives "A, X|Y".
		/// </summary>
		private void aggregateFieldText(DocumentField field, ref string text)
		{
			string fieldText = "";

			FieldControl fc = findChild(field);
			if (fc != null && fc is TextFieldControl)
			{
				bool[] digitFormatsMismatch;
				(fc as TextFieldControl).ValueTextBox.GetText(out fieldText, out digitFormatsMismatch);
			}
			else if (field is DocumentTextField)
				fieldText = (field as DocumentTextField).Text;
			else if (field is DocumentCheckmarkGroup)
			{
				foreach (DocumentCheckmark item in field.Descendants)
				{
					if (item.Value)
					{
						if (fieldText.Length > 0)
							fieldText += "|";
						fieldText += item.DisplayName;
					}
				}
			}
			else if (field is DocumentCheckmark)
				fieldText = (field as DocumentCheckmark).Value ? StrRes.Yes : StrRes.No;

			if (fieldText.Length > 0)
			{
				if (text.Length > 0)
					text += ", ";

				text += fieldText;
			}
		}

		/// <summary>
		/// Collects descendants marked IsSummary. If an instance group has none, nested groups
		/// contribute their IsSummary children and every other descendant is added as is. Summary
		/// fields that are all empty give "None"; with none at all the result is empty and the
		/// summary stays hidden.
		/// </summary>
		private string generateSummaryText()
		{
			string summaryText = "";
			bool summaryFieldExists = false;

			foreach (DocumentField field in Field.Descendants)
			{
				if (field.TemplateField.IsSummary)
				{
					summaryFieldExists = true;
					aggregateFieldText(field, ref summaryText);
				}
			}

			// Если, возможно, лэйаут XML (при этом ищем подходящие фильды), то вычленим плоские филды и попробуем взять summary оттуда
			if (!summaryFieldExists && Field.TemplateField.Type == TemplateFieldType.InstanceGroup)
			{
				foreach (DocumentField xmlChildField in Field.Descendants)
				{
					if ((xmlChildField as DocumentGroup) != null)
					{
						// Здесь ищем и соавгрегируем между собой подходящие ("талантливые, но неочевидные") филды
						foreach (DocumentField flatChildField in xmlChildField.Descendants)
						{
							if (flatChildField.TemplateField.IsSummary)
							{
								summaryFieldExists = true;
								aggregateFieldText(flatChildField, ref summaryText);
							}
						}
						continue;
					}

					// Это родной, т.е. нативный, плоский филд, попавший сюда как есть - его и аггрегируем в итоговую строку
					aggregateFieldText(xmlChildField, ref summaryText);
				}
			}

			if (summaryText.Length == 0 && summaryFieldExists)
				summaryText = "None";
			return summaryText;
		}
	}
}
