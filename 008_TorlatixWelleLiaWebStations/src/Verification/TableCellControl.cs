/*
 * Builds one editable cell of a table field and places it in the table's shared grid as two
 * children: a background border and a value grid holding the focus border and text box. The
 * constructor restyles the inherited text-field visuals and re-parents the error image panel, the
 * suggest button and the not-found text. The cell border is created lazily on the first
 * AddControlToParentGrid, which picks insertion indexes so cell borders come before value grids in
 * row-major order after the grid's leading template children. RowIndex and ColumnIndex can be
 * changed before the cell is re-added.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Media;
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.Verification
{
    /// <summary>
    /// Control for table cells.
    /// </summary>
    public class TableCellControl : TextFieldControl
    {
        #region Private fields

        private int _rowIndex;
        private int _cellIndex;
        /// <summary>
        /// Null until the first AddControlToParentGrid, which is why IsControlOnParentGrid and
        /// RemoveControlFromParentGrid test it.
        /// </summary>
        private Border _cellBorder;
        /// <summary>
        /// Holds FocusBorder and takes the place of ValuePanel as the cell's content in the table
        /// grid.
        /// </summary>
        private readonly Grid _valueGrid = new Grid();

        #endregion

        #region Construction

        public TableCellControl(DocumentField field, int cellIndex, FieldControl parent, int rowIndex, VerificationDocument document)
            : base(field, parent, false, _document: document)
        {
            _rowIndex = rowIndex;
            _cellIndex = cellIndex;

            ValueTextBox.Style = App.GetXamlStyle("TableCellValueStyle");
            FocusBorder.Style = App.GetXamlStyle("TableTextCellFocusBorderStyle");

            // We do not use ValuePanel at all
            ValuePanel.Children.Clear();

            // Build local grid
            // We use it instead of ValuePanel
            var row = new RowDefinition { Height = new GridLength(1, GridUnitType.Star) };
            // One star row, a star column for the value and an auto column sized to the button.
            _valueGrid.RowDefinitions.Add(row);
            var valueColumn = new ColumnDefinition { Width = new GridLength(1, GridUnitType.Star) };
            _valueGrid.ColumnDefinitions.Add(valueColumn);
            var buttonColumn = new ColumnDefinition { Width = GridLength.Auto };
            _valueGrid.ColumnDefinitions.Add(buttonColumn);

            Grid.SetRow(FocusBorder, 0);
            Grid.SetColumn(FocusBorder, 0);

            Grid.SetRow(SuggestButton, 0);
            Grid.SetColumn(SuggestButton, 1);
            SuggestButton.VerticalAlignment = VerticalAlignment.Center;
            SuggestButton.Margin = new Thickness(0, 1, 1, 1);
            FocusBorder.VerticalAlignment = VerticalAlignment.Stretch;
            // Negative margins let the focus border reach one unit past the left and top edges and
            // two past the right and bottom, overlapping the cell's border lines.
            FocusBorder.Margin = new Thickness(-1d, -1d, -2d, -2d);

            // The first child of valueImagePanel must be a Grid or the cast throws; it is detached
            // first because a WPF element can have only one parent when it is set as
            // _errorBorder's child.
            var errorImagePanel = (Grid)valueImagePanel.Children[0];
            valueImagePanel.Children.RemoveAt(0);

            // The cast requires a DocumentTextField; the suggest button is added only for fields
            // with suggestions or line-item ids, and its attached column 1 then applies inside
            // this panel.
            if (((DocumentTextField)field).HasSuggests || field.IsLineItemId)
            {
                errorImagePanel.ColumnDefinitions.Add(new ColumnDefinition());
                errorImagePanel.ColumnDefinitions.Last().Width = new GridLength(1, GridUnitType.Star);
                errorImagePanel.ColumnDefinitions.Add(new ColumnDefinition());
                errorImagePanel.ColumnDefinitions.Last().Width = GridLength.Auto;
                errorImagePanel.Children.Add(SuggestButton);
            }

            _errorBorder.Child = errorImagePanel;

            ValueTextBox.VerticalAlignment = VerticalAlignment.Stretch;
            ValueTextBox.BorderThickness = new Thickness(0);

            ValueTextBoxNotFound.VerticalAlignment = VerticalAlignment.Top;
            ValueTextBoxNotFound.Margin = new Thickness(5, 2, 2, 2);

            // Re-inserting at index 0 makes the not-found text the panel's first child, so later
            // children render above it.
            errorImagePanel.Children.Remove(ValueTextBoxNotFound);
            errorImagePanel.Children.Insert(0, ValueTextBoxNotFound);

            _valueGrid.Children.Add(FocusBorder);

            // The fixed text is applied only once the text box has loaded; see valueBoxLoaded.
            ValueTextBox.Loaded += valueBoxLoaded;
        }

        #endregion

        #region Non-public items

        public override void UpdateFieldTextSize()
        {
            // Parent must be a TableControl, whose shared font description sizes every cell alike.
            SetControlFontSize(ValueTextBox, ((TableControl) Parent).FontDescription);
            SetControlFontSize(ValueTextBoxNotFound, ((TableControl) Parent).FontDescription, true);
        }

        public override void AddControlToParentGrid()
        {
            if (_cellBorder == null)
            {
                _cellBorder = new Border();
                _cellBorder.Style = App.GetXamlStyle("TableCellBorderStyle");

                UpdateCellBackground();
            }

            // fieldShift counts the leading non-cell children of ParentGrid, taken as the number
            // of template children.
            var fieldShift = ((TemplateInstanceGroup) Field.Parent.Parent.TemplateField).
                InstanceTemplateField.Children.Count();
            // For border and value
            int cellCount = (ParentGrid.Children.Count - fieldShift)/2;

            int rowShift = 0;
            int columnShift = 0;
            if (cellCount > 0)
            {
                // Only borders are scanned, and the break assumes they are sorted by row. Example:
                // fieldShift 2, cells (0,0), (0,1), (1,0) placed and this cell at (1,1): rowShift
                // 2, columnShift 1.
                for (int i = fieldShift; i < fieldShift + cellCount; i++)
                {
                    int elementRow = Grid.GetRow(ParentGrid.Children[i]);
                    if (elementRow < _rowIndex)
                    {
                        rowShift++;
                    }
                    else if (elementRow == _rowIndex)
                    {
                        if (Grid.GetColumn(ParentGrid.Children[i]) < _cellIndex)
                        {
                            columnShift++;
                        }
                    }
                    else
                    {
                        break;
                    }
                }
            }

            Grid.SetRow(_valueGrid, _rowIndex);
            Grid.SetColumn(_valueGrid, _cellIndex);
            // In that example the grid has 8 children, so the value grid goes to min(8, 3+1+2+2) =
            // 8; it is inserted before the border so this index is not shifted by the new border.
            // Math.Min clamps to Count, which Insert accepts as an append.
            int index = Math.Min(ParentGrid.Children.Count, cellCount + columnShift + rowShift + fieldShift);
            ParentGrid.Children.Insert(index, _valueGrid);

            Grid.SetRow(_cellBorder, _rowIndex);
            Grid.SetColumn(_cellBorder, _cellIndex);
            // In the example the border goes to 2+1+2 = 5, after the three existing borders,
            // pushing the value grids to 6–9 in row-major order.
            int index2 = Math.Min(ParentGrid.Children.Count, columnShift + rowShift + fieldShift);
            ParentGrid.Children.Insert(index2, _cellBorder);
        }
        
        public override bool IsControlOnParentGrid()
        {
            // Only the border is checked; the value grid is assumed to be present whenever the
            // border is.
            return _cellBorder != null && ParentGrid.Children.Contains(_cellBorder);
        }

        public override void RemoveControlFromParentGrid()
        {
            if (_cellBorder != null && ParentGrid.Children.Contains(_cellBorder))
            {
                ParentGrid.Children.Remove(_cellBorder);
            }
            // The value grid is removed independently, so it is cleared even when the border was
            // never created.
            if (ParentGrid.Children.Contains(_valueGrid))
            {
                ParentGrid.Children.Remove(_valueGrid);
            }
        }

        public int RowIndex
        {
            get { return _rowIndex; }
            set { _rowIndex = value; }
        }

        public int ColumnIndex
        {
            get { return _cellIndex; }
            set { _cellIndex = value; }
        }
        
        /// <summary>
        /// Fills the field's stored text and symbol uncertainties only into an empty box, so text
        /// already typed or set is not overwritten.
        /// </summary>
        private void valueBoxLoaded(object sender, RoutedEventArgs e)
        {
            var textField = (DocumentTextField)Field;
            // Set fixed text
            if (ValueTextBox.IsEmpty() && textField.Text.Length > 0)
            {
                ValueTextBox.SetText(textField.Text, textField.SymbolUncertainties);
            }
        }

        /// <summary>
        /// Does nothing before the border exists; AddControlToParentGrid calls it when creating the
        /// border.
        /// </summary>
        public void UpdateCellBackground()
        {
            if (_cellBorder == null)
            {
                return;
            }
            // The text box colour moves to the cell border, which spans the whole cell slot
            // including the button column, and the box itself becomes transparent.
            _cellBorder.Background = ValueTextBox.Background;
            ValueTextBox.Background = ColorTools.TransparentBrush;
        }

        public void UpdateColumnVisibility()
        {
            ((TableControl)Parent).UpdateColumnVisibility(ColumnIndex);
        }
        #endregion
    }
}
