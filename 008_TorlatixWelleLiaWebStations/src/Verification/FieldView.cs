/*
 * Turns XML layout items into WPF elements for the verification field view. Each builder reads the
 * item's id (or ownerId), finds the matching visible DocumentField under the parent field, and
 * wraps it in the right field control. It registers that control in _fieldControls and returns the
 * element the caller places in the layout. Title and field-picture borders may be built before or
 * after their field's control. If the control already exists the border is filled at once;
 * otherwise it waits in _fieldTitleBorders or _fieldPictureBorders until the control is built,
 * then is filled and removed from the map. Font choices for the created elements are recorded in
 * ControlFontMapping. Multi-item layouts arrange several child items into Grid columns and stacked
 * rows.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media;
using System.Windows.Media.Animation;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public partial class FieldView : UserControl
    {
        /// <summary>
        /// Builds a GroupControl for an instance group that the caller has already resolved, so no
        /// id lookup is done. Returns a panel holding the group's child grid, the optional add-new
        /// button and the summary text, with expansion decided by needGroupExpand.
        /// </summary>
        private FrameworkElement createInstanceGroupForForLayoutItem(DocumentGroup instanceGroup, XElement item, DocumentField parentField)
        {
            // The parent field's control must already be in _fieldControls, or this indexer lookup
            // fails.
            GroupControl groupControl = new GroupControl(instanceGroup, _fieldControls[parentField], true, null, false, false, true, null);
            groupControl.XmlLayout = item;

            // The control is registered before its children are built and before pending title
            // borders are checked. A title border created later for this group can then find the
            // control through ContainsKey instead of being parked.
            _fieldControls.Add(instanceGroup, groupControl);

            createChildControls(instanceGroup, groupControl);

            // A caption built earlier for this group by the static-text builder is waiting here.
            // It is completed now and removed, so it is neither filled twice nor left empty.
            if (_fieldTitleBorders.ContainsKey(instanceGroup))
            {
                Border border = _fieldTitleBorders[instanceGroup];
                updateTitleBorder(border, groupControl);
                _fieldTitleBorders.Remove(instanceGroup);
            }

            StackPanel panel = new StackPanel();
            panel.Style = App.GetXamlStyle("SuggestPopupPanelStyle");
            panel.Children.Add(groupControl.ChildGrid);

            // Only groups that offer adding items expose a button. Its font comes from the layout
            // item, while the summary line below always uses the template's control font.
            if (groupControl.AddNewItemButton != null)
            {
                panel.Children.Add(groupControl.AddNewItemButton);
                ControlFontMapping.Add(groupControl.AddNewItemButton, getFontDesc(item, false));
            }
            panel.Children.Add(groupControl.SummaryTextBlock);
            ControlFontMapping.Add(groupControl.SummaryTextBlock, _document.Template.ControlFont);

            groupControl.IsExpanded = needGroupExpand(instanceGroup, item);

            return panel;
        }

        /// <summary>
        /// Builds a GroupControl for the field whose positive id is given in the layout item.
        /// Returns null when the id is zero or negative, or when the field is missing or hidden.
        /// </summary>
        private FrameworkElement createGroupControlForLayoutItem(XElement item, DocumentField parentField)
        {
            int id = item.SafeKeyIntValue("id");

            if (id > 0)
            {
                DocumentField field = findFieldByID(parentField, id);

                if (field != null && field.IsVisible)
                {
                    GroupControl groupControl = new GroupControl(field, _fieldControls[parentField], true, null, false, false, true, null);
                    groupControl.XmlLayout = item;

                    _fieldControls.Add(field, groupControl);

                    createChildControls(field, groupControl);

                    if (_fieldTitleBorders.ContainsKey(field))
                    {
                        Border border = _fieldTitleBorders[field];
                        updateTitleBorder(border, groupControl);
                        _fieldTitleBorders.Remove(field);
                    }

                    StackPanel panel = new StackPanel();
                    panel.Style = App.GetXamlStyle("SuggestPopupPanelStyle");

                    // Inside a section, a group that is not an instance group gets its child grid
                    // framed in a bordered panel, and no add-new button is shown. Every other case
                    // places the grid directly and appends the button when the control exposes
                    // one.
                    if ((parentField.Section != null) && (field.TemplateField.Type != TemplateFieldType.InstanceGroup))
                    {
                        Border border = new Border();
                        border.Child = groupControl.ChildGrid;
                        border.Style = App.GetXamlStyle("FieldGroupBorderStyle");

                        StackPanel borderPanel = new StackPanel();
                        borderPanel.Style = App.GetXamlStyle("TextFieldValuePanelStyle");
                        borderPanel.Children.Add(border);

                        panel.Children.Add(borderPanel);
                    }
                    else
                    {
                        panel.Children.Add(groupControl.ChildGrid);

                        if (groupControl.AddNewItemButton != null)
                        {
                            panel.Children.Add(groupControl.AddNewItemButton);
                            ControlFontMapping.Add(groupControl.AddNewItemButton, getFontDesc(item, false));
                        }
                    }

                    panel.Children.Add(groupControl.SummaryTextBlock);
                    ControlFontMapping.Add(groupControl.SummaryTextBlock, _document.Template.ControlFont);

                    // Expansion is only decided for fields inside a section. Elsewhere the control
                    // keeps whatever IsExpanded state it was constructed with.
                    if (parentField.Section != null)
                    {
                        groupControl.IsExpanded = needGroupExpand(field, item);
                    }

                    return panel;
                }
            }

            return null;
        }

        /// <summary>
        /// Builds a TableControl for the field with the given positive id, or returns null if it
        /// cannot be resolved or is hidden. A real DocumentTable is returned as a bordered grid
        /// alone. Otherwise the field is treated as an instance group whose instance template is a
        /// TemplateGroup: that template is switched to table display and wrapped with the add-new
        /// button and summary.
        /// </summary>
        private FrameworkElement createTableControlForLayoutItem(XElement item, DocumentField parentField)
        {
            int id = item.SafeKeyIntValue("id");

            if (id > 0)
            {
                DocumentField field = findFieldByID(parentField, id);

                if (field != null && field.IsVisible)
                {
                    // HideableColumnIds is a comma-separated id list. For example "3,,7" gives {3,
                    // 7}, because empty segments are skipped. A segment that is not a whole number
                    // makes Int32.Parse throw a FormatException.
                    HashSet<int> hiddenColumnIDs = new HashSet<int>();
                    string ids = item.SafeKeyValue("HideableColumnIds");
                    foreach (string strid in ids.Split(','))
                    {
                        if (strid.Length > 0)
                        {
                            hiddenColumnIDs.Add(Int32.Parse(strid));
                        }
                    }

                    TableControl tableControl = new TableControl(field, _fieldControls[parentField], true, null, false, getFontDesc(item, false), hiddenColumnIDs, _document);
                    _fieldControls.Add(field, tableControl);

                    // Cells are created after the control is registered and before any pending
                    // title border is attached, matching the order used for groups.
                    createTableCells(field, tableControl);

                    if (_fieldTitleBorders.ContainsKey(field))
                    {
                        Border border = _fieldTitleBorders[field];
                        updateTitleBorder(border, tableControl);
                        _fieldTitleBorders.Remove(field);
                    }

                    Border tableBorder = new Border();
                    tableBorder.Style = App.GetXamlStyle("TableBorderStyle");
                    tableBorder.Margin = new Thickness(0, 0, 0, 0);
                    tableBorder.Child = tableControl.ChildGrid;

                    // Both branches compute expansion the same way. Only the non-table branch
                    // changes the shared template's ShowAsTable flag and adds the button and
                    // summary around the bordered grid.
                    if (field is DocumentTable)
                    {
                        tableControl.IsExpanded = needGroupExpand(field, item);

                        return tableBorder;
                    }
                    else
                    {
                        ((((field.TemplateField as TemplateInstanceGroup).InstanceTemplateField) as TemplateGroup).ShowAsTable) = true;

                        StackPanel panel = new StackPanel();
                        panel.Style = App.GetXamlStyle("SuggestPopupPanelStyle");
                        panel.Children.Add(tableBorder);

                        if (tableControl.AddNewItemButton != null)
                        {
                            // The add-new button's margin is cleared so it sits flush under the
                            // table border.
                            tableControl.AddNewItemButton.Margin = new Thickness(0);
                            panel.Children.Add(tableControl.AddNewItemButton);
                            ControlFontMapping.Add(tableControl.AddNewItemButton, getFontDesc(item, false));
                        }
                        panel.Children.Add(tableControl.SummaryTextBlock);
                        ControlFontMapping.Add(tableControl.SummaryTextBlock, _document.Template.ControlFont);

                        tableControl.IsExpanded = needGroupExpand(field, item);

                        return panel;
                    }
                }
            }

            return null;
        }

        /// <summary>
        /// Builds a PictureControl for the field with the given positive id. Group fields are
        /// handed to the instance-group builder instead, so a picture item can also stand for a
        /// repeating group.
        /// </summary>
        private FrameworkElement createPictureControlForLayoutItem(XElement item, DocumentField parentField)
        {
            int id = item.SafeKeyIntValue("id");

            if (id > 0)
            {
                DocumentField field = findFieldByID(parentField, id);

                if (field != null && field.IsVisible)
                {
                    if (field is DocumentGroup)
                    {
                        return createInstanceGroupForForLayoutItem(field as DocumentGroup, item, parentField);
                    }

                    PictureControl pictureControl = new PictureControl(field, _fieldControls[parentField], _document, true);
                    _fieldControls.Add(field, pictureControl);

                    if (_fieldTitleBorders.ContainsKey(field))
                    {
                        Border border = _fieldTitleBorders[field];
                        updateTitleBorder(border, pictureControl);
                        _fieldTitleBorders.Remove(field);
                    }

                    // Maps the image border back to its PictureControl, so code that later
                    // receives only the border can reach the control behind it.
                    _pictureControlBorders.Add(pictureControl.ImageBorder, pictureControl);

                    return pictureControl.ImageBorder;
                }
            }

            return null;
        }

        /// <summary>
        /// Builds a CheckmarkGroupControl shown as a combo box. With showControlImage set, as when
        /// called from the multi-item path, a group field yields null instead of an instance-group
        /// panel.
        /// </summary>
        private FrameworkElement createComboBoxControlForLayoutItem(XElement item, DocumentField parentField, bool showControlImage = false)
        {
            int id = item.SafeKeyIntValue("id");

            if (id > 0)
            {
                DocumentField field = findFieldByID(parentField, id);

                if (field != null && field.IsVisible)
                {
                    if (field is DocumentGroup)
                    {
		      if (showControlImage)
		      {
			  return null;
		      }
                      return createInstanceGroupForForLayoutItem(field as DocumentGroup, item, parentField);
                    }
                    // Assumes parentField.Section is set. The flag passed here is true only for
                    // the field named "InvoiceType" inside an invoice section.
                    CheckmarkGroupControl checkmarkGroupControl = new CheckmarkGroupControl(field, _fieldControls[parentField], true, ((parentField.Section.TemplateField as TemplateSection).IsInvoice && field.Name == "InvoiceType"), getLayoutItemWidth(item), showControlImage, _document);
                    _fieldControls.Add(field, checkmarkGroupControl);
                    ControlFontMapping.Add(checkmarkGroupControl.ValueComboBox, getFontDesc(item, false));

                    if (_fieldTitleBorders.ContainsKey(field))
                    {
                        Border border = _fieldTitleBorders[field];
                        updateTitleBorder(border, checkmarkGroupControl);
                        _fieldTitleBorders.Remove(field);
                    }

                    // A negative margin of 7 on every side lets the focus border extend 7 units
                    // past the layout slot it is given.
                    checkmarkGroupControl.FocusBorder.Margin = new Thickness(-7, -7, -7, -7);
                    return checkmarkGroupControl.FocusBorder;
                }
            }

            return null;
        }

        /// <summary>
        /// Same flow as the combo-box builder, but for a single CheckmarkControl. Group fields
        /// again go to the instance-group builder, or yield null in image mode.
        /// </summary>
        private FrameworkElement createCheckBoxControlForLayoutItem(XElement item, DocumentField parentField, bool showControlImage = false)
        {
            int id = item.SafeKeyIntValue("id");

            if (id > 0)
            {
                DocumentField field = findFieldByID(parentField, id);

                if (field != null && field.IsVisible)
                {
                    if (field is DocumentGroup)
                    {
		      if (showControlImage)
		      {
			  return null;
		      }
                      return createInstanceGroupForForLayoutItem(field as DocumentGroup, item, parentField);
                    }
                    CheckmarkControl checkmarkControl = new CheckmarkControl(field, _fieldControls[parentField], true, showControlImage, _document);
                    _fieldControls.Add(field, checkmarkControl);

                    if (_fieldTitleBorders.ContainsKey(field))
                    {
                        Border border = _fieldTitleBorders[field];
                        updateTitleBorder(border, checkmarkControl);
                        _fieldTitleBorders.Remove(field);
                    }

                    checkmarkControl.FocusBorder.Margin = new Thickness(-7, -7, -7, -7);
                    return checkmarkControl.FocusBorder;
                }
            }

            return null;
        }

        /// <summary>
        /// Builds a TextFieldControl for the field with the given positive id. It widens the value
        /// box slightly, attaches extra behaviour for invoice vendor ids, and for an invoice
        /// "Status" field adds a "..." button beside the value.
        /// </summary>
        private FrameworkElement createTextBoxControlForLayoutItem(XElement item, DocumentField parentField, bool showControlImage = false)
        {
            int id = item.SafeKeyIntValue("id");

            if (id > 0)
            {
                DocumentField field = findFieldByID(parentField, id);

                if (field != null && field.IsVisible)
                {
                    if (field is DocumentGroup)
                    {
		      if (showControlImage)
		      {
			  return null;
		      }
                      return createInstanceGroupForForLayoutItem(field as DocumentGroup, item, parentField);
                    }
                    bool isStatusField = (parentField.Section.TemplateField as TemplateSection).IsInvoice && field.Name == "Status";
                    // A positive layout width gains 2, and a status field then loses 25 but never
                    // drops below 30. For example, 100 becomes 102 for a normal field and 77 for
                    // status, while 40 becomes 42 and then 30 for status. Zero or negative widths
                    // pass through unchanged.
                    int width = getLayoutItemWidth(item);
                    if (width > 0)
                    {
                        width += 2;
                        if (isStatusField)
                        {
                            width = Math.Max(30, width - 25);
                        }
                    }
                    TextFieldControl textFieldControl = new TextFieldControl(field, _fieldControls[parentField], true, null, width, showControlImage, _document, true);
                    _fieldControls.Add(field, textFieldControl);
                    ControlFontMapping.Add(textFieldControl.ValueTextBox, getFontDesc(item, false));

                    // Only the "VendorId" field inside an invoice section's "Vendor" group reacts
                    // to every edit of its value.
                    if ((parentField.Section.TemplateField as TemplateSection).IsInvoice && parentField.Name == "Vendor" && field.Name == "VendorId")
                    {
                        textFieldControl.ValueTextBox.ContentChanged += valueTextBox_ContentChanged;
                    }

                    if (_fieldTitleBorders.ContainsKey(field))
                    {
                        Border border = _fieldTitleBorders[field];
                        updateTitleBorder(border, textFieldControl);
                        _fieldTitleBorders.Remove(field);
                    } 
                    // A field picture placed before this text box in the layout is parked in
                    // _fieldPictureBorders. It is filled now with the control's image and removed
                    // from that map.
                    if (_fieldPictureBorders.ContainsKey(field))
                    {
                        Border border = _fieldPictureBorders[field];
                        updateFieldPictureBorder(border, textFieldControl);
                        _fieldPictureBorders.Remove(field);
                    }

                    // The button's Tag carries the section, so the click handler knows which
                    // section's status to change. The panel's right margin is 0, unlike the -7
                    // used elsewhere, leaving the button in its normal position.
                    if (isStatusField)
                    {
                        Button statusChangeButton = new Button();
                        statusChangeButton.Tag = parentField.Section;
                        statusChangeButton.Content = "...";
                        statusChangeButton.Style = App.GetXamlStyle("SuggestButtonStyle"); 
                        statusChangeButton.Padding = new Thickness(6,3,6,3);
                        statusChangeButton.Click += statusChangeButton_Click;

                        StackPanel panel = new StackPanel();
                        panel.Style = App.GetXamlStyle("TextFieldValuePanelStyle");
                        panel.VerticalAlignment = VerticalAlignment.Top;
                        panel.Children.Add(textFieldControl.ValuePanel);
                        panel.Children.Add(statusChangeButton);
                        panel.Margin = new Thickness(-7, -7, 0, -7);
                        return panel;
                    }

                    // The right margin is 0 when the field has suggestions or is a line-item id,
                    // and -7 otherwise. The cast assumes every non-group field reaching this point
                    // is a DocumentTextField.
                    textFieldControl.ValuePanel.Margin = new Thickness(-7, -7, (field as DocumentTextField).HasSuggests || field.IsLineItemId ? 0 : -7, -7);
                    return textFieldControl.ValuePanel;
                }
            }

            return null;
        }

        /// <summary>
        /// Builds the placeholder border for a field's picture, keyed by ownerId rather than id,
        /// with no check that the id is positive.
        /// </summary>
        private FrameworkElement createFieldPictureControlForLayoutItem(XElement item, DocumentField parentField)
        {
            int id = item.SafeKeyIntValue("ownerId");
            DocumentField field = findFieldByID(parentField, id);

            if (field != null && field.IsVisible) 
            {
                // Plain groups get no picture, but tables and instance groups do.
                if (!(field is DocumentTable) && (field is DocumentGroup) && (field.TemplateField.Type != TemplateFieldType.InstanceGroup))
                {
                    return null;
                }
                // Pictures exist only for text, numeric, date-time, currency, checkbox and
                // checkmark-group fields, and for instance groups whose instance template is a
                // table. Any other type falls through to null.
                if ((field.TemplateField.Type == TemplateFieldType.Text) || (field.TemplateField.Type == TemplateFieldType.Numeric) || (field.TemplateField.Type == TemplateFieldType.DateTime) || (field.TemplateField.Type == TemplateFieldType.Currency) || (field.TemplateField.Type == TemplateFieldType.CheckBox) || (field.TemplateField.Type == TemplateFieldType.CheckmarkGroup) || ((field.TemplateField.Type == TemplateFieldType.InstanceGroup) && (((field.TemplateField as TemplateInstanceGroup).InstanceTemplateField.Type == TemplateFieldType.Table))))
                {
                    Border border = new Border();
                    // The layout item stays in Tag while the border waits for its field's control.
                    // updateFieldPictureBorder clears it once the image is attached.
                    border.Tag = item;

                    if (_fieldControls.ContainsKey(field))
                    {
                        updateFieldPictureBorder(border, _fieldControls[field]);
                    }
                    else
                    {
                        _fieldPictureBorders.Add(field, border);
                    }

                    return border;
                }
            }

            return null;
        }

        /// <summary>
        /// Asks the control to create its image, then shows that image border inside the
        /// placeholder. Clearing Tag marks the placeholder as completed.
        /// </summary>
        private void updateFieldPictureBorder(Border border, FieldControl control)
        {
            control.CreateImage();
            border.Child = control.ImageBorder;
            if (border.Tag != null)
            {
                border.Tag = null;
            }
        }

        /// <summary>
        /// An ownerId of 0 yields a free-standing caption TextBlock. A non-zero ownerId yields a
        /// title border for that field, filled now if its control exists and otherwise parked in
        /// _fieldTitleBorders.
        /// </summary>
        private FrameworkElement createStaticTextControlForLayoutItem(XElement item, DocumentField parentField)
        {
            int id = item.SafeKeyIntValue("ownerId");

            if (id == 0)
            {
                TextBlock block = new TextBlock();
                block.Style = App.GetXamlStyle("TitleTextBlockStyle");
                block.Margin = new Thickness(0, 0, 0, 0);
                string localizableKeyName = item.SafeKeyValue("LocalizableKeyName");

                // Localized text is used only when a key is given and the template's localization
                // has it; otherwise the raw "value" attribute is shown.
                if (localizableKeyName.Length > 0 && _document.Template.Localization.ContainsKey(localizableKeyName))
                {
                    block.Text = _document.Template.Localization[localizableKeyName];
                }
                else
                {
                    block.Text = item.SafeKeyValue("value");
                }

                block.Tag = false;

                // For free captions only positive heights and widths are applied as minimums.
                int height = getLayoutItemHeight(item);

                if (height > 0)
                {
                    block.MinHeight = height;
                }

                int width = getLayoutItemWidth(item);

                if (width > 0)
                {
                    block.MinWidth = width;
                }

                ControlFontMapping.Add(block, getFontDesc(item, true));
                return block;
            }
            else
            {
                DocumentField field = findFieldByID(parentField, id);

                if (field != null && field.IsVisible)
                {
                    Border titleBorder = new Border();
                    titleBorder.Tag = item;
                    int height = getLayoutItemHeight(item);
                    // For field titles, zero also counts as a valid size, and 4 is added to the
                    // height. For example, a layout height of 20 gives a minimum of 24, and 0
                    // gives 4.
                    if (height >= 0)
                    {
                        titleBorder.MinHeight = height + 4;
                    }
                    int width = getLayoutItemWidth(item);
                    if (width >= 0)
                    {
                        titleBorder.MinWidth = width;
                    }

                    // Whichever of the title and the control is built second does the linking.
                    // Here the control came first, so the border is filled immediately.
                    if (_fieldControls.ContainsKey(field))
                    {
                        updateTitleBorder(titleBorder, _fieldControls[field]);
                    }
                    else
                    {
                        _fieldTitleBorders.Add(field, titleBorder);
                    }

                    return titleBorder;
                }
            }

            return null;
        }

        /// <summary>
        /// Places the control's title element inside the border. On the first call, while Tag still
        /// holds the layout item, it also applies the layout's caption and font to the control.
        /// </summary>
        private void updateTitleBorder(Border border, FieldControl control)
        {
            border.Child = getControlTitle(control);

            // The title element is re-centred with no margin, so it lines up inside a border sized
            // from the layout's dimensions.
            if (border.Child != null)
            {
		(border.Child as FrameworkElement).Margin = new Thickness(0);
		(border.Child as FrameworkElement).VerticalAlignment = VerticalAlignment.Center;
            }

            // A localized caption always wins. A plain "value" replaces the title only when it
            // differs from the template caption; otherwise the control keeps its current title.
            if (border.Tag != null)
            {
                string text = (border.Tag as XElement).SafeKeyValue("value");
                string localizableKeyName = (border.Tag as XElement).SafeKeyValue("LocalizableKeyName");

                if (localizableKeyName.Length > 0 && _document.Template.Localization.ContainsKey(localizableKeyName))
                {
                    control.Title = _document.Template.Localization[localizableKeyName];
                }
                else if (text != control.Field.TemplateField.Caption)
                {
                    control.Title = text;
                }

		if (border.Child != null)
		{
		    // When the title is a group's name panel, its last child is assumed to be the
		    // TextBlock holding the name; otherwise the child itself is cast to TextBlock.
		    control.UpdateFieldName((TextBlock)((border.Child is StackPanel) ? (border.Child as StackPanel).Children.Last() : border.Child));
		}

                if (border.Child != null)
                {
                    ControlFontMapping.Add((FrameworkElement)((border.Child is StackPanel) ? (border.Child as StackPanel).Children.Last() : border.Child), getFontDesc((border.Tag as XElement), true));
                }
                // Clearing Tag keeps a later call from re-applying the caption or adding the font
                // mapping again.
                border.Tag = null;
            }
        }

        /// <summary>
        /// Returns the title element for each supported control kind, and null for any other
        /// control, which leaves the title border empty.
        /// </summary>
        private FrameworkElement getControlTitle(FieldControl control)
        {
            if (control is TextFieldControl)
            {
                return (control as TextFieldControl).NameTextBlock;
            }
            else if (control is CheckmarkControl)
            {
                return (control as CheckmarkControl).NameTextBlock;
            }
            else if (control is CheckmarkGroupControl)
            {
                return (control as CheckmarkGroupControl).NameTextBlock;
            }
            else if (control is PictureControl)
            {
                return (control as PictureControl).NameTextBlock;
            }
            else if (control is GroupControl)
            {
		// The vertical margins of each element in the group's name panel are zeroed, while the
		// horizontal spacing is kept.
		foreach (FrameworkElement fe in (control as GroupControl).GroupNamePanel.Children)
		{
		  Thickness margin = fe.Margin;
		  fe.Margin = new Thickness(margin.Left, 0, margin.Right, 0);
		}
                return (control as GroupControl).GroupNamePanel;
            }

            return null;
        }

        /// <summary>
        /// Lays out a multi-item layout item. Two one-item lines consisting of a value control
        /// followed by that control's own field picture become a single image-mode control.
        /// Otherwise each MultiItemSection becomes a Grid column, and sections marked isInNewLine
        /// start a new row stacked in a StackPanel.
        /// </summary>
        private FrameworkElement createMultiItemControlForLayoutItem(XElement item, DocumentField parentField)
        {
            StackPanel linesPanel = null;
            Grid placesPanel = null;

            if (item.SafeChildren().Count() == 2)
            {
                XElement line1 = item.SafeChildren().First();
                XElement line2 = item.SafeChildren().Last();
                // The shortcut applies only when the first item is a TextBox, CheckBox or
                // ComboBox, the second is a FieldPicture, and the picture's ownerId equals the
                // first item's id.
                if (line1.SafeChildren().Count() == 1 && line2.SafeChildren().Count() == 1)
                {
                    XElement item1 = line1.SafeChildren().First();
                    XElement item2 = line2.SafeChildren().First();
                    if ((item1.Name.LocalName == "TextBox" || item1.Name.LocalName == "CheckBox" || item1.Name.LocalName == "ComboBox") && 
                        item2.Name.LocalName == "FieldPicture" &&
                        item1.SafeKeyIntValue("id") == item2.SafeKeyIntValue("ownerId"))
                    {
                        FrameworkElement control = null;
                        if (item1.Name.LocalName == "TextBox")
                        {
                            control = this.createTextBoxControlForLayoutItem(item1, parentField, true);
                        }
                        else if (item1.Name.LocalName == "CheckBox")
                        {
                            control = this.createCheckBoxControlForLayoutItem(item1, parentField, true);
                        }
                        else if (item1.Name.LocalName == "ComboBox")
                        {
                            control = this.createComboBoxControlForLayoutItem(item1, parentField, true);
                        }
                        // If the image-mode control comes back null, for example for a group
                        // field, the method falls through to the general section layout below.
                        if (control != null)
                        {
                            // The layout margins are added to the control's existing margin. Left,
                            // top and right come from the value item, and bottom comes from the
                            // picture item below it.
                            Thickness m = control.Margin;
                            m.Left += getLayoutItemMargin(item1, "leftSideProp", false, true);
                            m.Top += getLayoutItemMargin(item1, "topSideProp", true, true);
                            m.Right += getLayoutItemMargin(item1, "rightSideProp", false, true);
                            m.Bottom += getLayoutItemMargin(item2, "bottomSideProp", true, true);
                            control.Margin = m;
                            control.HorizontalAlignment = getLayoutItemHorizontalAligment(item1);
                            control.VerticalAlignment = getLayoutItemVerticalAlignment(item1);
			    placesPanel = new Grid();
			    placesPanel.Style = App.GetXamlStyle("ChildGridZeroMarginStyle");
			    placesPanel.Children.Add(control);
                            return placesPanel;
                        }
                    }
                }
            }
            // Only the first child of each non-empty MultiItemSection is built. Sections whose
            // child produces no element add no column.
            foreach (XElement child in item.SafeChildren())
            {
                if (child.Name.LocalName == "MultiItemSection" && child.HasElements)
                {
                    FrameworkElement element = this.createChildControlForLayoutItem(child.SafeChildren().First(), parentField);
                    if (element != null)
                    {
                        // A new-line marker only closes a row that already has content. On the
                        // first section it is ignored, because no row exists yet.
                        if (child.SafeKeyIntValue("isInNewLine") != 0 && placesPanel != null)
                        {
                            if (linesPanel == null)
                            {
                                linesPanel = new StackPanel();
                                linesPanel.Style = App.GetXamlStyle("SuggestPopupPanelStyle");
                            }
			    placesPanel.HorizontalAlignment = HorizontalAlignment.Stretch;
                            linesPanel.Children.Add(placesPanel);
                            placesPanel = null;
                        }
                        if (placesPanel == null)
                        {
                            placesPanel = new Grid();
                        }
                        ColumnDefinition cellDefinition = new ColumnDefinition();
                        // A non-negative minCellWidth, after modifyLayoutDimension, gives an
                        // auto-sized column with that minimum. A negative value gives a star
                        // column that takes the remaining width, and the previous column is
                        // switched to auto. For example, sections with widths 50 and -1 give an
                        // auto column of at least 50 followed by a filling column.
                        int cellWidth = modifyLayoutDimension(child.SafeKeyIntValue("minCellWidth"), false);
                        if (cellWidth >= 0)
                        {
                            cellDefinition.Width = GridLength.Auto;
                            cellDefinition.MinWidth = cellWidth;
                        }
                        else
                        {
                            cellDefinition.Width = new GridLength(1, GridUnitType.Star);
			    if (placesPanel.ColumnDefinitions.Count > 0)
			    {
			      placesPanel.ColumnDefinitions.Last().Width = GridLength.Auto;
			    }
                        }

                        placesPanel.ColumnDefinitions.Add(cellDefinition);
                        // Each element goes into the column just added, so column order follows
                        // section order.
                        element.SetValue(Grid.ColumnProperty, placesPanel.ColumnDefinitions.Count - 1);
                        placesPanel.Children.Add(element);
                    }
                }
            }

            // When rows were started, the row still being filled is appended last. It cannot be
            // null here, because a new row is created right after the previous one is closed.
            if (linesPanel != null)
            {
                placesPanel.HorizontalAlignment = HorizontalAlignment.Stretch;
                linesPanel.Children.Add(placesPanel);
                return linesPanel;
            }

            // With no new-line markers this is a single row grid, or null when no section produced
            // an element.
            return placesPanel;
        }
    }
}
