/*
 * Shows a checkmark field as a grid row with a name label and a checkbox, optionally with a
 * cropped page image of the field's matched region. The constructor nests the checkbox in a stack
 * panel, inside an error border, inside a focus border, and subscribes to field events that Clear
 * later detaches. Toggling the box or confirming with Enter writes the value into the
 * DocumentCheckmark, records an undo group and flags server rules for recheck.
 * UpdateFromDocumentField then pushes the field back into the view. _isUpdatingFromField keeps
 * that refresh from counting as a user change.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Media;

namespace Torlatix.WelleLia.WebStations.Verification {
    public class CheckmarkControl : FieldControl {
        /// <summary>
        /// True only inside UpdateFromDocumentField's try block; checkChanged returns early while
        /// it is set, so assigning IsChecked from the field neither records an undo operation nor
        /// marks the field verified.
        /// </summary>
        private bool _isUpdatingFromField;
        protected TextBlock _nameTextBlock = new TextBlock();
        public CheckBox _checkBox = new CheckBox();
        protected Border _focusBorder = new Border();
        private Border _errorBorder = new Border();

        public CheckmarkControl(DocumentField field, FieldControl parent, bool skipControlAdding = false, bool showImage = false, VerificationDocument _document = null)
            : base(field, parent, skipControlAdding, null, showImage, _document) {
            // The cast throws InvalidCastException unless the field is a DocumentCheckmark, so
            // this control only accepts checkmark fields.
            DocumentCheckmark checkmark = (DocumentCheckmark)field;
            checkmark.HasRuleErrorChanged += ruleErrorChanged;

            _nameTextBlock.Style = App.GetXamlStyle("FieldNameTextBlockStyle");
            this.UpdateFieldName(_nameTextBlock);
            _nameTextBlock.MouseLeftButtonDown += nameTextBlockClicked;

            _checkBox.Style = App.GetXamlStyle("CheckmarkBoxStyle");
            _checkBox.IsEnabled = !this.IsFieldReadOnly;
            // The initial value is assigned before the Checked/Unchecked handlers are attached
            // below, so building the control never triggers checkChanged.
            _checkBox.IsChecked = checkmark.Value;
            _checkBox.GotFocus += checkBoxGotFocus;
            _checkBox.Checked += checkChanged;
            _checkBox.Unchecked += checkChanged;
            _checkBox.KeyDown += keyPressed;
            _checkBox.Loaded += checkBox_Loaded;

            StackPanel stackPanel = new StackPanel();
            stackPanel.Orientation = System.Windows.Controls.Orientation.Vertical;
            stackPanel.Children.Add(_checkBox);

            _errorBorder.Style = App.GetXamlStyle("CheckmarkErrorBorderStyle");
            this.SetValueBorderStyle(_errorBorder);

            // imageBorder was filled by the base constructor's CreateImage when showImage is true;
            // a NaN width makes the error border size to its content so the image fits beside the
            // centered checkbox.
            if (showImage) {
                stackPanel.Children.Add(imageBorder);
                _errorBorder.Width = double.NaN;
                _checkBox.HorizontalAlignment = System.Windows.HorizontalAlignment.Center;
            }
            _errorBorder.Child = stackPanel;
            stackPanel.Margin = new System.Windows.Thickness(1);

            _focusBorder.Style = App.GetXamlStyle("CheckmarkFocusBorderStyle");
            _focusBorder.Child = _errorBorder;

            field.RegionChanged += fieldRegionChanged;
        }

        /// <summary>
        /// The picture is only requested once the checkbox is in the visual tree; without an image
        /// nothing changes.
        /// </summary>
        private void checkBox_Loaded(object sender, RoutedEventArgs e) {
            if (image != null) {
                _focusBorder.HorizontalAlignment = System.Windows.HorizontalAlignment.Center;
                showPicture();
            }
        }

        /// <summary>
        /// Detaches exactly the two field handlers attached in the constructor, so the field's
        /// events stop holding a reference to this control once it is discarded.
        /// </summary>
        public void Clear() {
            Field.RegionChanged -= fieldRegionChanged;
            ((DocumentCheckmark)Field).HasRuleErrorChanged -= ruleErrorChanged;
        }

        /// <summary>
        /// A region change can alter the label's uncertainty colour and whether any matched region
        /// exists; the image border collapses when none is left, and otherwise the picture is
        /// recropped.
        /// </summary>
        private void fieldRegionChanged(object sender, EventArgs e) {
            this.UpdateFieldName(NameTextBlock);
            if (image != null) {
                imageBorder.Visibility = this.findFirstMatchedRegion() == null ? Visibility.Collapsed : Visibility.Visible;
                showPicture();
            }
        }

        public override void AddControlToParentGrid() {
            if (SkipControlAdding) {
                return;
            }
            // Instance fields are inserted at the row given by their index; other fields pass -1
            // and are appended to the end of the grid.
            FieldControl.AddRowToGrid(_nameTextBlock, _focusBorder, ParentGrid, (Field.IsInstance) ? Field.GetIndex() : -1);
        }

        public override void Focus() {
            _checkBox.Focus();
        }

        /// <summary>
        /// All four offsets measure only the checkbox relative to rootGrid, not the label or
        /// borders; they return 0-based pixel positions of its corners.
        /// </summary>
        public override double GetControlTopOffset(Grid rootGrid) {
            GeneralTransform transform = _checkBox.TransformToVisual(rootGrid);
            return transform.Transform(new Point(0.0, 0.0)).Y;
        }
        public override double GetControlBottomOffset(Grid rootGrid) {
            GeneralTransform transform = _checkBox.TransformToVisual(rootGrid);
            return transform.Transform(new Point(0.0, 0.0)).Y + _checkBox.ActualHeight;
        }
        public override double GetControlLeftOffset(Grid rootGrid) {
            GeneralTransform transform = _checkBox.TransformToVisual(rootGrid);
            return transform.Transform(new Point(0.0, 0.0)).X;
        }
        public override double GetControlRightOffset(Grid rootGrid) {
            GeneralTransform transform = _checkBox.TransformToVisual(rootGrid);
            return transform.Transform(new Point(0.0, 0.0)).X + _checkBox.ActualWidth;
        }

        /// <summary>
        /// Left empty because the value is written to the field immediately on each check change or
        /// confirm, so nothing is pending here.
        /// </summary>
        public override void SaveValueToDocumentField() {
        }


        public override void UpdateFromDocumentField() {
            try {
                _isUpdatingFromField = true;
                DocumentCheckmark checkmark = Field as DocumentCheckmark;

                UpdateFieldName(_nameTextBlock);
                _checkBox.IsChecked = checkmark.Value;
                UpdateFieldName(_nameTextBlock);

            } finally {
                _isUpdatingFromField = false;
            }

            // Runs after the flag is reset, outside the try block, and only when an image was
            // created.
            if (image != null) {
                showPicture();
            }
        }

        /// <summary>
        /// Confirming marks the field verified even if the value did not change. The change is
        /// recorded first, then the view is refreshed, then focus moves on.
        /// </summary>
        public override void ConfirmField() {
            if (this.IsFieldReadOnly) {
                return;
            }

            this.changeFieldAndCreateUndoableOperation(true);
            this.UpdateFromDocumentField();
            this.MoveToAdjacentFieldOnConfirm();
        }

        public override void UpdateFieldTextSize() {
            FieldControl.SetControlFontSize(_nameTextBlock);
            if (image != null) {
                showPicture();
            }
        }

        public override void FocusLost() {
            this.SetValueBorderStyle(_errorBorder);
            _focusBorder.BorderBrush = ColorTools.TransparentBrush;
        }

        public TextBlock NameTextBlock { get { return _nameTextBlock; } }
        public Border FocusBorder { get { return _focusBorder; } }

        private void checkBoxGotFocus(object sender, RoutedEventArgs e) {
            if (App.DocumentEditor == null) {
                return;
            }

            // Highlighting the border here is undone by FocusLost.
            _focusBorder.BorderBrush = App.GetXamlBrush("FieldFocusBorderBrush");
            App.DocumentEditor.ActiveField = this.Field;
        }

        /// <summary>
        /// Ignored during programmatic refreshes; a real toggle both changes the value and marks
        /// the field verified.
        /// </summary>
        private void checkChanged(object sender, RoutedEventArgs e) {
            if (_isUpdatingFromField) {
                return;
            }
            this.changeFieldAndCreateUndoableOperation(true);
            this.UpdateFromDocumentField();
        }

        private void keyPressed(object sender, KeyEventArgs e) {
            if (e.Key == Key.Enter) {
                this.ConfirmField();
            }
        }

        /// <summary>
        /// An indeterminate checkbox (null) counts as unchecked. Example: value false and
        /// unverified, user checks the box. The value becomes true and verified becomes true, and
        /// the group gets one CheckmarkChangedOperation plus any re-recognition operations. If
        /// neither value nor verified state changes, nothing is recorded and no rule is touched.
        /// </summary>
        private void changeFieldAndCreateUndoableOperation(bool shouldConfirm) {
            DocumentCheckmark checkmark = (DocumentCheckmark)Field;
            bool prevVerifiedState = checkmark.IsVerified;
            bool prevValue = checkmark.Value;
            checkmark.Value = _checkBox.IsChecked == true;
            if (shouldConfirm) {
                checkmark.IsVerified = true;
            }
            if (prevValue != checkmark.Value || prevVerifiedState != checkmark.IsVerified) {
                List<IUndoableOperation> undoableOperations = new List<IUndoableOperation>();
                undoableOperations.Add(
                    new CheckmarkChangedOperation(checkmark, prevValue, prevVerifiedState, checkmark.Value, checkmark.IsVerified)
                );
                if (prevValue != checkmark.Value) {
                    // Re-recognition operations are appended to the same list only when the value
                    // itself changed, not when only the verified state changed.
                    checkmark.SetRerecognizeRegions(undoableOperations, false);
                }
                // Grouping lets a single undo revert the value, the verified state and the
                // re-recognition together.
                App.DocumentEditor.UndoableOperations.AddOperation(new UndoableOperationGroup(undoableOperations.ToArray()));

                foreach (RuleBase rule in checkmark.Rules) {
                    ServerRule serverRule = rule as ServerRule;
                    if (serverRule != null) {
                        serverRule.NeedRecheckAtServer = true;
                    }
                }
            }
        }

        /// <summary>
        /// The border of the active field is left alone here; FocusLost restyles it when focus
        /// leaves.
        /// </summary>
        private void ruleErrorChanged(object sender, EventArgs e) {
            this.UpdateFieldName(_nameTextBlock);
            if (Field != App.DocumentEditor.ActiveField) {
                this.SetValueBorderStyle(_errorBorder);
            }
        }
    }
}
