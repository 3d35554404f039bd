/*
 * Undoable edits to a table's layout: adding and removing vertical and horizontal separators,
 * changing a column's id, and moving a separator. Each operation is built with the table, the
 * indexes and positions involved, and parallel lists of affected cells with their regions before
 * and after the edit. Redo reapplies the edit and Undo reverses it, mostly in the opposite order.
 * Every Undo and Redo first looks up the border that the region view currently holds for the
 * stored one and edits that border's TableRegion. It then recomputes matched cell values and
 * refreshes the border control's coordinates last, and every operation reports the table and the
 * stored border as what changed.
 */
namespace Torlatix.WelleLia.WebStations.Verification
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Windows;
    using System.Xml.Linq;

    /// <summary>
    /// Splits column columnIndex at position columnValue by adding a new column right after it.
    /// Redo does the split and Undo merges the two columns back.
    /// </summary>
    public class AddVertSeparatorOperation : IUndoableOperation
    {
        DocumentTable table;
        int columnIndex, columnValue;
        /// <summary>
        /// changedCells[i] is paired by index with oldCellRegions[i] and newCellRegions[i], so the
        /// lists must share one order, and each region list needs at least as many items as
        /// changedCells or the loops throw ArgumentOutOfRangeException.
        /// </summary>
        List<DocumentField> changedCells;
        List<FieldRegion> oldCellRegions;
        List<FieldRegion> newCellRegions;
        private TableBorder _tableBorder;

        public IEnumerable<DocumentField> ChangedFields
        {
            get
            {
                // Only the table itself is reported, not the individual cells whose regions
                // change.
                return new DocumentField[] { table };
            }
        }

        public IEnumerable<IRegionBorder> ChangedBorders
        {
            get
            {
                // The stored border is cast to IRegionBorder; a null stored border gives a
                // one-item array holding null.
                var region = (IRegionBorder)_tableBorder;
                return new IRegionBorder[] { region };
            }
        }

        public AddVertSeparatorOperation(DocumentTable _table, int _columnIndex, int _columnValue, IEnumerable<DocumentField> _changedCells, IEnumerable<FieldRegion> _oldCellRegions, IEnumerable<FieldRegion> _newCellRegions, TableBorder tableBorder)
        {
            // Only the table is checked here; the border argument is not.
            Assertions.ArgumentNotNull(_table != null);
            table = _table;
            columnIndex = _columnIndex;
            columnValue = _columnValue;
            // The sequences are copied into new lists, so later changes to the caller's
            // collections do not alter what Undo and Redo replay.
            changedCells = new List<DocumentField>(_changedCells);
            oldCellRegions = new List<FieldRegion>(_oldCellRegions);
            newCellRegions = new List<FieldRegion>(_newCellRegions);
            _tableBorder = tableBorder;
        }

        public void Undo()
        {
            // Resolves the stored border to the one the region view currently holds and edits that
            // instance's TableRegion; the cast throws InvalidCastException if the result is not a
            // TableBorder.
            TableBorder tableBorder = (TableBorder)App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder);

            TableFieldRegion rgn = tableBorder.TableRegion;

            // Cells get their old regions back before the column list changes, the reverse of the
            // order in Redo.
            for (int i = 0; i < changedCells.Count; i++)
                changedCells[i].SetRegion(oldCellRegions[i], 0);

            // Merges the pair: for example, if column columnIndex spans up to 40 and the inserted
            // column reaches 100, column columnIndex takes the right edge 100 and the inserted
            // column is removed.
            rgn.Columns[columnIndex].RightPos = rgn.Columns[columnIndex + 1].RightPos;   
            rgn.Columns.RemoveAt(columnIndex + 1);
            // A fresh list is passed and then dropped, so no operations the recompute records are
            // kept by this operation.
            table.UpdateMatchedCellValues(tableBorder, true, new List<IUndoableOperation>());
            // Runs last so the border control reflects every region change made above.
            tableBorder.UpdateControlCoordinatesFromDocumentField();
        }

        public void Redo()
        {
            TableBorder tableBorder = (TableBorder)App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder);

            TableFieldRegion rgn = tableBorder.TableRegion;
            
            // The new column is built from columnValue and the old right edge of column
            // columnIndex. For example, a column ending at 100 split at 40 gives TableColumn(0,
            // 40, 100).
            rgn.Columns.Insert(columnIndex + 1, new TableColumn(0, columnValue, rgn.Columns[columnIndex].RightPos));
            // This must come after the insert, which still reads the old right edge.
            rgn.Columns[columnIndex].RightPos = columnValue;

            // New cell regions are applied only after the column list has its new shape.
            for (int i = 0; i < changedCells.Count; i++)
                changedCells[i].SetRegion(newCellRegions[i], 0);

            table.UpdateMatchedCellValues(tableBorder, true, new List<IUndoableOperation>());
            tableBorder.UpdateControlCoordinatesFromDocumentField();
        }
    }

    /// <summary>
    /// Inserts separatorValue into the horizontal separators at separatorIndex and raises the row
    /// number of every row in changedRows by one. Undo removes the separator and lowers the numbers
    /// again.
    /// </summary>
    public class AddHorzSeparatorOperation : IUndoableOperation
    {
        DocumentTable table;
        int separatorIndex, separatorValue;
        List<DocumentTableRow> changedRows;
        List<DocumentField> changedCells;
        List<FieldRegion> oldCellRegions;
        List<FieldRegion> newCellRegions;
        private TableBorder _tableBorder;

        public IEnumerable<DocumentField> ChangedFields
        {
            get
            {
                return new DocumentField[] { table };
            }
        }

        public IEnumerable<IRegionBorder> ChangedBorders
        {
            get
            {
                var region = (IRegionBorder)_tableBorder;
                return new IRegionBorder[] { region };
            }
        }

        public AddHorzSeparatorOperation(DocumentTable _table, int _separatorIndex, int _separatorValue, IEnumerable<DocumentTableRow> _changedRows, IEnumerable<DocumentField> _changedCells, IEnumerable<FieldRegion> _oldCellRegions, IEnumerable<FieldRegion> _newCellRegions, TableBorder tableBorder)
        {
            Assertions.ArgumentNotNull(_table != null);
            table = _table;
            separatorIndex = _separatorIndex;
            separatorValue = _separatorValue;
            changedRows = new List<DocumentTableRow>(_changedRows);
            changedCells = new List<DocumentField>(_changedCells);
            oldCellRegions = new List<FieldRegion>(_oldCellRegions);
            newCellRegions = new List<FieldRegion>(_newCellRegions);
            _tableBorder = tableBorder;
        }

        public void Undo()
        {
            TableBorder tableBorder = (TableBorder)App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder);

            TableFieldRegion rgn = tableBorder.TableRegion;

            // Cell regions are restored before the rows and separators, the reverse of the order
            // in Redo.
            for (int i = 0; i < changedCells.Count; i++)
                changedCells[i].SetRegion(oldCellRegions[i], 0);

            // Reverses the increment made in Redo; for example, a row numbered 3 goes back to 2.
            foreach (DocumentTableRow row in changedRows)
                --row.RowNumber;

            // separatorIndex still points at the value Redo inserted, so removing at that index
            // drops exactly that separator.
            rgn.HorzSeparators.RemoveAt(separatorIndex);
            table.UpdateMatchedCellValues(tableBorder, true, new List<IUndoableOperation>());
            tableBorder.UpdateControlCoordinatesFromDocumentField();
        }

        public void Redo()
        {
            TableBorder tableBorder = (TableBorder)App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder);

            TableFieldRegion rgn = tableBorder.TableRegion;
            // Inserting shifts every later separator up one index: separators [50, 120] with
            // separatorIndex 1 and separatorValue 80 become [50, 80, 120].
            rgn.HorzSeparators.Insert(separatorIndex, separatorValue);

            // Each row in changedRows is numbered one higher to make room for the extra separator.
            foreach (DocumentTableRow row in changedRows)
                ++row.RowNumber;

            for (int i = 0; i < changedCells.Count; i++)
                changedCells[i].SetRegion(newCellRegions[i], 0);

            table.UpdateMatchedCellValues(tableBorder, true, new List<IUndoableOperation>());
            tableBorder.UpdateControlCoordinatesFromDocumentField();
        }
    }

    /// <summary>
    /// Removes the column at deletedColumnIndex and gives the column at changedColumnIndex a new
    /// span. Undo reinserts the saved column and restores the old span.
    /// </summary>
    public class RemoveVertSeparatorOperation : IUndoableOperation
    {
        DocumentTable table;
        int changedColumnIndex;
        /// <summary>
        /// Each Point holds a column's LeftPos in X and RightPos in Y, and both are truncated to
        /// int when applied.
        /// </summary>
        Point oldColumn, newColumn;
        int deletedColumnIndex;
        /// <summary>
        /// The removed column object, reinserted as it is on Undo.
        /// </summary>
        TableColumn deletedColumn;
        List<DocumentField> changedCells;
        List<FieldRegion> oldCellRegions;
        List<FieldRegion> newCellRegions;
        private TableBorder _tableBorder;

        public IEnumerable<DocumentField> ChangedFields
        {
            get
            {
                return new DocumentField[] { table };
            }
        }

        public IEnumerable<IRegionBorder> ChangedBorders
        {
            get
            {
                var region = (IRegionBorder)_tableBorder;
                return new IRegionBorder[] { region };
            }
        }

        public RemoveVertSeparatorOperation(DocumentTable _table, int _changedColumnIndex, Point _oldColumn, Point _newColumn, 
            int _deletedColumnIndex, TableColumn _deletedColumn, IEnumerable<DocumentField> _changedCells, IEnumerable<FieldRegion> _oldCellRegions, IEnumerable<FieldRegion> _newCellRegions, TableBorder tableBorder)
        {
            Assertions.ArgumentNotNull(_table != null);
            table = _table;
            changedColumnIndex = _changedColumnIndex;
            oldColumn = _oldColumn;
            newColumn = _newColumn;
            deletedColumnIndex = _deletedColumnIndex;
            deletedColumn = _deletedColumn;
            changedCells = new List<DocumentField>(_changedCells);
            oldCellRegions = new List<FieldRegion>(_oldCellRegions);
            newCellRegions = new List<FieldRegion>(_newCellRegions);
            _tableBorder = tableBorder;
        }

        public void Undo()
        {
            TableBorder tableBorder = (TableBorder)App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder);

            TableFieldRegion rgn = tableBorder.TableRegion;

            for (int i = 0; i < changedCells.Count; i++)
                changedCells[i].SetRegion(oldCellRegions[i], 0);

            // The deleted column goes back first, so changedColumnIndex indexes the same list that
            // Redo used before its removal.
            rgn.Columns.Insert(deletedColumnIndex, deletedColumn);

            // For example, if Redo merged A 0..40 and B 40..100 into A 0..100 and deleted B at
            // index 1, then B returns at index 1 here and A gets back X 0 and Y 40.
            rgn.Columns[changedColumnIndex].LeftPos = (int)oldColumn.X;
            rgn.Columns[changedColumnIndex].RightPos = (int)oldColumn.Y;
            table.UpdateMatchedCellValues(tableBorder, true, new List<IUndoableOperation>());
            tableBorder.UpdateControlCoordinatesFromDocumentField();
        }

        public void Redo()
        {
            TableBorder tableBorder = (TableBorder)App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder);

            TableFieldRegion rgn = tableBorder.TableRegion;
            
            // The column is resized before RemoveAt, because changedColumnIndex is an index into
            // the list that still holds the deleted column. If the deleted column sits before the
            // changed one, removing it first would shift that index.
            rgn.Columns[changedColumnIndex].LeftPos = (int)newColumn.X;
            rgn.Columns[changedColumnIndex].RightPos = (int)newColumn.Y;
            rgn.Columns.RemoveAt(deletedColumnIndex);

            for (int i = 0; i < changedCells.Count; i++)
                changedCells[i].SetRegion(newCellRegions[i], 0);

            table.UpdateMatchedCellValues(tableBorder, true, new List<IUndoableOperation>());
            tableBorder.UpdateControlCoordinatesFromDocumentField();
        }
    }

    /// <summary>
    /// Removes the horizontal separator at separatorIndex and, when rowIndex is set, the row at
    /// rowIndex. It also lowers the number of each row in changedRows by one, and Undo puts all of
    /// this back.
    /// </summary>
    public class RemoveHorzSeparatorOperation : IUndoableOperation
    {
        DocumentTable table;
        int separatorIndex, separatorValue;
        /// <summary>
        /// A negative rowIndex means no row is removed or restored.
        /// </summary>
        int rowIndex;
        /// <summary>
        /// The removed row, handed back to the table by AddRow on Undo.
        /// </summary>
        DocumentField deletedRow;
        List<DocumentTableRow> changedRows;
        List<DocumentField> changedCells;
        List<FieldRegion> oldCellRegions;
        List<FieldRegion> newCellRegions;
        private TableBorder _tableBorder;

        public IEnumerable<DocumentField> ChangedFields
        {
            get
            {
                return new DocumentField[] { table };
            }
        }

        public IEnumerable<IRegionBorder> ChangedBorders
        {
            get
            {
                var region = (IRegionBorder)_tableBorder;
                return new IRegionBorder[] { region };
            }
        }

        public RemoveHorzSeparatorOperation(DocumentTable _table, int _separatorIndex, int _separatorValue,
            int _rowIndex, DocumentField _deletedRow,
            IEnumerable<DocumentTableRow> _changedRows, IEnumerable<DocumentField> _changedCells, IEnumerable<FieldRegion> _oldCellRegions, IEnumerable<FieldRegion> _newCellRegions, TableBorder tableBorder)
        {
            Assertions.ArgumentNotNull(_table != null);
            table = _table;
            separatorIndex = _separatorIndex;
            separatorValue = _separatorValue;
            rowIndex = _rowIndex;
            deletedRow = _deletedRow;
            changedRows = new List<DocumentTableRow>(_changedRows);
            changedCells = new List<DocumentField>(_changedCells);
            oldCellRegions = new List<FieldRegion>(_oldCellRegions);
            newCellRegions = new List<FieldRegion>(_newCellRegions);
            _tableBorder = tableBorder;
        }

        public void Undo()
        {
            TableBorder tableBorder = (TableBorder)App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder);

            TableFieldRegion rgn = tableBorder.TableRegion;

            for (int i = 0; i < changedCells.Count; i++)
                changedCells[i].SetRegion(oldCellRegions[i], 0);

            // A row is restored only when both an index and the row object were recorded.
            if (rowIndex >= 0 && deletedRow != null)
                table.AddRow(rowIndex, deletedRow);

            // Puts separatorValue back at its old index, shifting later separators up.
            rgn.HorzSeparators.Insert(separatorIndex, separatorValue);

            // Reverses the decrement made in Redo.
            foreach (DocumentTableRow row in changedRows)
                ++row.RowNumber;

            table.UpdateMatchedCellValues(tableBorder, true, new List<IUndoableOperation>());
            tableBorder.UpdateControlCoordinatesFromDocumentField();
        }

        public void Redo()
        {
            TableBorder tableBorder = (TableBorder)App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder);

            TableFieldRegion rgn = tableBorder.TableRegion;

            // Rows are renumbered and the separator is removed before the row itself goes, the
            // reverse of the order in Undo.
            foreach (DocumentTableRow row in changedRows)
                --row.RowNumber;

            rgn.HorzSeparators.RemoveAt(separatorIndex);
            
            if (rowIndex >= 0)
                table.RemoveRow(rowIndex);

            // New cell regions are applied after the row and separator are gone.
            for (int i = 0; i < changedCells.Count; i++)
                changedCells[i].SetRegion(newCellRegions[i], 0);
            
            table.UpdateMatchedCellValues(tableBorder, true, new List<IUndoableOperation>());
            tableBorder.UpdateControlCoordinatesFromDocumentField();
        }
    }

    /// <summary>
    /// Changes the id of column columnIndex from oldID to newID. It also swaps the regions of the
    /// cells whose Id is the larger of the two ids.
    /// </summary>
    public class MatchTableColumnOperation : IUndoableOperation
    {
        DocumentTable table;
        int columnIndex, oldID, newID;
        /// <summary>
        /// The regions are listed in the order the row and cell traversal meets matching cells; a
        /// null old region makes Undo delete that cell's regions instead.
        /// </summary>
        List<FieldRegion> oldCellRegions;
        List<FieldRegion> newCellRegions;
        private TableBorder _tableBorder;

        public IEnumerable<DocumentField> ChangedFields
        {
            get
            {
                return new DocumentField[] { table };
            }
        }

        public IEnumerable<IRegionBorder> ChangedBorders
        {
            get
            {
                var region = (IRegionBorder)_tableBorder;
                return new IRegionBorder[] { region };
            }
        }

        public MatchTableColumnOperation(DocumentTable _table, int _columnIndex, int _oldID, int _newID, 
            IEnumerable<FieldRegion> _oldCellRegions, IEnumerable<FieldRegion> _newCellRegions, TableBorder tableBorder)
        {
            Assertions.ArgumentNotNull(_table != null);
            table = _table;
            columnIndex = _columnIndex;
            oldID = _oldID;
            newID = _newID;
            oldCellRegions = new List<FieldRegion>(_oldCellRegions);
            newCellRegions = new List<FieldRegion>(_newCellRegions);
            _tableBorder = tableBorder;
        }

        public void Undo()
        {
            TableBorder tableBorder = (TableBorder)App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder);

            TableFieldRegion rgn = tableBorder.TableRegion;

            // Cells are picked by the larger id. For example, oldID 0 and newID 7 pick the cells
            // with Id 7 in both Undo and Redo, so both walk the same cells in the same order.
            int maxID = Math.Max(newID, oldID);

            int regionIndex = 0;
            // Every descendant of the table is cast to DocumentTableRow, so any other descendant
            // type throws InvalidCastException.
            foreach (DocumentField row in table.Descendants)
            {
                DocumentTableRow docTableRow = (DocumentTableRow)row;
                // Only rows that belong to this table block and have a non-negative row number
                // take part.
                if (docTableRow.TableBlockId == rgn.Id && docTableRow.RowNumber >= 0)
                {
                    foreach (DocumentField cell in row.Descendants)
                    {
                        if (cell.Id == maxID)
                        {
                            if (oldCellRegions[regionIndex] == null)
                                cell.DeleteRegions();
                            else
                                cell.SetRegion(oldCellRegions[regionIndex], 0);

                            // regionIndex keeps counting across rows, so the region lists need one
                            // entry per matching cell in table order; fewer entries throw
                            // ArgumentOutOfRangeException.
                            regionIndex++;
                        }
                    }
                }
            }

            // The column id is set after the cells change, and matched values are then recomputed
            // from it.
            rgn.Columns[columnIndex].Id = oldID;
            table.UpdateMatchedCellValues(tableBorder, true, new List<IUndoableOperation>());
            tableBorder.UpdateControlCoordinatesFromDocumentField();
        }

        public void Redo()
        {
            TableBorder tableBorder = (TableBorder)App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder);

            TableFieldRegion rgn = tableBorder.TableRegion;

            int maxID = Math.Max(newID, oldID);

            int regionIndex = 0;
            foreach (DocumentField row in table.Descendants)
            {
                DocumentTableRow docTableRow = (DocumentTableRow)row;
                if (docTableRow.TableBlockId == rgn.Id && docTableRow.RowNumber >= 0)
                {
                    foreach (DocumentField cell in row.Descendants)
                    {
                        if (cell.Id == maxID)
                        {
                            cell.SetRegion(newCellRegions[regionIndex], 0);
                            regionIndex++;
                        }
                    }
                }
            }

            rgn.Columns[columnIndex].Id = newID;
            table.UpdateMatchedCellValues(tableBorder, true, new List<IUndoableOperation>());
            tableBorder.UpdateControlCoordinatesFromDocumentField();
        }
    }

    /// <summary>
    /// Moves a row or column separator by offset. Undo calls the same move with the negated offset,
    /// for example 12.5 and then -12.5.
    /// </summary>
    public class MoveTableSeparatorOperation : IUndoableOperation
    {
        DocumentTable table;
        bool isHorizontal;
        int index; // how to undo move: moves which column in back or front; or moves which row down or up
        double offset; // how to undo move: double negative offset
        bool isRegionModifiedBeforeOperation;
        private TableBorder _tableBorder;

        public IEnumerable<DocumentField> ChangedFields
        {
            get
            {
                return new DocumentField[] {table};
            }
        }

        public IEnumerable<IRegionBorder> ChangedBorders
        {
            get
            {
                var region = (IRegionBorder)_tableBorder;
                return new IRegionBorder[] { region };
            }
        }

        public MoveTableSeparatorOperation(DocumentTable _table, bool _isHorizontal, int _index, double _offset, bool _isRegionModifiedBeforeOperation, TableBorder tableBorder)
        {
            isRegionModifiedBeforeOperation = _isRegionModifiedBeforeOperation;
            Assertions.ArgumentNotNull(_table != null);
            table = _table;
            isHorizontal = _isHorizontal;
            index = _index;
            offset = _offset;
            _tableBorder = tableBorder;
        }

        public void Undo()
        {
            TableBorder tableBorder = (TableBorder)App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder);

            // Undo relies on MoveSeparator with -offset exactly reversing the move that Redo made
            // with offset.
            table.MoveSeparator(tableBorder, isHorizontal, index, -offset);
            table.UpdateMatchedCellValues(tableBorder, true, new List<IUndoableOperation>());
            tableBorder.UpdateControlCoordinatesFromDocumentField();
        }

        public void Redo()
        {
            TableBorder tableBorder = (TableBorder)App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder);

            table.MoveSeparator(tableBorder, isHorizontal, index, offset);
            table.UpdateMatchedCellValues(tableBorder, true, new List<IUndoableOperation>());
            tableBorder.UpdateControlCoordinatesFromDocumentField();
        }
    }
}
