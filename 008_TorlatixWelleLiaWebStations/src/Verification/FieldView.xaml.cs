/*
 * Builds and manages the editing controls for a verification document, keeping one FieldControl
 * per DocumentField in _fieldControls so that every later lookup, refresh, save and focus change
 * goes through that map. Initialize must run first to supply the document and hook rule events.
 * Loading the view then subscribes to editor, undo and settings events and builds the control
 * tree, and AddFieldControlsToGrid places it on screen. The tree comes either from form-layout
 * XML, whose elements are turned into controls with margins and alignment taken from their side
 * attributes, from per-section group controls for invoices, or from the plain field hierarchy.
 * Unloading reverses the subscriptions, clears controls and caches, and restores each template
 * field's initial read-only flag.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Input;
using System.Windows.Media;
using System.Windows.Media.Animation;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using Torlatix.WelleLia.WebStations.Verification.DbCache;
using System.Collections.Generic;
using System.ServiceModel;
using System.Linq;
using System.Xml.Serialization;
using System.Windows.Resources;
using System.Windows.Threading;
using System.Xml.Linq;

using System.Windows.Browser;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public partial class FieldView : UserControl
    {
        /// <summary>
        /// Pixels kept between a focused control and the viewport edge; it is used both to decide
        /// whether to scroll and to place the control after scrolling.
        /// </summary>
        private const int ScrollMargin = 15;
        /// <summary>
        /// Used when ScrollToFocusedField is called with wait, so the offsets are read on a later
        /// dispatcher tick instead of the next one.
        /// </summary>
        private const int ScrollToFieldDelay = 200; //ms
        private const int marginCorrection = 7;
        public FieldView()
        {
            InitializeComponent();

            // The load handler reads App.DocumentEditor, App.CurrentUserSettings and _document, so
            // it is wired only when App.IsNotDesigner reports a running application.
            if (App.IsNotDesigner())
                Loaded += fieldViewLoaded;
        }

        /// <summary>
        /// A non-cell field counts as hidden only when it has no control. A cell with no control is
        /// also hidden, but a cell with a control is hidden when its editor (text box, check box or
        /// combo box) is disabled. Any other control type counts as visible.
        /// </summary>
        public bool IsFieldHidden(DocumentField field)
        {
            if (!field.IsCell)
                return !_fieldControls.TryGetValue(field, out _);

            if (_fieldControls.TryGetValue(field, out FieldControl control))
            {
                if (control is TableCellControl)
                    return !(control as TableCellControl).ValueTextBox.IsEnabled;

                if (control is TableCheckmarkControl)
                    return !(control as TableCheckmarkControl)._checkBox.IsEnabled;

                if (control is TableCheckmarkGroupControl)
                    return !(control as TableCheckmarkGroupControl).ValueComboBox.IsEnabled;

                return false;
            }

            return true;
        }

        /// <summary>
        /// Null and non-cell fields are ignored, as are cells whose control is not a
        /// TableCellControl. The text refresh runs before the column-visibility update.
        /// </summary>
        public void UpdateCellControl(DocumentField field)
        {
            if (field == null || !field.IsCell)
                return;

            if (_fieldControls.TryGetValue(field, out FieldControl control) && control is TableCellControl)
            {
                (control as TableCellControl).UpdateControlOnTextChange();
                (control as TableCellControl).UpdateColumnVisibility();
            }
        }

        /// <summary>
        /// Only the control of the editor's active field is asked, and only when it is a
        /// TextFieldControl. A missing editor, no active field or no control all give false.
        /// </summary>
        public bool HasUnsavedTextInput
        {
            get
            {
                if (App.DocumentEditor != null &&
                    App.DocumentEditor.ActiveField != null && 
                    _fieldControls.TryGetValue(App.DocumentEditor.ActiveField, out FieldControl control) && 
                    control is TextFieldControl textControl)
                {
                    return textControl.HasUnsavedTextInput;
                }

                return false;
            }
        }

        /// <summary>
        /// Uses the same chain of checks as HasUnsavedTextInput, so it does nothing when that
        /// property would be false.
        /// </summary>
        public void SaveUnsavedTextInput()
        {
            if (App.DocumentEditor != null &&
                App.DocumentEditor.ActiveField != null &&
                _fieldControls.TryGetValue(App.DocumentEditor.ActiveField, out FieldControl control) &&
                control is TextFieldControl textControl)
            {
                textControl.SaveUnsavedTextInput();
            }
        }

        /// <summary>
        /// Must be called before the view loads, because fieldViewLoaded builds the tree from
        /// _document and fieldViewUnloaded detaches from the same _document.Rules. Each rule's
        /// FieldValueChanged refreshes the controls of that rule's fields.
        /// </summary>
        public void Initialize(VerificationDocument document)
        {
            Assertions.ArgumentNotNull(document != null);
            _document = document;

            foreach (RuleBase rule in _document.Rules)
                rule.FieldValueChanged += ruleChangedField;
        }

        /// <summary>
        /// Needs _rootControl, which is assigned in fieldViewLoaded, so it can only run after the
        /// view has loaded. Text sizing uses the same layout-or-invoice condition that chose the
        /// tree shape in createControlTree.
        /// </summary>
        public void AddFieldControlsToGrid()
        {
            _rootControl.AddControlToParentGrid();
            if (_document.Template.FormLayoutXml != null || _document.Template.IsInvoice)
                updateTextSize(_rootControl);
        }

        /// <summary>
        /// Writing starts at the root control, so fields whose controls are not reached from the
        /// root are not saved here.
        /// </summary>
        public void SaveChanges()
        {
            _rootControl.SaveValueToDocumentField();
        }

        /// <summary>
        /// Reads App.DocumentEditor without a null check, so the editor must exist. Nothing happens
        /// when there is no active field or it has no control.
        /// </summary>
        public void ConfirmFocusedField()
        {
            if (App.DocumentEditor.ActiveField != null &&
                _fieldControls.TryGetValue(App.DocumentEditor.ActiveField, out FieldControl control))
            {
                control.ConfirmField();
            }
        }

        /// <summary>
        /// Needs the same editor precondition as ConfirmFocusedField, but writes the control's
        /// value into its field instead of confirming it.
        /// </summary>
        public void SaveChangesForFocusedField()
        {
            if (App.DocumentEditor.ActiveField != null &&
                _fieldControls.TryGetValue(App.DocumentEditor.ActiveField, out FieldControl control))
            {
                control.SaveValueToDocumentField();
            }
        }

        public void UpdateActiveFieldAndDescendants()
        {
            updateFieldAndDescendants(App.DocumentEditor.ActiveField);
        }

        /// <summary>
        /// Refreshes a field's control only while that control is placed on its parent grid. Fields
        /// without a control are ignored.
        /// </summary>
        public void UpdateControlFromDocumentField(DocumentField field)
        {
            if (_fieldControls.TryGetValue(field, out FieldControl control) && control.IsControlOnParentGrid())
                control.UpdateFromDocumentField();
        }

        /// <summary>
        /// Removes only the undo/redo handler. Removing a delegate that is not subscribed leaves
        /// the event unchanged, so a later fieldViewUnloaded removing it again does no harm.
        /// </summary>
        public void Unload()
        {
            App.DocumentEditor.UndoableOperations.OperationUndoOrRedoed -= operationUndoOrRedo;
        }

        /// <summary>
        /// ContainsValue scans every entry. The removal uses control.Field as the key, so the
        /// control must have been stored under its own field.
        /// </summary>
        public void RemoveFieldControl(FieldControl control)
        {
            if (_fieldControls.ContainsValue(control))
            {
                clearControl(control);
                _fieldControls.Remove(control.Field);
            }
        }

        /// <summary>
        /// Dispatches on the control's runtime type and calls Clear on the first matching branch. A
        /// table control gets the group Clear first and then its own, and also loses the row
        /// add/delete handlers on its field.
        /// </summary>
        private void clearControl(FieldControl control)
        {
            if (control is TextFieldControl)
                (control as TextFieldControl).Clear();
            else if (control is CheckmarkControl)
                (control as CheckmarkControl).Clear();
            else if (control is CheckmarkGroupControl)
                (control as CheckmarkGroupControl).Clear();
            else if (control is PictureControl)
                (control as PictureControl).Clear();
            else if (control is GroupControl)
            {
                (control as GroupControl).Clear();
                if (control is TableControl)
                {
                    (control as TableControl).Clear();
                    // Detaching both handlers stops later row additions or deletions on the table
                    // field from calling back into this view.
                    control.Field.DescendantAdded -= updatePreviousAndNextFields;
                    control.Field.DescendantDeleted -= updatePreviousAndNextFields;
                }
            }
        }

        public bool HasFieldControl(FieldControl control)
        {
            return _fieldControls.ContainsValue(control);
        }

        /// <summary>
        /// Returns null instead of throwing when the field has no control.
        /// </summary>
        public FieldControl GetControlForField(DocumentField field)
        {
            if (!_fieldControls.ContainsKey(field))
                return null;
            else
                return _fieldControls[field];
        }

        /// <summary>
        /// The Unloaded handler is attached here, together with the other subscriptions, so each
        /// load is paired with one cleanup. The tree is built after all handlers are in place.
        /// </summary>
        private void fieldViewLoaded(object sender, RoutedEventArgs e)
        {
            Unloaded += new RoutedEventHandler(fieldViewUnloaded);
            App.DocumentEditor.ActiveFieldChanged += focusedFieldChanged;
            App.DocumentEditor.UndoableOperations.OperationUndoOrRedoed += operationUndoOrRedo;
            App.CurrentUserSettings.FieldTextSizeChanged += fieldTextSizeChanged;
            FieldViewGrid.KeyDown += keyPressed;
            FieldViewGrid.MouseWheel += mouseWheelTurned;

            _rootControl = createControlTree();
        }

        /// <summary>
        /// Mirrors fieldViewLoaded. The editor may already be gone, so its handlers are detached
        /// only when it still exists, while settings and grid handlers are always detached.
        /// </summary>
        private void fieldViewUnloaded(object sender, RoutedEventArgs e)
        {
            App.CurrentUserSettings.FieldTextSizeChanged -= fieldTextSizeChanged;
            Unloaded -= fieldViewUnloaded;
            if (App.DocumentEditor != null)
            {
                App.DocumentEditor.ActiveFieldChanged -= focusedFieldChanged;
                App.DocumentEditor.UndoableOperations.OperationUndoOrRedoed -= operationUndoOrRedo;
            }
            FieldViewGrid.KeyDown -= keyPressed;
            FieldViewGrid.MouseWheel -= mouseWheelTurned;

            // Each control gets its type-specific Clear, but the entries stay in _fieldControls.
            foreach (FieldControl control in _fieldControls.Values)
                clearControl(control);

            foreach (RuleBase rule in _document.Rules)
                rule.FieldValueChanged -= ruleChangedField;

            // Drops the group look-ups, the rule-name look-ups, the picture and title borders, and
            // the font assignments collected while the tree was built.
            _groupLookups.Clear();
            _groupRuleNameLookups.Clear();
            _fieldPictureBorders.Clear();
            _fieldTitleBorders.Clear();
            ControlFontMapping.Clear();

            // Controls may have changed read-only flags on the shared template fields, so every
            // section is walked back to its initial state.
            foreach(TemplateSection section in _document.Template.Sections)
            {
                resetFieldReadonly(section);

            }
        }

        /// <summary>
        /// Depth-first walk: each node is restored before its children, and the recursion ends at
        /// fields with no children.
        /// </summary>
        private void resetFieldReadonly(TemplateFieldBase field)
        {
            field.IsReadOnly = field.IsInitialReadOnly;
            foreach (TemplateFieldBase child in field.Children)
            {
                resetFieldReadonly(child);
            }
        }

        /// <summary>
        /// Null ends the recursion. Fields without a control are still descended into, so controls
        /// below them are refreshed too.
        /// </summary>
        private void updateFieldAndDescendants(DocumentField parent)
        {
            if (parent == null)
                return;

            if (_fieldControls.TryGetValue(parent, out FieldControl parentControl))
                parentControl.UpdateFromDocumentField();

            foreach (DocumentField child in parent.Descendants)
                updateFieldAndDescendants(child);
        }

        /// <summary>
        /// The old control is told it lost focus even when the new active field is null. For a
        /// non-null field, the browser plugin is focused first so the control can take keyboard
        /// focus. Each enclosing GroupControl is then expanded, and the scroll is scheduled with a
        /// delay.
        /// </summary>
        private void focusedFieldChanged(object sender, ModificationEventArgs<DocumentField> e)
        {
            if (e.OldValue != null && _fieldControls.TryGetValue(e.OldValue, out FieldControl oldControl))
                oldControl.FocusLost();

            if (App.DocumentEditor.ActiveField != null)
            {
                HtmlPage.Plugin.Focus();

                if (_fieldControls.TryGetValue(App.DocumentEditor.ActiveField, out FieldControl control))
                {
                    control.Focus();
                    _focusedControl = control;
                    // Walks up the Parent chain and stops at the first ancestor that is not a
                    // GroupControl, expanding every collapsed group on the way.
                    for (GroupControl parentControl = control.Parent as GroupControl; parentControl != null; parentControl = parentControl.Parent as GroupControl)
                        parentControl.IsExpanded = true;
                    ScrollToFocusedField(true);
                }
            }
        }

        /// <summary>
        /// Each timer made by ScrollToFocusedField is stopped and detached on its first tick, so it
        /// fires only once. Example for the vertical case: offset 100, viewport 400, control top
        /// 90. Since 90 &lt; 115, the view scrolls to 75. A control from 200 to 490 also scrolls,
        /// because 490 &gt; 485, and moves to 185. A control from 200 to 480 stays where it is.
        /// </summary>
        private void scrollToFocusedField(object sender, EventArgs e)
        {
            DispatcherTimer timer = (DispatcherTimer)sender;
            timer.Stop();
            timer.Tick -= scrollToFocusedField;

            if(_focusedControl != null)
            {
                // Any exception thrown while reading offsets or scrolling is caught, and the
                // scroll position is left as it was.
                try
                {
                    // A zero size means the grid has not been laid out, so each axis is skipped
                    // until it has a real size.
                    if(FieldViewGrid.ActualHeight > 0)
                    {
                        double top = _focusedControl.GetControlTopOffset(FieldViewGrid);
                        double bottom = _focusedControl.GetControlBottomOffset(FieldViewGrid);
                        if (top < FieldViewScroll.VerticalOffset + ScrollMargin
                        || bottom > FieldViewScroll.VerticalOffset + FieldViewScroll.ViewportHeight - ScrollMargin)
                        {
                            FieldViewScroll.ScrollToVerticalOffset(top - ScrollMargin);
                        }
                    }

                    if (FieldViewGrid.ActualWidth > 0)
                    {
                        double left = _focusedControl.GetControlLeftOffset(FieldViewGrid);
                        double right = _focusedControl.GetControlRightOffset(FieldViewGrid);
                        if (left < FieldViewScroll.HorizontalOffset + ScrollMargin
                        || right > FieldViewScroll.HorizontalOffset + FieldViewScroll.ViewportWidth - ScrollMargin)
                        {
                            FieldViewScroll.ScrollToHorizontalOffset(left - ScrollMargin);
                        }
                    }
                }
                catch
                {
                }
            }
        }

        /// <summary>
        /// A new timer is made for each call. Even a zero interval defers the scroll to a
        /// dispatcher tick, so the scroll runs after the current handler returns.
        /// </summary>
        public void ScrollToFocusedField(bool wait = false)
        {
            DispatcherTimer timer = new DispatcherTimer();
            timer.Interval = TimeSpan.FromMilliseconds(wait ? ScrollToFieldDelay : 0);
            timer.Tick += scrollToFocusedField;
            timer.Start();
        }

        /// <summary>
        /// The sender must be a RuleBase, otherwise the cast throws. Only the fields of that rule
        /// that have controls are refreshed.
        /// </summary>
        private void ruleChangedField(object sender, EventArgs e)
        {
            RuleBase rule = (RuleBase)sender;
            foreach (DocumentField field in rule.Fields)
                if (_fieldControls.TryGetValue(field, out FieldControl control))
                    control.UpdateFromDocumentField();
        }

        private void keyPressed(object sender, KeyEventArgs e)
        {
        }

        /// <summary>
        /// The first changed border whose matched region is found becomes the editor's active
        /// region. Every changed field whose control sits on its grid is then refreshed, and the
        /// first such field becomes the active field.
        /// </summary>
        private void operationUndoOrRedo(object sender, OperationUndoOrRedoedEventArgs e)
        {
            bool regionActivated = false;
            foreach (IRegionBorder border in e.Operation.ChangedBorders)
            {
                IRegionBorder newActiveRegion = App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(border);
                if (newActiveRegion.IsMatched)
                {
                    App.DocumentEditor.RegionViewControl.ActiveRegion = newActiveRegion;
                    break;
                }
            }

            foreach (DocumentField field in e.Operation.ChangedFields)
                if (_fieldControls.TryGetValue(field, out FieldControl control) && control.IsControlOnParentGrid())
                {
                    control.UpdateFromDocumentField();
                    if (!regionActivated)
                    {
                        App.DocumentEditor.ActiveField = field;
                        regionActivated = true;
                    }
                }
        }

        /// <summary>
        /// The root control is registered before any children, so _fieldControls always holds the
        /// root. Layout and invoice templates change the initial focus mode and use their own
        /// builders, and every other template mirrors the field hierarchy.
        /// </summary>
        private RootControl createControlTree()
        {
            RootControl rootControl = new RootControl(_document.Root, FieldViewGrid);
            _fieldControls.Add(_document.Root, rootControl);

            if (_document.Template.IsInvoice || _document.Template.FormLayoutXml != null)
            {
                // set focus field mode: first field has error
                if (App.InitialFocusMode == OpenDocumentMode.FocusAsDefault && App.InitialFocusFieldIDs.IsEmpty())
                {
                    // The plain default mode with no field IDs given becomes first-error focus,
                    // and last-field focus becomes last-error focus. Other modes are left as they
                    // are.
                    App.InitialFocusMode = OpenDocumentMode.FocusFirstError;
                }
                else if (App.InitialFocusMode == OpenDocumentMode.FocusLastField)
                {
                    App.InitialFocusMode = OpenDocumentMode.FocusLastError;
                }

                if (_document.Template.FormLayoutXml != null)
                {
                    XElement root = _document.Template.FormLayoutXml.Root;
                    // Only a FormLayouts root is read. Within it, only the first FormLayout
                    // element is used, and only its first PagesAndCaptions child.
                    if (root.Name.LocalName == "FormLayouts")
                    {
                        foreach (XElement layout in root.SafeChildren())
                            if (layout.Name.LocalName == "FormLayout")
                            {
                                foreach (XElement child in layout.SafeChildren())
                                {
                                    if (child.Name.LocalName == "PagesAndCaptions")
                                    {
                                        createChildControlsForSubForm(_document.Root, rootControl, child);
                                        break;
                                    }
                                }
                                // Leaves after the first FormLayout, whether or not it held a
                                // PagesAndCaptions child.
                                break;
                            }
                    }
                    // The title-border map is emptied once the sub-form tree exists, so it holds
                    // nothing between builds.
                    _fieldTitleBorders.Clear();
                }
                else
                {
                    // Without layout XML, each visible field directly under the root gets a
                    // GroupControl. Its TemplateField is used as a TemplateSection, so these
                    // fields are expected to be sections, and invisible ones get no control.
                    foreach (DocumentField descendant in _document.Root.Descendants)
                        if (descendant.IsVisible)
                        {
                            FieldControl control = new GroupControl(descendant, rootControl, false);
                            if ((descendant.TemplateField as TemplateSection).IsInvoice)
                                createChildControlsForInvoice(descendant, control);
                            else
                                createChildControls(descendant, control);
                            _fieldControls.Add(descendant, control);
                        }
                }
            }
            else
                createChildControls(_document.Root, rootControl);

            return rootControl;
        }

        /// <summary>
        /// Returns the first field with the ID in parentField.Descendants, or null. The loop does
        /// not search deeper than that collection.
        /// </summary>
        DocumentField findFieldByID(DocumentField parentField, int id)
        {
            foreach (DocumentField child in parentField.Descendants)
                if (child.Id == id)
                    return child;
            return null;
        }

        /// <summary>
        /// Same search as findFieldByID, comparing Name instead of Id.
        /// </summary>
        DocumentField findFieldByName(DocumentField parentField, string name)
        {
            foreach (DocumentField child in parentField.Descendants)
                if (child.Name == name)
                    return child;
            return null;
        }

        /// <summary>
        /// Resolves a backslash-separated path counted from the root. The chain runs from the root
        /// down to baseField (the root when null), skipping instance-group parents. The path's
        /// leading parts are matched against that chain. Example: with chain Root, Sec, Grp, the
        /// path "Sec\\Grp\\Amount" matches two parts and then searches Grp for "Amount". "Sec\\Grp"
        /// returns Grp itself, and "Sec\\Other" searches Sec for "Other".
        /// </summary>
        DocumentField findFieldByFullName(string fullFieldName, DocumentField baseField)
        {
            List<string> partFieldNames = fullFieldName.Split(new string[] { "\\" }, StringSplitOptions.None).ToList();
            List<DocumentField>  parentFields = new List<DocumentField>();
            if( baseField == null)
                baseField = App.DocumentEditor.Document.Root;
            while(baseField != null)
            {
                // Inserting at index 0 keeps the root first, so parentFields[i + 1] lines up with
                // path part i.
                parentFields.Insert(0, baseField);
                baseField = baseField.Parent;
                if (baseField != null && baseField.TemplateField is TemplateInstanceGroup)
                    baseField = baseField.Parent;
            }
            // find first matched parent
            int iFirstPart = 0;
            for (; iFirstPart < partFieldNames.Count; ++iFirstPart)
                if (parentFields.Count > iFirstPart + 1 && parentFields[iFirstPart + 1].Name == partFieldNames[iFirstPart])
                    continue;
                else
                    break;

            // This is the deepest chain field whose path matched, or the root when not even the
            // first part matched.
            DocumentField resultParent = parentFields[iFirstPart];
            for (; iFirstPart < partFieldNames.Count; ++iFirstPart)
            {
                resultParent = findFieldByName(resultParent, partFieldNames[iFirstPart]);
                if (resultParent == null)
                    break;
                else
                    if (resultParent.TemplateField is TemplateInstanceGroup)
                    {
                        // An instance group is replaced by its first instance. An empty one ends
                        // the search with null.
                        if (resultParent.HasDescendants)
                            resultParent = resultParent.GetDescendant(0);
                        else
                        { resultParent = null; break; }
                    }
            }
            return resultParent;
        }

        /// <summary>
        /// An invoice section without a form layout: its fields one under another as in any other section, then
        /// the database look-ups of its groups (vendor, business unit, order), which need the field controls.
        /// </summary>
        private void createChildControlsForInvoice(DocumentField section, FieldControl sectionControl)
        {
            createChildControls(section, sectionControl);
            foreach (DocumentField field in section.Descendants)
            {
                // Groups that got no control during creation get no look-up.
                if (field.TemplateField is TemplateGroup && _fieldControls.ContainsKey(field))
                    AddLookupToGroup(field);
            }
        }

        /// <summary>
        /// Stores the layout on the group control, then appends one single-column row for each item
        /// that produced a control. Items with unknown or skipped element names give null and are
        /// left out.
        /// </summary>
        private void createChildControlsForSubForm(DocumentField group, FieldControl groupControl, XElement groupLayout)
        {
            groupControl.XmlLayout = groupLayout;

            foreach (XElement item in groupLayout.SafeChildren())
            {
                var childControl = createChildControlForLayoutItem(item, group);
                if (childControl != null)
                    FieldControl.AddSingleColumnRowToGrid(childControl, groupControl.ChildGrid, -1);
            }

            // Pictures registered in _pictureControlBorders while building the items are refreshed
            // only after all items of this sub-form exist. The map is then emptied for the next
            // sub-form.
            foreach(KeyValuePair<FrameworkElement, PictureControl> pair in _pictureControlBorders)
                pair.Value.UpdatePicture();

            _pictureControlBorders.Clear();
        }

        /// <summary>
        /// Picks a builder by the element's local name, and unknown names return null. Every built
        /// control except GridPanel gets extra margins and alignment from its side attributes. A
        /// MultiItemPanel has no 2-pixel minimum. Example: leftSideProp "Hard 10" adds 13 to the
        /// left margin.
        /// </summary>
        private FrameworkElement createChildControlForLayoutItem(XElement item, DocumentField parentField)
        {
            FrameworkElement childControl = null;

            if (item.Name.LocalName == "GridPanel")
            {
                childControl = createGridControlForLayoutItem(item, parentField);
            }
            else if (item.Name.LocalName == "MultiItemPanel")
            {
                childControl = createMultiItemControlForLayoutItem(item, parentField);
            }
            else if (item.Name.LocalName == "StaticText")
            {
                childControl = createStaticTextControlForLayoutItem(item, parentField);
            }
            else if (item.Name.LocalName == "FieldPicture")
            {
                childControl = createFieldPictureControlForLayoutItem(item, parentField);
            }
            else if (item.Name.LocalName == "TextBox")
            {
                childControl = createTextBoxControlForLayoutItem(item, parentField);
            }
            else if (item.Name.LocalName == "CheckBox")
            {
                childControl = createCheckBoxControlForLayoutItem(item, parentField);
            }
            else if (item.Name.LocalName == "ComboBox")
            {
                childControl = createComboBoxControlForLayoutItem(item, parentField);
            }
            else if (item.Name.LocalName == "Picture")
            {
                childControl = createPictureControlForLayoutItem(item, parentField);
            }
            else if (item.Name.LocalName == "SubForm")
            {
                childControl = createGroupControlForLayoutItem(item, parentField);
            }
            else if (item.Name.LocalName == "Table")
            {
                childControl = createTableControlForLayoutItem(item, parentField);
            }
            else if (item.Name.LocalName == "Button")
            {
                childControl = createButtonControlForLayoutItem(item, parentField);
            }

            if (childControl != null && item.Name.LocalName != "GridPanel")
            {
                // Apply margins
                Thickness margin = childControl.Margin;
                margin.Left += getLayoutItemMargin(item, "leftSideProp", false, item.Name.LocalName != "MultiItemPanel");
                margin.Top += getLayoutItemMargin(item, "topSideProp", true, item.Name.LocalName != "MultiItemPanel");
                margin.Right += getLayoutItemMargin(item, "rightSideProp", false, item.Name.LocalName != "MultiItemPanel");
                margin.Bottom += getLayoutItemMargin(item, "bottomSideProp", true, item.Name.LocalName != "MultiItemPanel");
                childControl.Margin = margin;

                childControl.HorizontalAlignment = getLayoutItemHorizontalAligment(item);
                childControl.VerticalAlignment = getLayoutItemVerticalAlignment(item);
            }

            return childControl;
        }

        /// <summary>
        /// Only the first space-separated token of each side counts. "Hard" on both sides
        /// stretches, "Hard" only on the left aligns left, and "Hard" only on the right aligns
        /// right. Any other combination centres. Splitting a string always yields at least one
        /// part, so index 0 exists.
        /// </summary>
        private HorizontalAlignment getLayoutItemHorizontalAligment(XElement item)
        {
            HorizontalAlignment horizontalAlignment = HorizontalAlignment.Center;

            string leftMargin = item.SafeKeyValue("leftSideProp");
            string rightMargin = item.SafeKeyValue("rightSideProp");

            List<string> leftMarginParts = leftMargin.Split(new string[] { " " }, StringSplitOptions.None).ToList();
            List<string> rightMarginParts = rightMargin.Split(new string[] { " " }, StringSplitOptions.None).ToList();
            if (leftMarginParts.Count > 0 && leftMarginParts.Count > 0)
            {
                if (leftMarginParts[0] == "Hard")
                {
                    if (rightMarginParts[0] == "Hard")
                        horizontalAlignment = HorizontalAlignment.Stretch;
                    else
                        horizontalAlignment = HorizontalAlignment.Left;
                }
                else
                    if (rightMarginParts[0] == "Hard")
                        horizontalAlignment = HorizontalAlignment.Right;
            }

            return horizontalAlignment;
        }

        /// <summary>
        /// Uses the same rule as the horizontal case, with top in place of left and bottom in place
        /// of right: both "Hard" stretches, top only aligns top, bottom only aligns bottom.
        /// </summary>
        private VerticalAlignment getLayoutItemVerticalAlignment(XElement item)
        {
            VerticalAlignment verticalAlignment = VerticalAlignment.Center;

            string leftMargin = item.SafeKeyValue("topSideProp");
            string rightMargin = item.SafeKeyValue("bottomSideProp");

            List<string> leftMarginParts = leftMargin.Split(new string[] { " " }, StringSplitOptions.None).ToList();
            List<string> rightMarginParts = rightMargin.Split(new string[] { " " }, StringSplitOptions.None).ToList();
            if (leftMarginParts.Count > 0 && leftMarginParts.Count > 0)
            {
                if (leftMarginParts[0] == "Hard")
                {
                    if (rightMarginParts[0] == "Hard")
                        verticalAlignment = VerticalAlignment.Stretch;
                    else
                        verticalAlignment = VerticalAlignment.Top;
                }
                else
                    if (rightMarginParts[0] == "Hard")
                        verticalAlignment = VerticalAlignment.Bottom;
            }

            return verticalAlignment;
        }

        /// <summary>
        /// Reads the second space-separated token as the size. A missing or non-numeric token
        /// leaves margin at 0, because TryParse writes 0 on failure. Example: "Hard 10" scales to
        /// 13. "Hard" alone gives 0 and then the minimum of 2, or 0 when useMinSize is false.
        /// </summary>
        private int getLayoutItemMargin(XElement item, string attName, bool isVertical, bool useMinSize = true)
        {
            int margin = 0;

            string marginStr = item.SafeKeyValue(attName);
            List<string> marginParts = marginStr.Split(new string[] { " " }, StringSplitOptions.None).ToList();
            if (marginParts.Count > 1 && int.TryParse(marginParts[1], out margin))
            {
                margin = modifyLayoutDimension(margin, isVertical);
            }

            return Math.Max(useMinSize ? 2 : 0, margin);
        }

        /// <summary>
        /// Scales a layout value by 1.34 and rounds to the nearest integer: 10 gives 13, 20 gives
        /// 27, 100 gives 134. Math.Round sends exact halves to the even neighbour.
        /// </summary>
        private int modifyLayoutDimension(int dim, bool isVertical = false)
        {
            return (int)Math.Round(dim * 1.34);
        }

        /// <summary>
        /// minSize must be exactly two numbers separated by a comma and a space. Both must parse,
        /// or the result is -1, which callers treat as no minimum. Example: "60, 20" gives a width
        /// of 80.
        /// </summary>
        private int getLayoutItemWidth(XElement item)
        {
            string sizeStr = item.SafeKeyValue("minSize");
            List<string> sizeParts = sizeStr.Split(new string[] { ", " }, StringSplitOptions.None).ToList();
            int width = 0;
            int height = 0;
            if (sizeParts.Count == 2)
            {
                bool hasMinSize = int.TryParse(sizeParts[0], out width)
                               && int.TryParse(sizeParts[1], out height);
                if (hasMinSize)
                {
                    return modifyLayoutDimension(width);
                }
            }

            return -1;
        }

        /// <summary>
        /// Same parsing as getLayoutItemWidth, returning the scaled second number. For example,
        /// "60, 20" gives a height of 27.
        /// </summary>
        private int getLayoutItemHeight(XElement item)
        {
            string sizeStr = item.SafeKeyValue("minSize");
            List<string> sizeParts = sizeStr.Split(new string[] { ", " }, StringSplitOptions.None).ToList();
            int width = 0;
            int height = 0;
            if (sizeParts.Count == 2)
            {
                bool hasMinSize = int.TryParse(sizeParts[0], out width)
                               && int.TryParse(sizeParts[1], out height);
                if (hasMinSize)
                {
                    return modifyLayoutDimension(height, true);
                }
            }

            return -1;
        }

        /// <summary>
        /// A nonzero UseDefFont selects the template's static or control font, and zero builds a
        /// font from the item's own attributes.
        /// </summary>
        private ControlFontDesc getFontDesc(XElement item, bool forStatic)
        {
            ControlFontDesc fontDesc;
            if (item.SafeKeyIntValue("UseDefFont") != 0)
                fontDesc = forStatic ? _document.Template.StaticFont : _document.Template.ControlFont;
            else
                fontDesc = new ControlFontDesc(item, false, false); // don't use templates font size here

            return fontDesc;
        }

        /// <summary>
        /// The caption comes from the template's localization table when the key is present, and
        /// otherwise from the item's value attribute. buttonType 0 starts a database look-up, and 1
        /// saves to the database. Type 1 produces no button for invoice sections where record
        /// changes are off. Type 2 opens the PO detail. Any other type gives a button with no click
        /// handler.
        /// </summary>
        private FrameworkElement createButtonControlForLayoutItem(XElement item, DocumentField parentField)
        {
            Button button = new Button();
            string localizationKey = item.SafeKeyValue("LocalizableKeyName");
            if (localizationKey.Length > 0 && _document.Template.Localization.ContainsKey(localizationKey))
                button.Content = _document.Template.Localization[localizationKey];
            else
                button.Content = item.SafeKeyValue("value");

            string tooltipKey = item.SafeKeyValue("toolTipText");
            if (tooltipKey.Length > 0)
                ToolTipService.SetToolTip(button, tooltipKey);

            button.Style = App.GetXamlStyle("SuggestButtonStyle");
            button.Padding = new Thickness(6, 3, 6, 3);
            int minWidth = getLayoutItemWidth(item);
            // Values of -1 from a missing or unparsable minSize leave the style's own minimums in
            // place.
            if (minWidth > 0)
                button.MinWidth = minWidth;
            int minHeight = getLayoutItemHeight(item);
            if (minHeight > 0)
                button.MinHeight = minHeight;

            int buttonType = item.SafeKeyIntValue("buttonType");
            if (buttonType == 0) // FillFromDatabase
            {
                button.Tag = new GroupWithRuleName(parentField, item.SafeKeyValue("ruleName"));
                button.Click += dbLookupButton_Click;
            }
            else if (buttonType == 1) // SaveToDatabase
            {
                button.Tag = new GroupWithRuleName(parentField, item.SafeKeyValue("ruleName"));
                TemplateSection section = parentField.Section.TemplateField as TemplateSection;
                // Returning null here skips the font registration below, and the caller adds no
                // row for this item.
                if (section.IsInvoice && !isModifyRecordsEnabled())
                    return null;
                button.Click += dbSaveChangesButton_Click;
            }
            else if (buttonType == 2) // PO Detail
            {
                button.Tag = parentField;
                button.Click += poDetailButton_Click;
            }

            // Every button that is returned gets a font entry in ControlFontMapping, which
            // fieldViewUnloaded clears.
            ControlFontMapping.Add(button, getFontDesc(item, true));
            return button;
        }

        /// <summary>
        /// Looks under the settings document's root for AdditionalFeatures elements, and within
        /// them for the Feature whose Id matches. The first match decides through its IsEnabled
        /// value. Missing settings or a missing feature give true.
        /// </summary>
        private bool isModifyRecordsEnabled()
        {
            XDocument invoiceSettings = App.DocumentEditor.Document.Template.InvoiceSettings;
            if (invoiceSettings != null && invoiceSettings.Elements().Count() > 0)
            {
                foreach (XElement item in invoiceSettings.Elements().First().Elements())
                    if (item.Name.LocalName == "AdditionalFeatures")
                        foreach (XElement feature in item.Elements())
                            if (feature.Name.LocalName == "Feature" && feature.SafeKeyValue("Id") == "OperatorsCanCreateAndModifyRecords")
                                return feature.SafeKeyBoolValue("IsEnabled");
            }

            return true;
        }

        /// <summary>
        /// Maps the item's CollapseMode as follows: CollapseIfNoError returns whether the group has
        /// format errors, ExpandAlways returns false, and ExpandIfHasText returns whether the group
        /// has a filled value. Any other value returns true.
        /// </summary>
        private bool needGroupExpand(DocumentField group, XElement item)
        {
            int expandMode = item.SafeKeyIntValue("CollapseMode"); // CollapseMode = CollapseAlways | CollapseIfNoError | ExpandAlways | ExpandIfHasText
            if (expandMode == (int)CollapseMode.CollapseIfNoError)
            {
                // not expand if no errors
                return group.HasFormatErrors();
            }
            else if (expandMode == (int)CollapseMode.ExpandAlways)
            {
                // not collapse
                return false;
            }
            else if (expandMode == (int)CollapseMode.ExpandIfHasText)
            {
                // not expand if no filled values
                return group.HasFilledValue();
            }

            return true;
        }

        /// <summary>
        /// The central map from each field to its single control. Adding the same field twice
        /// throws, and entries are removed only through RemoveFieldControl.
        /// </summary>
        private Dictionary<DocumentField, FieldControl> _fieldControls = new Dictionary<DocumentField, FieldControl>();
        /// <summary>
        /// Picture controls waiting for a refresh. Entries are registered while a sub-form's items
        /// are built and are emptied at the end of createChildControlsForSubForm.
        /// </summary>
        private Dictionary<FrameworkElement, PictureControl> _pictureControlBorders = new Dictionary<FrameworkElement, PictureControl>();
        /// <summary>
        /// Borders kept per field while building form layouts. Both maps are cleared on unload, and
        /// the title map also right after a layout tree is built.
        /// </summary>
        private Dictionary<DocumentField, Border> _fieldPictureBorders = new Dictionary<DocumentField, Border>();
        private Dictionary<DocumentField, Border> _fieldTitleBorders = new Dictionary<DocumentField, Border>();

        private VerificationDocument _document;
        private RootControl _rootControl;
        private FieldControl _focusedControl;

        WelleLiaWebServiceSoapClient poDetailProxy;
        private bool needUpdatePOList = false;
        private string searchedPONumber = "";

        /// <summary>
        /// Database look-ups kept per group field and per group plus rule name. The second key
        /// matches the Tag given to look-up and save buttons. Both are cleared on unload.
        /// </summary>
        Dictionary<DocumentField, DbLookupDesc> _groupLookups = new Dictionary<DocumentField, DbLookupDesc>();
        Dictionary<GroupWithRuleName, DbLookupDesc> _groupRuleNameLookups = new Dictionary<GroupWithRuleName, DbLookupDesc>();

    }
}
