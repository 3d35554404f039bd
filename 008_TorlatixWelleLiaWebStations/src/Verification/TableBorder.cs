/*
 * Draws a matched table region on the page canvas as a grid of cell borders, column titles and
 * separator lines. It also turns mouse actions under the editor's table tools into edits of the
 * table's rows, columns and separators. UpdateControlCoordinatesFromDocumentField rebuilds all of
 * these controls from the region's separator positions and columns, and almost every change
 * (matching, a new region, a row or separator edit) ends by calling it. One reusable _activeArea
 * border is the hover preview: cellMouseMoved sizes it and puts in its Tag what cellClicking later
 * reads back to act. Edits are gathered as undoable operations and pushed to the editor's undo
 * list as one group.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;
using System.Windows.Input;
using System.Windows;
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.Verification {
    /// <summary>
    /// Region border for a table field. Cell borders are stored row block by row block, so the cell
    /// in row block r and column c sits at index r * Columns.Count + c; UpdateCellLine depends on
    /// that layout.
    /// </summary>
    public class TableBorder : RegionBorder {
        /// <summary>
        /// Height in canvas pixels of the title strip above each matched column; it is not scaled
        /// by the zoom.
        /// </summary>
        const int ColumnTitleHeight = 18;
        /// <summary>
        /// Smallest distance, in unzoomed page units, a new separator must keep from an existing
        /// edge; it also pads the rectangle from FindDescendantsRectangle.
        /// </summary>
        const int SeparatorMargin = 20;

        /// <summary>
        /// The same field as Field, cast once to DocumentTable for row and column edits.
        /// </summary>
        DocumentTable _documentTable;
        /// <summary>
        /// Filled by createCells and emptied by removeControlsFromCanvas. Each Tag holds the cell
        /// field for that grid position, or null when the column or row has no field.
        /// </summary>
        List<Border> _cellBorders = new List<Border>();
        /// <summary>
        /// Separator lines currently on the canvas; they are rebuilt together with the cells.
        /// </summary>
        List<TableSeparator> _horizontalSeparators = new List<TableSeparator>();
        List<TableSeparator> _verticalSeparators = new List<TableSeparator>();
        /// <summary>
        /// Holds titles only for columns with a positive Id, so its indices differ from column
        /// indices; findMatchedColumnIndex maps one to the other.
        /// </summary>
        List<Border> _columnTitles = new List<Border>();
        /// <summary>
        /// The single hover preview shared by every tool. Its Tag carries the row block index,
        /// column index or separator position that the next click acts on.
        /// </summary>
        Border _activeArea = new Border();
        /// <summary>
        /// The cell border shown in the active style, or null. It must be one of _cellBorders so
        /// that hideActiveCellBorder can undo the size change.
        /// </summary>
        Border _activeCellBorder;

        /// <summary>
        /// Subscribes to ActiveFieldChanged here and again in tableLoaded. tableLoaded removes the
        /// handler first, so the two subscriptions don't stack.
        /// </summary>
        public TableBorder(DocumentField field, FieldRegion region, int index, IRegionBorder parentBorder, RegionView regionView) : base(field, region, index, parentBorder, regionView) {
            // The cast throws when the field is not a DocumentTable.
            _documentTable = (DocumentTable)field;
            App.DocumentEditor.ActiveFieldChanged += activeFieldChanged;
            Loaded += tableLoaded;
            Unloaded += tableUnloaded;
        }

        /// <summary>
        /// The base region cast to the table type; it throws if the region is not a
        /// TableFieldRegion.
        /// </summary>
        public TableFieldRegion TableRegion { get { return (TableFieldRegion)Region; } }

        /// <summary>
        /// Builds the cells, titles and separators after the base border has been placed on the
        /// canvas.
        /// </summary>
        public override void AddToCanvas(Canvas canvas, int zIndex) {
            base.AddToCanvas(canvas, zIndex);
            UpdateControlCoordinatesFromDocumentField();
        }

        /// <summary>
        /// Removes the table's own controls first, then lets the base remove its polygons, the
        /// reverse of AddToCanvas.
        /// </summary>
        public override void RemoveFromCanvas(Canvas canvas) {
            removeControlsFromCanvas();
            base.RemoveFromCanvas(canvas);
        }

        /// <summary>
        /// While a cell is active, replaces the scroll target with that cell's canvas rectangle, so
        /// scrolling brings the cell into view rather than the whole table. When the base refuses
        /// scrolling, or no cell is active, the base result is passed through unchanged.
        /// </summary>
        public override bool IsScrollingAllowed(Canvas pageCanvas, out Rect coordinates) {
            var result = base.IsScrollingAllowed(pageCanvas, out coordinates);
            if (result == false || _activeCellBorder == null)
                return result;
            coordinates = new Rect(
                Canvas.GetLeft(_activeCellBorder), Canvas.GetTop(_activeCellBorder),
                _activeCellBorder.Width, _activeCellBorder.Height
            );
            return true;
        }

        public override void Deactivate() {
            base.Deactivate();
        }

        public override void Activate() {
            base.Activate();
        }

        /// <summary>
        /// Returns Rect.Empty for an unmatched region. Otherwise it starts from a zero-size point
        /// at the common rectangle's top-left corner and widens it from the separator and column
        /// positions, each offset by SeparatorMargin.
        /// </summary>
        public override Rect FindDescendantsRectangle() {
            if (IsMatched == false)
                return Rect.Empty;
            var left = CommonRectangle.Left;
            var right = CommonRectangle.Left;
            var top = CommonRectangle.Top;
            var bottom = CommonRectangle.Top;
            // The vertical span runs over every horizontal separator, padded by the margin.
            // Example: separators at 100 and 300 give top 80 and bottom 320. With no separators,
            // top and bottom both stay at CommonRectangle.Top.
            if (TableRegion.HorzSeparators.Count > 0) {
                top = TableRegion.HorzSeparators.Select(y => y - SeparatorMargin).Min();
                bottom = TableRegion.HorzSeparators.Select(y => y + SeparatorMargin).Max();
            }
            // The horizontal span is taken from the column edges only when there are at least two
            // columns; with one column the width stays zero.
            if (TableRegion.Columns.Count > 1) {
                left = TableRegion.Columns.Select(column => column.RightPos - SeparatorMargin).Min();
                right = TableRegion.Columns.Select(column => column.LeftPos + SeparatorMargin).Max();
            }

            return new Rect(new Point(left, top), new Point(right, bottom));
        }

        /// <summary>
        /// Rebuilds the grid so it follows the new region's geometry.
        /// </summary>
        public override void SetNewRegion(FieldRegion newRegion) {
            base.SetNewRegion(newRegion);
            UpdateControlCoordinatesFromDocumentField();
        }

        /// <summary>
        /// After the base matches the rectangles, matched cell values are recomputed and the grid
        /// is rebuilt. The flag passed is true when the current page's cached text holds no words.
        /// </summary>
        public override void MatchRegion(IEnumerable<Rect> newRectangles, ICollection<IUndoableOperation> operations, int pageID = -1) {
            base.MatchRegion(newRectangles, operations, pageID);
            _documentTable.UpdateMatchedCellValues(this, FieldRegionView.CurrentPageBorder.CachedText.WordCount == 0, operations);
            UpdateControlCoordinatesFromDocumentField();
        }

        /// <summary>
        /// Unmatching removes the controls and deletes every row of this region's block that has a
        /// non-negative row number. It records a single DeleteTableRowsOperation for all of them.
        /// </summary>
        public override void UnmatchRegion(ICollection<IUndoableOperation> operations) {
            base.UnmatchRegion(operations);
            removeControlsFromCanvas();
            var descendants = new List<DocumentField>();
            var rowIndices = new List<int>();
            // Walks from the end, so RemoveRow(i) never shifts an index still to be visited.
            // Inserting at 0 keeps both lists in ascending order. Example: rows at indices 1 and 3
            // match; 3 is removed first, then 1, and rowIndices ends as [1, 3].
            for (var i = _documentTable.Descendants.Count - 1; i >= 0; i--) {
                var row = (DocumentTableRow)_documentTable.GetDescendant(i);
                if (row.TableBlockId == TableRegion.Id && row.RowNumber >= 0) {
                    descendants.Insert(0, row);
                    rowIndices.Insert(0, i);
                    _documentTable.RemoveRow(i);
                }
            }
            // No operation is recorded when no row was removed.
            if (rowIndices.Count > 0)
                operations.Add(new DeleteTableRowsOperation(_documentTable, null, descendants.ToArray(), rowIndices.ToArray()));
        }

        /// <summary>
        /// Full rebuild: clears the old controls, then, for a matched region, draws titles, cells
        /// and separators and re-adds the hover area. NeedCreateBlocking is raised during the
        /// rebuild and lowered at the end. For an unmatched region the method returns right after
        /// clearing and leaves the flag untouched.
        /// </summary>
        public void UpdateControlCoordinatesFromDocumentField() {
            if (IsMatched)
                FieldRegionView.RegionCreator.NeedCreateBlocking = true;
            removeControlsFromCanvas();
            if (IsMatched == false)
                return;
            // Restyles the base polygons for a table: the outer outline takes the table colour and
            // the inner polygon is hidden.
            OuterPolygon.Stroke = App.GetXamlBrush("TableBorderColor");
            InnerPolygon.Visibility = Visibility.Collapsed;
            var zoom = FieldRegionView.CurrentZoom;
            // Titles receive the zoomed top edge and sit ColumnTitleHeight pixels above it. Cells
            // receive unzoomed bounds and scale them inside createCells.
            createColumns(zoom * CommonRectangle.Top, zoom);
            createCells(CommonRectangle.Top, CommonRectangle.Bottom, zoom);
            var left = zoom * CommonRectangle.Left;
            var top = zoom * CommonRectangle.Top;
            // One pixel is added to the span so the separators reach the outer edge, which the
            // last column and last row also extend by one pixel.
            var width = zoom * CommonRectangle.Width + 1;
            var height = zoom * CommonRectangle.Height + 1;
            // Each horizontal separator spans the full table width at its zoomed, rounded y.
            // Z-index 3999 keeps the lines above the cells at 3998.
            for (var i = 0; i < TableRegion.HorzSeparators.Count; i++) {
                var line = new TableSeparator(this, FieldRegionView, i, true, left, Math.Round(zoom * TableRegion.HorzSeparators[i]), 3999, width);
                _horizontalSeparators.Add(line);
                FieldRegionView.PageCanvas.Children.Add(line);
            }
            // Only Count - 1 vertical lines are drawn, one at each column's right edge except the
            // last column, whose right edge is the table border. Example: three columns give two
            // lines, at the RightPos of columns 0 and 1.
            for (var i = 0; i < TableRegion.Columns.Count - 1; i++) {
                var line = new TableSeparator(this, FieldRegionView, i, false, Math.Round(zoom * TableRegion.Columns[i].RightPos), top, 3999, height);
                _verticalSeparators.Add(line);
                FieldRegionView.PageCanvas.Children.Add(line);
            }
            // The hover area starts hidden, just below normal z-order; cellMouseMoved makes it
            // visible.
            _activeArea.Visibility = Visibility.Collapsed;
            Canvas.SetZIndex(_activeArea, NormalZIndex - 1);
            FieldRegionView.PageCanvas.Children.Add(_activeArea);
            FieldRegionView.RegionCreator.NeedCreateBlocking = false;
        }

        /// <summary>
        /// Only fake tables change here: their cells rise to 3998 while any table tool is selected
        /// and drop below NormalZIndex otherwise. Real tables keep the z-index set in createCells.
        /// </summary>
        public void UpdateCellZIndices() {
            if (Field.IsFakeTable) {
                var isToolSelected = App.DocumentEditor.SelectedTool != TableTools.None;
                foreach (var cellBorder in _cellBorders)
                    Canvas.SetZIndex(cellBorder, isToolSelected ? 3998 : NormalZIndex - 1);
            }
        }

        /// <summary>
        /// Removing before adding leaves exactly one subscription, whether the constructor already
        /// subscribed or Loaded fires again after an unload.
        /// </summary>
        void tableLoaded(object sender, RoutedEventArgs e) {
            App.DocumentEditor.ActiveFieldChanged -= activeFieldChanged;
            App.DocumentEditor.ActiveFieldChanged += activeFieldChanged;
            // handledEventsToo is true, so wheel events the scroll viewer has already handled
            // still reach mouseWheelRotated.
            FieldRegionView.MainScroll.AddHandler(UIElement.MouseWheelEvent, new MouseWheelEventHandler(mouseWheelRotated), true);
        }

        /// <summary>
        /// Checks for a null editor before unsubscribing.
        /// </summary>
        void tableUnloaded(object sender, RoutedEventArgs e) {
            if (App.DocumentEditor != null)
                App.DocumentEditor.ActiveFieldChanged -= activeFieldChanged;
            // A new delegate for the same instance method compares equal to the one added in
            // tableLoaded, so this removes that handler.
            FieldRegionView.MainScroll.RemoveHandler(UIElement.MouseWheelEvent, new MouseWheelEventHandler(mouseWheelRotated));
        }

        /// <summary>
        /// Queues the hover update on the dispatcher, so it runs after the current wheel event has
        /// finished processing instead of inside it.
        /// </summary>
        void mouseWheelRotated(object sender, MouseWheelEventArgs e) {
            App.Dispatcher.BeginInvoke(() => cellMouseWheelRotated(this, e));
        }

        /// <summary>
        /// Enlarges the active cell by 5 pixels each way and shifts it with a -2 margin so it
        /// overlaps its neighbours. hideActiveCellBorder subtracts the same 5 pixels, so the two
        /// calls must alternate or the cell size drifts.
        /// </summary>
        void showActiveCellBorder() {
            if (_activeCellBorder == null)
                return;
            _activeCellBorder.Style = App.GetXamlStyle("ActiveCellStyle");
            _activeCellBorder.Margin = new Thickness(-2);
            _activeCellBorder.Width += 5;
            _activeCellBorder.Height += 5;
        }

        /// <summary>
        /// Exact inverse of showActiveCellBorder; call it only on a border that is currently shown
        /// as active.
        /// </summary>
        void hideActiveCellBorder() {
            if (_activeCellBorder == null)
                return;
            _activeCellBorder.Margin = new Thickness(0);
            _activeCellBorder.Width -= 5;
            _activeCellBorder.Height -= 5;
            _activeCellBorder.Style = App.GetXamlStyle("InactiveCellStyle");
        }

        /// <summary>
        /// Fake tables never show an active cell. Otherwise the previous active cell is restored
        /// first, and then the border whose Tag is the new active field, if there is one, becomes
        /// active.
        /// </summary>
        void setActiveCellBorder(DocumentField activeField) {
            if (Field.IsFakeTable)
                return;
            if (_activeCellBorder != null)
                hideActiveCellBorder();
            _activeCellBorder = null;
            if (activeField != null && activeField.IsCell) {
                foreach (var cellBorder in _cellBorders) {
                    if (cellBorder.Tag != activeField)
                        continue;
                    _activeCellBorder = cellBorder;
                    showActiveCellBorder();
                }
            }
        }

        /// <summary>
        /// Switches the active cell border first, and scrolls to the active region only when the
        /// new active field is a cell.
        /// </summary>
        void activeFieldChanged(object sender, ModificationEventArgs<DocumentField> e) {
            setActiveCellBorder(e.NewValue);
            if (e.NewValue != null && e.NewValue.IsCell)
                FieldRegionView.RegionBorderPresenter.ScrollToActiveRegion();
        }

        /// <summary>
        /// Removes every control this border added to the page canvas and clears the lists. The
        /// active-cell reference is dropped without hideActiveCellBorder because that border is
        /// discarded anyway.
        /// </summary>
        void removeControlsFromCanvas() {
            foreach (var cellBorder in _cellBorders)
                FieldRegionView.PageCanvas.Children.Remove(cellBorder);
            _cellBorders.Clear();
            _activeCellBorder = null;
            foreach (var horSeparator in _horizontalSeparators)
                FieldRegionView.PageCanvas.Children.Remove(horSeparator);
            _horizontalSeparators.Clear();
            foreach (var vertSeparator in _verticalSeparators)
                FieldRegionView.PageCanvas.Children.Remove(vertSeparator);
            _verticalSeparators.Clear();
            foreach (var titleBorder in _columnTitles)
                FieldRegionView.PageCanvas.Children.Remove(titleBorder);
            _columnTitles.Clear();
            // The reusable hover area is hidden and detached;
            // UpdateControlCoordinatesFromDocumentField adds it back.
            _activeArea.Visibility = Visibility.Collapsed;
            FieldRegionView.PageCanvas.Children.Remove(_activeArea);
        }

        /// <summary>
        /// Creates one title per matched column, placed at the zoomed left edge and as wide as the
        /// zoomed column. Its text is the table's column name for that Id. Clicking a title makes
        /// this region the active one.
        /// </summary>
        void createColumns(double top, double zoom) {
            foreach (var column in TableRegion.Columns) {
                // Columns with no positive Id get no title, so _columnTitles lists only matched
                // columns, in column order.
                if (column.Id <= 0)
                    continue;
                TextBlock title = new TextBlock();
                title.Style = App.GetXamlStyle("ColumnTitleStyle");
                title.Text = _documentTable.FindColumnNameById(column.Id);
                Border titleBorder = new Border();
                titleBorder.Style = App.GetXamlStyle("ColumnTitleBorderStyle");
                titleBorder.SetValue(Canvas.LeftProperty, zoom * column.LeftPos);
                titleBorder.SetValue(Canvas.TopProperty, top - ColumnTitleHeight);
                titleBorder.SetValue(Canvas.ZIndexProperty, NormalZIndex);
                titleBorder.Width = zoom * (column.RightPos - column.LeftPos);
                titleBorder.Height = ColumnTitleHeight;
                titleBorder.MouseLeftButtonDown += columnTitleClicked;
                titleBorder.Child = title;
                _columnTitles.Add(titleBorder);
                FieldRegionView.PageCanvas.Children.Add(titleBorder);
            }
        }

        /// <summary>
        /// Builds HorzSeparators.Count + 1 row blocks times Columns.Count cells, row block by row
        /// block. Example: two separators and three columns give nine cells. Row block r runs from
        /// the previous separator, or the top for r = 0, to the next separator, or the bottom for
        /// the last block.
        /// </summary>
        void createCells(double top, double bottom, double zoom) {
            for (var rowIndex = 0; rowIndex < TableRegion.HorzSeparators.Count + 1; ++rowIndex) {
                for (var columnIndex = 0; columnIndex < TableRegion.Columns.Count; ++columnIndex) {
                    Border cellBorder = new Border();
                    // Cells of a fake table with no tool selected drop below normal z-order. In
                    // every other case cells sit at 3998, beneath the separators.
                    cellBorder.SetValue(Canvas.ZIndexProperty, Field.IsFakeTable && App.DocumentEditor.SelectedTool == TableTools.None ? NormalZIndex - 1 : 3998);
                    cellBorder.Tag = findFieldForCell(rowIndex, columnIndex);
                    cellBorder.Style = App.GetXamlStyle("InactiveCellStyle");
                    // Remembers the cell whose field is the editor's active field (real tables
                    // only); it is restyled once it has its size and is on the canvas.
                    if (cellBorder.Tag != null && cellBorder.Tag == App.DocumentEditor.ActiveField && !Field.IsFakeTable)
                        _activeCellBorder = cellBorder;
                    // Fake tables get a transparent background. Cells with no field get the
                    // unmatched colour, and the rest get the field background.
                    cellBorder.Background = Field.IsFakeTable ? ColorTools.TransparentBrush : cellBorder.Tag == null ? App.GetXamlBrush("TableUnmatchedCellColor") : App.GetXamlBrush("FieldBorderBackground");
                    cellBorder.MouseLeftButtonDown += cellClicking;
                    cellBorder.MouseLeftButtonUp += cellClicked;
                    cellBorder.MouseLeave += cellLeft;
                    // MouseEnter and MouseMove share one handler, so the preview updates as soon
                    // as the pointer enters a cell.
                    cellBorder.MouseEnter += cellMouseMoved;
                    cellBorder.MouseMove += cellMouseMoved;
                    // Edges are rounded after zooming, and each size is the difference of two
                    // rounded edges, so neighbouring cells meet without gaps. Example: at zoom 1.5
                    // with edges 10 and 25, the rounded edges are 15 and 38, giving a height of
                    // 23.
                    var top2Draw = Math.Round(zoom * (rowIndex == 0 ? top : TableRegion.HorzSeparators[rowIndex - 1]));
                    var bottom2Draw = Math.Round(zoom * (rowIndex == TableRegion.HorzSeparators.Count ? bottom : TableRegion.HorzSeparators[rowIndex]));
                    cellBorder.Width = Math.Round(zoom * TableRegion.Columns[columnIndex].RightPos) - Math.Round(zoom * TableRegion.Columns[columnIndex].LeftPos);
                    // The last column and the last row each gain one pixel so the outer edge is
                    // covered.
                    if (columnIndex == TableRegion.Columns.Count - 1)
                        cellBorder.Width += 1;
                    cellBorder.Height = bottom2Draw - top2Draw;
                    if (rowIndex == TableRegion.HorzSeparators.Count)
                        cellBorder.Height += 1;
                    cellBorder.SetValue(Canvas.LeftProperty, Math.Round(zoom * TableRegion.Columns[columnIndex].LeftPos));
                    cellBorder.SetValue(Canvas.TopProperty, top2Draw);
                    _cellBorders.Add(cellBorder);
                    FieldRegionView.PageCanvas.Children.Add(cellBorder);
                    // The active style is applied only after Width and Height are set, because
                    // showActiveCellBorder adds to them.
                    if (_activeCellBorder == cellBorder)
                        showActiveCellBorder();
                }
            }
        }

        /// <summary>
        /// Returns null for a column without a positive Id. Otherwise it finds the first row of
        /// this block whose RowNumber equals rowIndex and returns that row's cell with the column's
        /// Id. If that row has no such cell, the break ends the search and null is returned.
        /// </summary>
        DocumentField findFieldForCell(int rowIndex, int columnIndex) {
            if (TableRegion.Columns[columnIndex].Id <= 0)
                return null;
            // The foreach cast throws if any descendant is not a DocumentTableRow.
            foreach (DocumentTableRow field in Field.Descendants) {
                if (field.TableBlockId == TableRegion.Id && field.RowNumber == rowIndex) {
                    foreach (DocumentField cell in field.Descendants) {
                        if (cell.Id == TableRegion.Columns[columnIndex].Id)
                            return cell;
                    }
                    break;
                }
            }
            return null;
        }

        /// <summary>
        /// Makes this the active region and marks the click handled so it goes no further.
        /// </summary>
        void columnTitleClicked(object sender, MouseButtonEventArgs e) {
            FieldRegionView.ActiveRegion = this;
            e.Handled = true;
        }

        /// <summary>
        /// Mouse-up acts only when no tool or DeleteSeparator is selected and no menu is shown. If
        /// a region is being drawn and its selection, scaled back to page units, is a valid
        /// rectangle, the click is left to region creation. Otherwise a real table's matched cell
        /// becomes the active field, and an unmatched cell or a fake table makes this table the
        /// active region.
        /// </summary>
        void cellClicked(object sender, MouseButtonEventArgs e) {
            if (App.ControlTreeRoot.IsMenuShown)
                return;
            if (App.DocumentEditor.SelectedTool == TableTools.None || App.DocumentEditor.SelectedTool == TableTools.DeleteSeparator) {
                var newRegionRectangle = Rect.Empty;
                if (FieldRegionView.RegionCreator.IsCreating)
                    newRegionRectangle = FieldRegionView.GetSelectionCoordinates().Zoom(1 / FieldRegionView.CurrentZoom);
                if (IsRectangleValid(newRegionRectangle) == false) {
                    Border cellBorder = (Border)sender;
                    if (cellBorder.Tag != null && !Field.IsFakeTable) {
                        App.DocumentEditor.ActiveField = (DocumentField)(cellBorder.Tag);
                        return;
                    }
                    FieldRegionView.ActiveRegion = this;
                }
            }
        }

        /// <summary>
        /// Mouse-down handles every other tool. With no tool or DeleteSeparator it returns without
        /// marking the event handled, so the click still reaches cellClicked. Each tool branch acts
        /// only while the hover area is visible, because its Tag was set by cellMouseMoved.
        /// </summary>
        void cellClicking(object sender, MouseButtonEventArgs e) {
            if (App.DocumentEditor.SelectedTool == TableTools.None || App.DocumentEditor.SelectedTool == TableTools.DeleteSeparator)
                return;
            e.Handled = true;
            if (App.ControlTreeRoot.IsMenuShown)
                return;
            // MatchRow toggles the hovered row block. An existing row for that block is deleted;
            // otherwise a new row is created where findNewRowFormIndex places it. Cell values are
            // then recomputed, and everything is pushed as one undo group before the grid is
            // rebuilt.
            if (App.DocumentEditor.SelectedTool == TableTools.MatchRow) {
                if (_activeArea.Visibility == Visibility.Collapsed)
                    return;
                var blockIndex = (int)_activeArea.Tag;
                var rowIndex = -1;
                foreach (DocumentTableRow child in Field.Descendants) {
                    if (child.TableBlockId == TableRegion.Id && child.RowNumber == blockIndex) {
                        // rowIndex becomes the row's position among the table's descendants, not
                        // its block number.
                        rowIndex = child.GetIndex();
                        break;
                    }
                }
                var operations = new List<IUndoableOperation>();
                if (rowIndex >= 0) {
                    var field = new DocumentField[] { Field.GetDescendant(rowIndex) };
                    var rowIndices = new int[] { rowIndex };
                    _documentTable.RemoveRow(rowIndex);
                    operations.Add(new DeleteTableRowsOperation(_documentTable, this, field, rowIndices));
                } else {
                    var rowIdIndex = findNewRowFormIndex(blockIndex);
                    var row = _documentTable.CreateRow(this, rowIdIndex, blockIndex, false);
                    operations.Add(new AddTableRowsOperation(_documentTable, this, new DocumentField[] { row }, new int[] { rowIdIndex }));
                }
                _activeArea.Visibility = Visibility.Collapsed;
                _documentTable.UpdateMatchedCellValues(this, false, operations);
                App.DocumentEditor.UndoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));
                UpdateControlCoordinatesFromDocumentField();
            } else if (App.DocumentEditor.SelectedTool == TableTools.MatchColumn) {
                if (_activeArea.Visibility == Visibility.Collapsed)
                    return;
                var columnIndex = (int)_activeArea.Tag;
                if (TableRegion.Columns[columnIndex].Id > 0) {
                    _documentTable.MatchColumn(this, columnIndex, 0, null);
                    UpdateControlCoordinatesFromDocumentField();
                } else {
                    var operations = new List<IUndoableOperation>();
                    var columnPopup = new UnmatchedColumnPopup(_documentTable, columnIndex, operations, this, false);
                    columnPopup.Show(e.GetPosition(App.DocumentEditor));
                }
            } else {
                // The Tag holds a page y. A negative Tag means the hovered block already has a
                // row; the separator then splits that block, and the new row goes below the
                // separator instead of above it.
                if (App.DocumentEditor.SelectedTool == TableTools.AddHorizontalSeparator) {
                    if (_activeArea.Visibility == Visibility.Collapsed)
                        return;
                    bool matchUpSeparator;
                    var subject = (double)_activeArea.Tag;
                    matchUpSeparator = true;
                    if (subject < 0) {
                        subject = -subject;
                        matchUpSeparator = false;
                    }
                    var top = 0.0;
                    var bottom = 0.0;
                    var blockIndex = -1;
                    // Finds the row block whose range (top, bottom] holds the y. Example: top 50
                    // and separators [100, 200] with y 150 stop at block 1, with top 100 and
                    // bottom 200. Because the range is closed at the bottom, a Tag snapped to a
                    // block's bottom edge selects that block.
                    while (blockIndex < TableRegion.HorzSeparators.Count + 1) {
                        ++blockIndex;
                        top = blockIndex == 0 ? CommonRectangle.Top : TableRegion.HorzSeparators[blockIndex - 1];
                        bottom = blockIndex == TableRegion.HorzSeparators.Count ? CommonRectangle.Bottom : TableRegion.HorzSeparators[blockIndex];
                        if (subject > top && subject <= bottom)
                            break;
                    }
                    var operations = new List<IUndoableOperation>();
                    // A separator is inserted unless the y equals the bottom edge of an empty
                    // block. In that case no split happens, the whole block becomes one row, and
                    // when it is the last block the tool is reset to none.
                    if (!matchUpSeparator || subject < bottom) {
                        var rows = new List<DocumentTableRow>();
                        var descendants = new List<DocumentField>();
                        var oldRegions = new List<FieldRegion>();
                        var newRegions = new List<FieldRegion>();
                        // Inserting at blockIndex keeps HorzSeparators sorted, since the y lies
                        // inside block blockIndex. Rows of later blocks move their RowNumber up by
                        // one to follow the split, and they are collected for undo.
                        TableRegion.HorzSeparators.Insert(blockIndex, (int)subject);
                        foreach (DocumentTableRow row in _documentTable.Descendants) {
                            if (row.TableBlockId == TableRegion.Id && row.RowNumber > blockIndex) {
                                rows.Add(row);
                                row.RowNumber = row.RowNumber + 1;
                            } else if (row.TableBlockId == TableRegion.Id && row.RowNumber == blockIndex) {
                                Assertions.OperationValid(!matchUpSeparator);
                                foreach (DocumentField cell in row.Descendants) {
                                    if (cell.Regions.Count > 0) {
                                        if (_documentTable.IsFakeTable || cell.Regions[0].IsMatched) {
                                            var oldRect = Rect.Empty;
                                            if (!_documentTable.IsFakeTable || _documentTable.CalcMatchedFakeCellRect(cell.Id, row.TableBlockId, row.RowNumber, out oldRect)) {
                                                descendants.Add(cell);
                                                var oldRegion = cell.Regions[0];
                                                oldRegions.Add(oldRegion);
                                                if (_documentTable.IsFakeTable == false) {
                                                    oldRect = oldRegion.Rectangles[0];
                                                    oldRect.Height = subject - oldRect.Top;
                                                }
                                                var newRegion = oldRegion.MatchRegion(new Rect[] { oldRect }, TableRegion.PageId);
                                                cell.SetRegion(newRegion, 0);
                                                newRegions.Add(newRegion);
                                            }
                                        }
                                    }
                                }
                            }
                        }
                        // Records the separator value just inserted, together with the renumbered
                        // rows and the changed cell regions.
                        operations.Add(new AddHorzSeparatorOperation(_documentTable, blockIndex, TableRegion.HorzSeparators[blockIndex], rows, descendants, oldRegions, newRegions, this));
                    } else if (blockIndex == TableRegion.HorzSeparators.Count)
                        App.DocumentEditor.SelectedTool = TableTools.None;
                    // The new row takes the block above the separator when that block was empty,
                    // or the block below it when the split block already had a row.
                    var rowIndex = findNewRowFormIndex(matchUpSeparator ? blockIndex : blockIndex + 1);
                    var newRow = _documentTable.CreateRow(this, rowIndex, matchUpSeparator ? blockIndex : blockIndex + 1, false);
                    operations.Add(new AddTableRowsOperation(_documentTable, this, new DocumentField[] { newRow }, new int[] { rowIndex }));
                    _documentTable.UpdateMatchedCellValues(this, false, operations);
                    App.DocumentEditor.UndoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));
                    _activeArea.Visibility = Visibility.Collapsed;
                    UpdateControlCoordinatesFromDocumentField();
                    // Only after the tool has been reset to none, and when the user setting asks
                    // for it, the editor moves to the next unmatched field, or else the previous
                    // one.
                    if (App.DocumentEditor.SelectedTool == TableTools.None && App.CurrentUserSettings.GoToNextUnmatchedFieldOnMatch) {
                        var unmatchedField = DocumentFieldSearcher.FindNextUnmatchedField(_documentTable);
                        if (unmatchedField == null)
                            unmatchedField = DocumentFieldSearcher.FindPrevUnmatchedField(_documentTable);
                        if (unmatchedField != null) {
                            App.DocumentEditor.ActiveField = unmatchedField;
                            return;
                        }
                    }
                } else if (App.DocumentEditor.SelectedTool == TableTools.AddVerticalSeparator) {
                    if (_activeArea.Visibility == Visibility.Collapsed)
                        return;
                    var subject = (double)_activeArea.Tag;
                    var matchLeftSeparator = true;
                    if (subject < 0) {
                        subject = -subject;
                        matchLeftSeparator = false;
                    }
                    var left = 0.0;
                    var right = 0.0;
                    var columnIndex = -1;
                    // Finds the column whose range (LeftPos, RightPos] holds the x.
                    while (columnIndex < TableRegion.Columns.Count) {
                        ++columnIndex;
                        left = TableRegion.Columns[columnIndex].LeftPos;
                        right = TableRegion.Columns[columnIndex].RightPos;
                        if (subject > left && subject <= right)
                            break;
                    }
                    var operations = new List<IUndoableOperation>();
                    // Splits the column at x: a new column with Id 0 takes the right part and the
                    // found column keeps the left part. Example: a column 100–300 split at 180
                    // becomes 100–180 plus a new 180–300. For a matched column, each matched cell
                    // of that column in this block's rows is narrowed to end at x, or recomputed
                    // for a fake table, and its old and new regions are kept.
                    if (!matchLeftSeparator || subject < right) {
                        var descendants = new List<DocumentField>();
                        var oldRegions = new List<FieldRegion>();
                        var newRegions = new List<FieldRegion>();
                        TableRegion.Columns.Insert(columnIndex + 1, new TableColumn(0, (int)subject, TableRegion.Columns[columnIndex].RightPos));
                        TableRegion.Columns[columnIndex].RightPos = (int)subject;
                        if (TableRegion.Columns[columnIndex].Id > 0) {
                            foreach (DocumentTableRow row in _documentTable.Descendants) {
                                Assertions.OperationValid(!matchLeftSeparator);
                                if (row.RowNumber >= 0 && row.TableBlockId == TableRegion.Id) {
                                    foreach (DocumentField cell in row.Descendants) {
                                        if (cell.Regions.Count > 0) {
                                            if (_documentTable.IsFakeTable || cell.Regions[0].IsMatched) {
                                                if (cell.Id == TableRegion.Columns[columnIndex].Id) {
                                                    descendants.Add(cell);
                                                    var oldRegion = cell.Regions[0];
                                                    oldRegions.Add(oldRegion);
                                                    var oldRect = Rect.Empty;
                                                    if (_documentTable.IsFakeTable == false) {
                                                        oldRect = oldRegion.Rectangles[0];
                                                        oldRect.Width = subject - oldRect.Left;
                                                    } else {
                                                        Assertions.ArgumentValid(_documentTable.CalcMatchedFakeCellRect(cell.Id, row.TableBlockId, row.RowNumber, out oldRect));
                                                    }
                                                    var newRegion = oldRegion.MatchRegion(new Rect[] { oldRect }, TableRegion.PageId);
                                                    cell.SetRegion(newRegion, 0);
                                                    newRegions.Add(newRegion);
                                                }
                                            }
                                        }
                                    }
                                }
                            }
                        }
                        operations.Add(new AddVertSeparatorOperation(_documentTable, columnIndex, (int)subject, descendants, oldRegions, newRegions, this));
                        _documentTable.UpdateMatchedCellValues(this, false, operations);
                    }
                    // Holds when the chosen column is still the last one, which happens when the x
                    // sat on the table's right edge and no split took place; the tool then moves
                    // on to AddHorizontalSeparator.
                    if (columnIndex == TableRegion.Columns.Count - 1)
                        App.DocumentEditor.SelectedTool = TableTools.AddHorizontalSeparator;
                    // While template columns remain unmatched, a popup offers them for the column
                    // left of x, or for the new right column when the split column was already
                    // matched, and it takes over the pending operations. Otherwise any operations
                    // are pushed as one undo group and the grid is rebuilt.
                    if (calcMatchAvailableTemplateColumnCount() > 0) {
                        var columnPopup = new UnmatchedColumnPopup(_documentTable, matchLeftSeparator ? columnIndex : columnIndex + 1, operations, this, true);
                        columnPopup.Show(e.GetPosition(App.DocumentEditor));
                        _activeArea.Visibility = Visibility.Collapsed;
                    } else {
                        if (operations.Count > 0)
                            App.DocumentEditor.UndoableOperations.AddOperation(new UndoableOperationGroup(operations.ToArray()));
                        _activeArea.Visibility = Visibility.Collapsed;
                        UpdateControlCoordinatesFromDocumentField();
                    }
                }
            }
        }

        /// <summary>
        /// Picks where a new row for blockIndex goes among the table's descendants: right after
        /// this block's row with the largest RowNumber below blockIndex, or else at the position of
        /// its row with the smallest RowNumber above it, or else at the end. Rows of other blocks
        /// count toward positions but are never chosen. Example: RowNumber 0 at index 0 and
        /// RowNumber 3 at index 1, with blockIndex 2, returns 1.
        /// </summary>
        int findNewRowFormIndex(int blockIndex) {
            var maxIndex = -1;
            var bestIndex = -1;
            var minIndex = -1;
            var bestIndex2 = -1;
            var i = 0;
            foreach (DocumentTableRow row in Field.Descendants) {
                var rowIndex = row.TableBlockId == TableRegion.Id ? row.RowNumber : -1;
                if (rowIndex >= 0) {
                    if (rowIndex < blockIndex) {
                        if (bestIndex == -1 || rowIndex > maxIndex) {
                            bestIndex = i;
                            maxIndex = rowIndex;
                        }
                    } else if (rowIndex > blockIndex) {
                        if (bestIndex2 == -1 || rowIndex < minIndex) {
                            bestIndex2 = i;
                            minIndex = rowIndex;
                        }
                    }
                }
                ++i;
            }
            if (bestIndex < 0)
                return bestIndex2 < 0 ? Field.Descendants.Count : bestIndex2;
            return bestIndex + 1;
        }

        /// <summary>
        /// Counts the template's child fields that no column Id refers to and whose MaxRegionsCount
        /// is not zero. The cast to TemplateInstanceGroup throws for any other template type.
        /// </summary>
        int calcMatchAvailableTemplateColumnCount() {
            var matchedFieldsIds = new List<Int32>();
            foreach (var c in TableRegion.Columns) {
                if (c.Id > 0)
                    matchedFieldsIds.Add(c.Id);
            }
            int unmatchedFieldCount = 0;
            var children = ((TemplateInstanceGroup)_documentTable.TemplateField).InstanceTemplateField.Children;
            foreach (var t in children) {
                if (!matchedFieldsIds.Contains(t.Id) && t.MaxRegionsCount != 0)
                    ++unmatchedFieldCount;
            }
            return unmatchedFieldCount;
        }

        /// <summary>
        /// With a tool selected, leaving a cell hides the preview; with no tool selected the
        /// preview is left as it is.
        /// </summary>
        void cellLeft(object sender, MouseEventArgs e) {
            if (App.DocumentEditor.SelectedTool == TableTools.None)
                return;
            _activeArea.Visibility = Visibility.Collapsed;
        }

        /// <summary>
        /// Converts the pointer to unzoomed page coordinates, then refreshes the preview when the
        /// pointer is inside the table rectangle and hides it otherwise, as cellLeft does.
        /// </summary>
        void cellMouseWheelRotated(object sender, MouseEventArgs e) {
            Point mousePos = e.GetPosition(FieldRegionView.PageCanvas);
            var scaleCoeff = FieldRegionView.CurrentZoom;
            mousePos.X /= scaleCoeff;
            mousePos.Y /= scaleCoeff;
            if (CommonRectangle.Contains(mousePos))
                cellMouseMoved(sender, e);
            else
                cellLeft(sender, e);
        }

        /// <summary>
        /// Updates the hover preview for the selected tool from the pointer position in zoomed
        /// canvas pixels. The Tag receives what cellClicking needs: a row block index, a column
        /// index, or a separator position in page units.
        /// </summary>
        void cellMouseMoved(object sender, MouseEventArgs e) {
            if (App.ControlTreeRoot.IsMenuShown)
                return;
            if (App.DocumentEditor.SelectedTool == TableTools.None)
                return;
            var scaleCoeff = FieldRegionView.CurrentZoom;
            var pos = e.GetPosition(FieldRegionView.PageCanvas);
            if (App.DocumentEditor.SelectedTool == TableTools.MatchRow) {
                var top = 0.0;
                var bottom = 0.0;
                var blockIndex = -1;
                // Finds the row block under the pointer using zoomed, rounded edges and the range
                // [top, bottom). When the pointer lies in no block, the method returns and the
                // preview is left unchanged.
                while (blockIndex < TableRegion.HorzSeparators.Count + 1) {
                    ++blockIndex;
                    if (blockIndex > TableRegion.HorzSeparators.Count)
                        return;
                    top = Math.Round(scaleCoeff * (blockIndex == 0 ? TableRegion.Rectangles[0].Top : TableRegion.HorzSeparators[blockIndex - 1]));
                    bottom = Math.Round(scaleCoeff * (blockIndex == TableRegion.HorzSeparators.Count ? TableRegion.Rectangles[0].Bottom : TableRegion.HorzSeparators[blockIndex]));
                    if (pos.Y >= top && pos.Y < bottom)
                        break;
                }
                _activeArea.Width = Math.Round(scaleCoeff * TableRegion.Rectangles[0].Right) - Math.Round(scaleCoeff * TableRegion.Rectangles[0].Left) + 1;
                _activeArea.Height = bottom - top + 1;
                _activeArea.SetValue(Canvas.LeftProperty, Math.Round(scaleCoeff * TableRegion.Rectangles[0].Left));
                _activeArea.SetValue(Canvas.TopProperty, top);
                _activeArea.Background = App.GetXamlBrush("TableMatchingAreaColor");
                _activeArea.Tag = blockIndex;
                // A block that already has a row is painted in the unmatching colour, because a
                // click there deletes the row.
                foreach (DocumentField row in Field.Descendants) {
                    var tableRow = (DocumentTableRow)row;
                    if (tableRow.TableBlockId == TableRegion.Id && tableRow.RowNumber == blockIndex) {
                        _activeArea.Background = App.GetXamlBrush("TableUnmatchingAreaColor");
                        break;
                    }
                }
                _activeArea.Visibility = Visibility.Visible;
            } else if (App.DocumentEditor.SelectedTool == TableTools.MatchColumn) {
                var left = 0.0;
                var right = 0.0;
                var columnIndex = -1;
                while (columnIndex < TableRegion.Columns.Count) {
                    ++columnIndex;
                    if (columnIndex == TableRegion.Columns.Count)
                        return;
                    left = Math.Round(scaleCoeff * TableRegion.Columns[columnIndex].LeftPos);
                    right = Math.Round(scaleCoeff * TableRegion.Columns[columnIndex].RightPos);
                    if (pos.X >= left && pos.X < right)
                        break;
                }
                // An unmatched column is not offered when no template column is left to match it
                // with.
                if (TableRegion.Columns[columnIndex].Id <= 0 && calcMatchAvailableTemplateColumnCount() == 0) {
                    _activeArea.Visibility = Visibility.Collapsed;
                    return;
                }
                _activeArea.Background = TableRegion.Columns[columnIndex].Id > 0 ? App.GetXamlBrush("TableUnmatchingAreaColor") : App.GetXamlBrush("TableMatchingAreaColor");
                _activeArea.Tag = columnIndex;
                _activeArea.Width = right - left + 1;
                _activeArea.Height = Math.Round(scaleCoeff * TableRegion.Rectangles[0].Bottom) - Math.Round(scaleCoeff * TableRegion.Rectangles[0].Top) + 1;
                _activeArea.SetValue(Canvas.LeftProperty, left);
                _activeArea.SetValue(Canvas.TopProperty, Math.Round(scaleCoeff * TableRegion.Rectangles[0].Top));
                _activeArea.Visibility = Visibility.Visible;
            } else if (App.DocumentEditor.SelectedTool == TableTools.AddHorizontalSeparator) {
                // The candidate y is the pointer position in unzoomed page units, rounded. The
                // block is found with the range [top, bottom).
                var pos2 = Math.Round(pos.Y / scaleCoeff);
                var left = 0.0;
                var right = 0.0;
                var blockIndex = -1;
                while (blockIndex < TableRegion.HorzSeparators.Count) {
                    ++blockIndex;
                    left = blockIndex == 0 ? TableRegion.Rectangles[0].Top : TableRegion.HorzSeparators[blockIndex - 1];
                    right = blockIndex == TableRegion.HorzSeparators.Count ? TableRegion.Rectangles[0].Bottom : TableRegion.HorzSeparators[blockIndex];
                    if (pos2 >= left && pos2 < right)
                        break;
                }
                // A y within SeparatorMargin of the block's top edge shows no preview.
                if (pos2 - left < SeparatorMargin) {
                    _activeArea.Visibility = Visibility.Collapsed;
                    return;
                }
                // fullRow tells whether this block already has a row.
                var fullRow = false;
                foreach (DocumentField row in Field.Descendants) {
                    var tableRow = (DocumentTableRow)row;
                    if (tableRow.TableBlockId == TableRegion.Id && tableRow.RowNumber == blockIndex) {
                        fullRow = true;
                        break;
                    }
                }
                _activeArea.Tag = pos2;
                // Near the bottom edge the y snaps to the block's bottom, so the whole block
                // becomes a row; a block that already has a row refuses this. Away from the edges,
                // a block with a row gets a negated Tag, and the preview covers the part below y.
                // Example: for block 100–200 with y 150, an empty block previews 100–150 with Tag
                // 150, and a block with a row previews 150–200 with Tag -150.
                if (right - pos2 < SeparatorMargin) {
                    if (fullRow) {
                        _activeArea.Visibility = Visibility.Collapsed;
                        return;
                    }
                    _activeArea.Tag = right;
                    pos2 = right;
                } else if (fullRow) {
                    _activeArea.Tag = -pos2;
                    left = pos2;
                    pos2 = right;
                }
                _activeArea.Width = Math.Round(scaleCoeff * TableRegion.Rectangles[0].Right) - Math.Round(scaleCoeff * TableRegion.Rectangles[0].Left) + 1;
                _activeArea.Height = Math.Round(scaleCoeff * pos2) - Math.Round(scaleCoeff * left) + 1;
                _activeArea.SetValue(Canvas.LeftProperty, Math.Round(scaleCoeff * TableRegion.Rectangles[0].Left));
                _activeArea.SetValue(Canvas.TopProperty, Math.Round(scaleCoeff * left));
                _activeArea.Background = App.GetXamlBrush("TableMatchingAreaColor");
                _activeArea.Visibility = Visibility.Visible;
            } else {
                // Any tool other than AddVerticalSeparator shows no preview.
                if (App.DocumentEditor.SelectedTool != TableTools.AddVerticalSeparator)
                    return;
                var pos2 = Math.Round(pos.X / scaleCoeff);
                var left = 0.0;
                var right = 0.0;
                var columnIndex = -1;
                // A pointer past the last column hides the preview.
                while (columnIndex < TableRegion.Columns.Count) {
                    ++columnIndex;
                    if (columnIndex == TableRegion.Columns.Count) {
                        _activeArea.Visibility = Visibility.Collapsed;
                        return;
                    }
                    left = TableRegion.Columns[columnIndex].LeftPos;
                    right = TableRegion.Columns[columnIndex].RightPos;
                    if (pos2 >= left && pos2 < right)
                        break;
                }
                if (pos2 - left < SeparatorMargin) {
                    _activeArea.Visibility = Visibility.Collapsed;
                    return;
                }
                // Follows the same rules as rows, with a matched column in the place of a block
                // that has a row. Snapping to its right edge is refused, its Tag is negated, and
                // the preview covers the part right of x.
                var fullColumn = TableRegion.Columns[columnIndex].Id > 0;
                _activeArea.Tag = pos2;
                if (right - pos2 < SeparatorMargin) {
                    if (fullColumn) {
                        _activeArea.Visibility = Visibility.Collapsed;
                        return;
                    }
                    _activeArea.Tag = right;
                    pos2 = right;
                } else if (fullColumn) {
                    _activeArea.Tag = -pos2;
                    left = pos2;
                    pos2 = right;
                }
                _activeArea.Width = Math.Round(scaleCoeff * pos2) - Math.Round(scaleCoeff * left) + 1;
                _activeArea.Height = Math.Round(scaleCoeff * TableRegion.Rectangles[0].Bottom) - Math.Round(scaleCoeff * TableRegion.Rectangles[0].Top) + 1;
                _activeArea.SetValue(Canvas.LeftProperty, Math.Round(scaleCoeff * left));
                _activeArea.SetValue(Canvas.TopProperty, Math.Round(scaleCoeff * TableRegion.Rectangles[0].Top));
                _activeArea.Background = App.GetXamlBrush("TableMatchingAreaColor");
                _activeArea.Visibility = Visibility.Visible;
            }
        }

        /// <summary>
        /// Re-lays out the cells of one row block (isHorizontal) or one column from the current
        /// separator positions, with the same rounding as createCells. It indexes _cellBorders as
        /// row * Columns.Count + column, so the grid must not have changed shape since the last
        /// rebuild. The active cell is shrunk back before resizing and enlarged again after, so its
        /// extra 5 pixels are not lost.
        /// </summary>
        public void UpdateCellLine(bool isHorizontal, int index) {
            var zoom = FieldRegionView.CurrentZoom;
            for (var rowIndex = isHorizontal ? index : 0; rowIndex < (isHorizontal ? index + 1 : TableRegion.HorzSeparators.Count + 1); ++rowIndex) {
                for (var columnIndex = isHorizontal ? 0 : index; columnIndex < (isHorizontal ? TableRegion.Columns.Count : index + 1); ++columnIndex) {
                    Border cellBorder = _cellBorders[rowIndex * TableRegion.Columns.Count + columnIndex];
                    if (_activeCellBorder == cellBorder)
                        hideActiveCellBorder();
                    var top = Math.Round(zoom * (rowIndex == 0 ? TableRegion.Rectangles[0].Top : TableRegion.HorzSeparators[rowIndex - 1]));
                    var bottom = Math.Round(zoom * (rowIndex == TableRegion.HorzSeparators.Count ? TableRegion.Rectangles[0].Bottom : TableRegion.HorzSeparators[rowIndex]));
                    cellBorder.Width = Math.Round(zoom * TableRegion.Columns[columnIndex].RightPos) - Math.Round(zoom * TableRegion.Columns[columnIndex].LeftPos);
                    if (columnIndex == TableRegion.Columns.Count - 1)
                        cellBorder.Width += 1;
                    cellBorder.Height = bottom - top;
                    if (rowIndex == TableRegion.HorzSeparators.Count)
                        cellBorder.Height += 1;
                    cellBorder.SetValue(Canvas.LeftProperty, Math.Round(zoom * TableRegion.Columns[columnIndex].LeftPos));
                    cellBorder.SetValue(Canvas.TopProperty, top);
                    if (_activeCellBorder == cellBorder)
                        showActiveCellBorder();
                }
            }
        }

        /// <summary>
        /// Moves and resizes the title of column index to the column's current zoomed edges.
        /// Columns without a positive Id have no title and are skipped.
        /// </summary>
        public void UpdateColumnTitle(int index) {
            var zoom = FieldRegionView.CurrentZoom;
            int columnIndex = findMatchedColumnIndex(index);
            if (columnIndex >= 0) {
                var top = Math.Round(zoom * TableRegion.Rectangles[0].Top);
                _columnTitles[columnIndex].Width = Math.Round(zoom * TableRegion.Columns[index].RightPos) - Math.Round(zoom * TableRegion.Columns[index].LeftPos);
                _columnTitles[columnIndex].SetValue(Canvas.LeftProperty, Math.Round(zoom * TableRegion.Columns[index].LeftPos));
                _columnTitles[columnIndex].SetValue(Canvas.TopProperty, top - ColumnTitleHeight);
            }
        }

        /// <summary>
        /// Turns a column index into an index in _columnTitles by counting the matched columns
        /// before it. Example: with Ids [5, 0, 7], column 2 maps to title 1 and column 1 maps to
        /// -1.
        /// </summary>
        int findMatchedColumnIndex(int columnIndex) {
            if (TableRegion.Columns[columnIndex].Id <= 0)
                return -1;
            var matchedColumnIndex = 0;
            for (var i = 0; i < TableRegion.Columns.Count; ++i) {
                if (i == columnIndex)
                    return matchedColumnIndex;
                if (TableRegion.Columns[i].Id > 0)
                    ++matchedColumnIndex;
            }
            return -1;
        }
    }
}
