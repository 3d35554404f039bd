/*
 * Edits a checkmark group through a single combo box: there is one item per descendant checkmark,
 * tagged with its index in _checkmarks, plus optional "empty" and "multiple" items with negative
 * tags. The combo box sits inside a stack panel, which sits in an error border, which sits in a
 * focus border. The selection is always derived from the checkmark values, never stored
 * separately. A mouse or keyboard choice first snapshots the group's verified flag and checkmark
 * values. It then writes the new state straight into the checkmarks, or opens a multi-selection
 * window, and addUndoableOperation compares against that snapshot to decide whether to record an
 * undo step. The constructor subscribes to the field's events, and Clear detaches them.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using ResourcesStrRes = Torlatix.WelleLia.WebStations.Verification.Resources.StrRes;


namespace Torlatix.WelleLia.WebStations.Verification {
    /// <summary>
    /// Класс элемента для редактирования значения группы чекмарок в единицах верификации и базы валидации.
    /// </summary>
    public class CheckmarkGroupControl : FieldControl {
        #region Static fields

        /// <summary>
        /// Negative tags keep these special items apart from checkmark items, whose tags are
        /// indexes 0 and up; every tag loop skips negatives before indexing _checkmarks.
        /// </summary>
        private const int EmptySelectionTag = -1;
        private const int MultiSelectionTag = -2;

        #endregion

        //Display name text block
        public TextBlock NameTextBlock = new TextBlock();
        //Combo box for choosing correct field variant
        public CheckmarkGroupComboBox ValueComboBox = new CheckmarkGroupComboBox();
        // Focus border
        public Border FocusBorder = new Border();


        #region Private fields

        // Error border
        private Border _errorBorder = new Border(); 
        /// <summary>
        /// Filled in step with the combo items, so a checkmark item's Tag is exactly its index
        /// here.
        /// </summary>
        private List<DocumentCheckmark> _checkmarks = new List<DocumentCheckmark>();

        /// <summary>
        /// Snapshot taken before each change and read by addUndoableOperation; it must be refreshed
        /// before every call to that method.
        /// </summary>
        private bool _oldIsVerified;
        private bool[] _oldValues;

        private ComboBoxItem _emptySelectionItem;
        private ComboBoxItem _multiSelectionItem;
        /// <summary>
        /// Set when the "multiple" item had to be added only because several checkmarks were
        /// already set, even though MaxSelectedCount did not offer it. The negated value is passed
        /// to MultiSelectionChildWindow.
        /// </summary>
        private bool _disableMultiSelectionItem;
        #endregion

        /// <summary>
        /// A width of -1 (or any non-positive value) leaves both minimum widths unset.
        /// </summary>
        public CheckmarkGroupControl(DocumentField field, FieldControl parent, bool skipControlAdding = false, bool skipAddOptions = false, int width = -1, 
            bool showImage = false, VerificationDocument _document = null)
            : base(field, parent, skipControlAdding, null, showImage, _document) {
            DocumentCheckmarkGroup group = (DocumentCheckmarkGroup)field;
            group.HasRuleErrorChanged += new EventHandler(ruleErrorChanged);

            //Create TextBlock for group name
            NameTextBlock.Style = App.GetXamlStyle("FieldNameTextBlockStyle");
            // Updates the group's name text (the header caption) in the name text block.
            UpdateFieldName(NameTextBlock);
            NameTextBlock.MouseLeftButtonDown += new MouseButtonEventHandler(nameTextBlockClicked);

            ValueComboBox.Style = App.GetXamlStyle("CheckmarkGroupStyle");
            // The error border gets width + 2 below, matching the 1-unit stack panel margin on
            // each side.
            if (width > 0) {
                ValueComboBox.MinWidth = width;
            }
            ValueComboBox.IsEnabled = !IsFieldReadOnly;
            ValueComboBox.Loaded += new RoutedEventHandler(comboBox_Loaded);
            //Fill with items
            fillComboBox(skipAddOptions);
            setSelectionFromDocumentField();

            //Create outer border for the error border
            StackPanel stackPanel = new StackPanel();
            stackPanel.Orientation = Orientation.Horizontal;
            stackPanel.Children.Add(ValueComboBox);
            _errorBorder.Style = App.GetXamlStyle("CheckmarkGroupErrorBorderStyle");
            if (width > 0) {
                _errorBorder.MinWidth = width + 2;
            }
            SetValueBorderStyle(_errorBorder);
            if (showImage) {
                stackPanel.Children.Add(imageBorder);
                ValueComboBox.HorizontalAlignment = HorizontalAlignment.Left;
            }

            _errorBorder.Child = stackPanel;
            stackPanel.Margin = new Thickness(1);

            FocusBorder.Style = App.GetXamlStyle("CheckmarkGroupFocusBorderStyle");
            FocusBorder.Child = _errorBorder;
            

            ValueComboBox.GotFocus += new RoutedEventHandler(comboBoxGotFocus);
            ValueComboBox.GroupConfirmed += new EventHandler(userConfirmedGroup);
            ValueComboBox.ItemSelected += new EventHandler(userSelectedComboBoxItemByKeyboard);
            // The RegionChanged and HasRuleErrorChanged subscriptions are on the document field,
            // so they outlive this control until Clear removes them.
            field.RegionChanged += new EventHandler(fieldRegionChanged);
        }

        private void comboBox_Loaded(object sender, RoutedEventArgs e) {
            // Only controls built with an image lay out and show the picture once the combo box is
            // loaded.
            if (image != null) {
                FocusBorder.HorizontalAlignment = HorizontalAlignment.Left;
                imageBorder.HorizontalAlignment = HorizontalAlignment.Left;
                showPicture();
            }
        }
        /// <summary>
        /// Detaches just the two handlers attached to the document field; the other handlers are on
        /// elements this control creates.
        /// </summary>
        public void Clear() {
            this.Field.RegionChanged -= fieldRegionChanged;
            ((DocumentCheckmarkGroup)this.Field).HasRuleErrorChanged -= ruleErrorChanged;
        }
        private void fieldRegionChanged(object sender, EventArgs e) {
            //Обновляем текст заголовка
            UpdateFieldName(NameTextBlock);
            if (image != null) {
                // Collapses the image when the field no longer has any matched region.
                imageBorder.Visibility = findFirstMatchedRegion() == null ? Visibility.Collapsed : Visibility.Visible;
                showPicture();
            }
        }

        public override void AddControlToParentGrid() {
            if (SkipControlAdding) {
                return;
            }
            // Instance fields are placed by their instance index; other fields pass -1.
            AddRowToGrid(NameTextBlock, FocusBorder, ParentGrid, Field.IsInstance ? Field.GetIndex() : -1);
        }
        public override void Focus() {
            ValueComboBox.Focus();
        }

        public override double GetControlTopOffset(Grid rootGrid) {
            // Maps the combo box's top-left corner into rootGrid coordinates; the right and bottom
            // variants add ActualWidth or ActualHeight, which are 0 until layout has run.
            GeneralTransform trans = ValueComboBox.TransformToVisual(rootGrid);
            return trans.Transform(new Point(0, 0)).Y;
        }

        public override double GetControlBottomOffset(Grid rootGrid) {
            GeneralTransform trans = ValueComboBox.TransformToVisual(rootGrid);
            return trans.Transform(new Point(0, 0)).Y + ValueComboBox.ActualHeight;
        }

        public override double GetControlLeftOffset(Grid rootGrid) {
            GeneralTransform trans = ValueComboBox.TransformToVisual(rootGrid);
            return trans.Transform(new Point(0, 0)).X;
        }

        public override double GetControlRightOffset(Grid rootGrid) {
            GeneralTransform trans = ValueComboBox.TransformToVisual(rootGrid);
            return trans.Transform(new Point(0, 0)).X + ValueComboBox.ActualWidth;
        }

        public override void SaveValueToDocumentField() {
            //Значение чек-марки сохранять не нужно, выбранный элемент попадает в его родителя DocumentCheckmarkGroup
        }
        /// <summary>
        /// Recolours the checkmark items by their current NeedVerification, then re-derives the
        /// selection from the checkmark values.
        /// </summary>
        public override void UpdateFromDocumentField() {
            UpdateFieldName(NameTextBlock);
            foreach (ComboBoxItem item in ValueComboBox.Items) {
                int index = int.Parse(item.Tag.ToString());
                if (index >= 0) {
                    item.Foreground = App.GetXamlBrush(_checkmarks[index].NeedVerification ? "UncertainObjectColor" : "CertainObjectColor");
                }
            }
            setSelectionFromDocumentField();
            if (image != null) {
                showPicture();
            }
        }

        /// <summary>
        /// Marks the group and every checkmark verified without changing any value, so an undo step
        /// is recorded only if something was not yet verified.
        /// </summary>
        public override void ConfirmField() {
            if (IsFieldReadOnly) {
                return;
            }

            DocumentCheckmarkGroup checkmarkGroup = (DocumentCheckmarkGroup)Field;

            //Добавляем операцию подтверждения для возможности отмены
            _oldIsVerified = checkmarkGroup.IsVerified;
            _oldValues = _checkmarks.Select(checkmark => checkmark.Value).ToArray();

            checkmarkGroup.IsVerified = true;
            foreach (DocumentCheckmark checkmark in _checkmarks) {
                checkmark.IsVerified = true;
            }
            addUndoableOperation();

            UpdateFromDocumentField();
            MoveToAdjacentFieldOnConfirm();
        }

        public override void UpdateFieldTextSize() {
            SetControlFontSize(NameTextBlock, null);
            SetControlFontSize(ValueComboBox, null);
            if (image != null) {
                showPicture();
            }
        }

        public override void FocusLost() {
            SetValueBorderStyle(_errorBorder);
            FocusBorder.BorderBrush = ColorTools.TransparentBrush;
        }

        #region Private methods

        /// <summary>
        /// For a group of three checkmarks with MaxSelectedCount 2, the tags come out as 0, 1, 2,
        /// -1, -2; with skipAddOptions only 0, 1, 2 are added.
        /// </summary>
        private void fillComboBox(bool skipAddOptions) {
            foreach (DocumentCheckmark ch in Field.Descendants) {
                addItemToComboBox(ch.DisplayName, _checkmarks.Count, ch.NeedVerification);
                _checkmarks.Add(ch);
            }
            if (!skipAddOptions) {
                _emptySelectionItem = addItemToComboBox(ResourcesStrRes.EmptySelection, EmptySelectionTag, false);
                var group = (DocumentCheckmarkGroup)Field;
                if (group.MaxSelectedCount > 1) {
                    _multiSelectionItem = addItemToComboBox(ResourcesStrRes.MultiSelection, MultiSelectionTag, false);
                }
            }
        }

        private ComboBoxItem addItemToComboBox(string itemName, int itemTag, bool isUncertain) {
            var item = new ComboBoxItem();
            item.Foreground = App.GetXamlBrush(isUncertain ? "UncertainObjectColor" : "CertainObjectColor");
            item.Content = itemName;
            item.Tag = itemTag;
            //Вместо MouseLeftButtonUp делаем handle MouseLeftButtonDown
            item.AddHandler(UIElement.MouseLeftButtonDownEvent, new MouseButtonEventHandler(userClickedComboBoxItem), true);
            ValueComboBox.Items.Add(item);
            return item;
        }

        /// <summary>
        /// Устанавливает в контроле значения из документа.
        /// Выбор айтема ComboBox с помощью programItemSelection не вызывает никаких событий, 
        /// поэтому далее нет проверки IsProgrammaticItemSelection.
        /// </summary>
        private void setSelectionFromDocumentField() {
            // Counts the set checkmarks and keeps the first one; zero set chooses the empty item,
            // one set chooses that item, and more than one chooses the multiple item.
            int selectedCount = 0;
            ComboBoxItem selectedItem = null;
            foreach (ComboBoxItem item in ValueComboBox.Items) {
                int index = int.Parse(item.Tag.ToString());
                if (index >= 0 && _checkmarks[index].Value) {
                    selectedCount++;
                    if (selectedCount == 1) {
                        selectedItem = item;
                    }
                }
            }
            if (selectedCount == 0 && _emptySelectionItem != null) {
                selectedItem = _emptySelectionItem;
            } else if (selectedCount > 1) {
                // Новая ситуация: чекбоксов стало много. Например, был 3 чекбокса и кончилась новая инстанция для 4-го.
                if (_multiSelectionItem == null) {
                    // Added on demand at the end of the list, for a group that was built without
                    // the multiple item.
                    _multiSelectionItem = addItemToComboBox(ResourcesStrRes.MultiSelection, MultiSelectionTag, false);
                    _disableMultiSelectionItem = true;
                }
                selectedItem = _multiSelectionItem;
            }
            selectItemInComboBox(selectedItem);
        }

        private void selectItemInComboBox(ComboBoxItem item) {
            Assertions.ArgumentNotNull(item != null);
            ValueComboBox.SelectedItem = item;
            // Copies the item's certainty colour, so the closed combo box shows the same colour as
            // the chosen item.
            ValueComboBox.Foreground = item.Foreground;
        }
        #endregion

        #region Event handlers

        private void comboBoxGotFocus(object sender, RoutedEventArgs e) {
            FocusBorder.BorderBrush = App.GetXamlBrush("FieldFocusBorderBrush");
            if (App.DocumentEditor != null) {
                // The active field set here is what ruleErrorChanged checks to avoid restyling a
                // focused control.
                App.DocumentEditor.ActiveField = Field;
            }
        }

        /// <summary>
        /// Пользователь выбрал какой-либо изначальный чекбокс мышью.
        /// </summary>
        private void userClickedComboBoxItem(object sender, MouseButtonEventArgs e) {
            comboBoxItemSelectedByUser((ComboBoxItem)sender);
        }

        private void comboBoxItemSelectedByUser(ComboBoxItem item) {
            Assertions.ArgumentNotNull(item != null);

            // Works for both mouse and keyboard choices, because both arrive here with the chosen
            // item.
            int itemNumber = int.Parse(item.Tag.ToString());
            DocumentCheckmarkGroup group = (DocumentCheckmarkGroup)Field;

            //Сохраняем старое значение группы и её чек-марок для создания операции для undo. 
            //Эти данные будут необходимы в операции CheckmarkGroupChangedOperation в случае undo
            //Сохраняем перед изменениями состояния чекмарок
            _oldIsVerified = group.IsVerified;
            _oldValues = _checkmarks.Select(checkmark => checkmark.Value).ToArray();

            // The snapshot above is already taken, so multiSelectionWindowClosed can record undo
            // against it.
            if (itemNumber == MultiSelectionTag) {
                MultiSelectionChildWindow window = new MultiSelectionChildWindow(_checkmarks, !_disableMultiSelectionItem);
                window.Closed += new EventHandler(multiSelectionWindowClosed);
                window.Show();
            } else {
                group.IsVerified = true;
                // Makes the choice exclusive: tag 1 of three gives [false, true, false], and the
                // empty tag -1 matches no index, so every checkmark is cleared.
                for (int i = 0; i < _checkmarks.Count; i++) {
                    _checkmarks[i].Value = (i == itemNumber);
                    _checkmarks[i].IsVerified = true;
                }
                addUndoableOperation();

                UpdateFromDocumentField();
                App.DocumentEditor.CheckClientRules(group);
            }
        }

        /// <summary>
        /// Nothing is recorded when neither the verified flag nor any value differs from the
        /// snapshot; otherwise every server rule on the group is also flagged for recheck.
        /// </summary>
        private void addUndoableOperation() {
            DocumentCheckmarkGroup group = (DocumentCheckmarkGroup)Field;
            bool[] newValues = _checkmarks.Select(checkmark => checkmark.Value).ToArray();
            if (_oldIsVerified != group.IsVerified || !newValues.IsEqualTo(_oldValues)) {
                App.DocumentEditor.UndoableOperations.AddOperation(new CheckmarkGroupChangedOperation(
                    group, _oldIsVerified, _oldValues, group.IsVerified, newValues));
                foreach (RuleBase rule in group.Rules) {
                    ServerRule serverRule = rule as ServerRule;
                    if (serverRule != null) {
                        serverRule.NeedRecheckAtServer = true;
                    }
                }
            }
        }

        private void multiSelectionWindowClosed(object sender, EventArgs e) {
            MultiSelectionChildWindow window = (MultiSelectionChildWindow)sender;
            // A null DialogResult counts as cancel. On cancel, the selection is re-derived,
            // because the combo box may still show the multiple item.
            if (window.DialogResult ?? false) {
                DocumentCheckmarkGroup group = (DocumentCheckmarkGroup)Field;
                group.IsVerified = true;
                addUndoableOperation();
                UpdateFromDocumentField();
                App.DocumentEditor.CheckClientRules(group);
            } else {
                setSelectionFromDocumentField();
            }
            Focus();
        }

        private void userSelectedComboBoxItemByKeyboard(object sender, EventArgs e) {
            // The chosen item is taken from the focused element, since the ItemSelected event
            // carries no item.
            ComboBoxItem focusedItem = FocusManager.GetFocusedElement() as ComboBoxItem;
            ValueComboBox.IsDropDownOpen = false;
            if (focusedItem != null) {
                comboBoxItemSelectedByUser(focusedItem);
            }
        }

        private void userConfirmedGroup(object sender, EventArgs e) {
            ConfirmField();
        }

        /// <summary>
        /// Обработчик на изменение состояния выполнения клиентских правил для группы.
        /// </summary>
        private void ruleErrorChanged(object sender, EventArgs e) {
            UpdateFieldName(NameTextBlock);
            // The focused field keeps its focus styling here; FocusLost reapplies the value border
            // style when focus leaves.
            if (this.Field != App.DocumentEditor.ActiveField) {
                SetValueBorderStyle(_errorBorder);
            }
        }
        #endregion
    }
}
