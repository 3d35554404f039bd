/*
 * Places a checkmark group control in a table cell of the parent grid. The base FocusBorder is
 * wrapped in a per-cell Grid container, and a white cell border is added at the same row and
 * column. The parent's children past the template field count are handled as two equal runs, cell
 * borders and then containers, kept ordered by row and then column. The base is built with the
 * empty item and, where allowed, the multiple item. Setting RowIndex or ColumnIndex only changes
 * the stored value, not the grid position.
 */
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using ResourcesStrRes = Torlatix.WelleLia.WebStations.Verification.Resources.StrRes;
using System;

namespace Torlatix.WelleLia.WebStations.Verification {
    public class TableCheckmarkGroupControl : CheckmarkGroupControl {
        private Border headerBorder;
        private Grid container;
        private int _rowIndex;
        private int _cellIndex;

        public TableCheckmarkGroupControl(DocumentField field, int cellIndex, FieldControl parent, int rowIndex)
            : base(field, parent, false, false) {
            _rowIndex = rowIndex;
            _cellIndex = cellIndex;
        }
        public override void UpdateFieldTextSize() {
            // Takes the font from the parent, which is cast to TableControl, and sizes only the
            // combo box.
            SetControlFontSize(this.ValueComboBox, ((TableControl)this.Parent).FontDescription);
        }
        public override void AddControlToParentGrid() {
            // Created once so that a later re-add reuses the same border and container.
            if (this.headerBorder == null) {
                this.headerBorder = new Border();
                this.headerBorder.Style = App.GetXamlStyle("TableCellBorderStyle");
                this.headerBorder.Background = new SolidColorBrush(Colors.White);
            }
            if (this.container == null) {
                this.container = new Grid();
                this.container.Children.Add(this.FocusBorder);
            }
            
            int i;
            // Counts the template's children; the grid children before this index are not part of
            // either run.
            int firstUncheckedControlIndex = ((TemplateInstanceGroup)this.Field.Parent.Parent.TemplateField).InstanceTemplateField.Children.Count();
            // Integer division, so 8 children after 3 leading ones give 2 per run; an odd
            // remainder is dropped.
            int headerControlsCount = (this.ParentGrid.Children.Count - firstUncheckedControlIndex) / 2;
            int headerControlsBeforeCurrent = 0;
            int headerControlsAfterCurrent = 0;

            int row;
            if (headerControlsCount > 0) {
                // Counts borders in earlier rows plus same-row borders with a smaller column, and
                // leaves at the first border in a later row.
                for (i = firstUncheckedControlIndex; i < firstUncheckedControlIndex + headerControlsCount; ++i) {
                    row = Grid.GetRow(this.ParentGrid.Children[i]);
                    if (row < this._rowIndex) {
                        ++headerControlsBeforeCurrent;
                        continue;
                    }
                    if (row != this._rowIndex) {
                        break;
                    }
                    if (Grid.GetColumn(this.ParentGrid.Children[i]) < this._cellIndex) {
                        ++headerControlsAfterCurrent;
                    }
                }
            }
            Grid.SetRow(this.container, this._rowIndex);
            Grid.SetColumn(this.container, this._cellIndex);
            // The target is inside the container run, after every border. Math.Min clamps the
            // index so Insert never goes past the end.
            int headerControlsPos = Math.Min(this.ParentGrid.Children.Count, headerControlsCount +
                headerControlsAfterCurrent + headerControlsBeforeCurrent + firstUncheckedControlIndex);
            this.ParentGrid.Children.Insert(headerControlsPos, this.container);
            
            Grid.SetRow(this.headerBorder, this._rowIndex);
            Grid.SetColumn(this.headerBorder, this._cellIndex);
            // Computed after the container insert; because it lies before the container run, the
            // container's earlier index stays correct.
            int headerBorderPos = Math.Min(this.ParentGrid.Children.Count,
                headerControlsAfterCurrent + headerControlsBeforeCurrent + firstUncheckedControlIndex);
            this.ParentGrid.Children.Insert(headerBorderPos, this.headerBorder);
        }

        public override bool IsControlOnParentGrid() {
            // Only the cell border is checked to decide whether the control is on the grid.
            return headerBorder != null && ParentGrid.Children.Contains(headerBorder);
        }
        
        public override void RemoveControlFromParentGrid() {
            if (headerBorder != null && ParentGrid.Children.Contains(headerBorder))
                ParentGrid.Children.Remove(headerBorder);
            if (container != null && ParentGrid.Children.Contains(container))
                ParentGrid.Children.Remove(container);
        }
        
        public int RowIndex {
            get {
                return _rowIndex;
            }
            set {
                _rowIndex = value;
            }
        }
        public int ColumnIndex {
            get {
                return _cellIndex;
            }
            set {
                _cellIndex = value;
            }
        }
    }
}
