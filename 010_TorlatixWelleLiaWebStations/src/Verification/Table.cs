/*
 * Undoable edits to a table's layout, plus deletion of table rows and group instances. Each
 * operation records at construction the state it needs to go both ways. For the layout edits, Undo
 * and Redo first look up the current TableBorder for the stored border. They then change its
 * TableFieldRegion (columns, horizontal separators, column ids) and the affected cells' regions.
 * Both end by calling UpdateMatchedCellValues and then UpdateControlCoordinatesFromDocumentField.
 * Redo carries out the steps of Undo in reverse order, so either one restores what the other
 * changed. ChangedFields reports the whole table or group, not single cells.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using Torlatix.WelleLia.WebStations.TaskView;

namespace Torlatix.WelleLia.WebStations.Verification
{
	// An operation that splits a column into two columns by adding a separator
	public class AddVertSeparatorOperation : IUndoableOperation
	{
		/// <summary>
		/// columnIndex is the column being split; columnValue is the split position, which becomes
		/// that column's right edge and the inserted column's position.
		/// </summary>
		private int columnIndex, columnValue;
		private DocumentTable table;
		private List<DocumentField> changedCells;
		/// <summary>
		/// Both lists run parallel to changedCells: element i is the region of changedCells[i]
		/// before or after the split, so each needs at least as many entries as changedCells.
		/// </summary>
		private List<FieldRegion> oldCellRegions, newCellRegions;
		public IEnumerable<DocumentField> ChangedFields
		{
			get { return new DocumentField[] { table }; }
		}
		private TableBorder _tableBorder;
		public IEnumerable<IRegionBorder> ChangedBorders
		{
			get { return new IRegionBorder[] { _tableBorder }; }
		}
		public AddVertSeparatorOperation(DocumentTable table, int columnIndex, int columnValue, IEnumerable<DocumentField> changedCells,
			IEnumerable<FieldRegion> oldCellRegions, IEnumerable<FieldRegion> newCellRegions, TableBorder tableBorder)
		{
			Assertions.ArgumentNotNull(table != null);
			this.table = table;
			this.columnIndex = columnIndex;
			this.columnValue = columnValue;
			// The List constructor copies each input sequence, so the recorded state does not
			// follow later changes to the caller's collections.
			this.changedCells = new List<DocumentField>(changedCells);
			this.oldCellRegions = new List<FieldRegion>(oldCellRegions);
			this.newCellRegions = new List<FieldRegion>(newCellRegions);
			this._tableBorder = tableBorder;
		}
		public void Undo()
		{
			// The stored border is resolved through the region view on every call to get the
			// border currently shown for that table.
			TableBorder relevantTableBorder = App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder) as TableBorder;
			TableFieldRegion relevantTableRegion = relevantTableBorder.TableRegion;
			for (int i = 0; i < changedCells.Count; i++)
				changedCells[i].SetRegion(oldCellRegions[i], 0);
			// Merging back gives the split column the inserted column's right edge and then drops
			// the inserted column. For example, after splitting index 2 (right edge 300) at 180,
			// Undo sets index 2's right edge back to 300 and removes index 3.
			relevantTableRegion.Columns[columnIndex].RightPos = relevantTableRegion.Columns[columnIndex + 1].RightPos;
			relevantTableRegion.Columns.RemoveAt(columnIndex + 1);
			// Cell values are recomputed from the restored geometry, and only then are the
			// on-screen control coordinates refreshed from the document field.
			table.UpdateMatchedCellValues( relevantTableBorder, true, null, -1, -1 );
			relevantTableBorder.UpdateControlCoordinatesFromDocumentField();
		}
		public void Redo()
		{
			TableBorder relevantTableBorder = App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder) as TableBorder;
			TableFieldRegion relevantTableRegion = relevantTableBorder.TableRegion;
			// The new column is built from the split column's current right edge, so it must be
			// inserted before the next line overwrites that edge with columnValue. Swapping the
			// two lines would give the new column columnValue for both positions.
			relevantTableRegion.Columns.Insert(columnIndex + 1, new TableColumn(0, columnValue, relevantTableRegion.Columns[columnIndex].RightPos));
			relevantTableRegion.Columns[columnIndex].RightPos = columnValue;
			for (int i = 0; i < changedCells.Count; i++)
				changedCells[i].SetRegion(newCellRegions[i], 0);
			table.UpdateMatchedCellValues( relevantTableBorder, true, null, -1, -1 );
			relevantTableBorder.UpdateControlCoordinatesFromDocumentField();
		}
	}

	// An operation that splits a row into two rows by adding a separator
	public class AddHorzSeparatorOperation : IUndoableOperation
	{
		/// <summary>
		/// separatorIndex is the position in HorzSeparators where the new separator goes;
		/// separatorValue is its coordinate.
		/// </summary>
		private int separatorIndex, separatorValue;
		private DocumentTable table;
		/// <summary>
		/// Rows whose RowNumber shifts up by one when the separator is added, and back down when it
		/// is removed.
		/// </summary>
		private List<DocumentTableRow> changedRows;
		private List<DocumentField> changedCells;
		private List<FieldRegion> oldCellRegions, newCellRegions;
		
		public IEnumerable<DocumentField> ChangedFields
		{
			get { return new DocumentField[] { table }; }
		}
		private TableBorder _tableBorder;
		public IEnumerable<IRegionBorder> ChangedBorders
		{
			get { return new IRegionBorder[] { _tableBorder }; }
		}
		public AddHorzSeparatorOperation(DocumentTable table, int separatorIndex, int separatorValue, IEnumerable<DocumentTableRow> changedRows,
			IEnumerable<DocumentField> changedCells, IEnumerable<FieldRegion> oldCellRegions, IEnumerable<FieldRegion> newCellRegions, TableBorder tableBorder)
		{
			Assertions.ArgumentNotNull(table != null);
			this.table = table;
			this.separatorIndex = separatorIndex;
			this.separatorValue = separatorValue;
			this.changedRows = new List<DocumentTableRow>(changedRows);
			this.changedCells = new List<DocumentField>(changedCells);
			this.oldCellRegions = new List<FieldRegion>(oldCellRegions);
			this.newCellRegions = new List<FieldRegion>(newCellRegions);
			this._tableBorder = tableBorder;
		}
		public void Undo()
		{
			TableBorder relevantTableBorder = App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder) as TableBorder;
			TableFieldRegion relevantTableRegion = relevantTableBorder.TableRegion;
			for (int i = 0; i < changedCells.Count; i++)
				changedCells[i].SetRegion(oldCellRegions[i], 0);
			// Undoes the increment applied in Redo; every row in changedRows shifts by exactly
			// one.
			foreach (DocumentTableRow row in changedRows)
				row.RowNumber--;
			relevantTableRegion.HorzSeparators.RemoveAt(separatorIndex);
			table.UpdateMatchedCellValues( relevantTableBorder, true, null, -1, -1 );
			relevantTableBorder.UpdateControlCoordinatesFromDocumentField();
		}
		public void Redo()
		{
			TableBorder relevantTableBorder = App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder) as TableBorder;
			TableFieldRegion relevantTableRegion = relevantTableBorder.TableRegion;
			// Insert places the value at separatorIndex and pushes later separators back. For
			// example, [50, 120] with index 1 and value 90 becomes [50, 90, 120], and Undo's
			// RemoveAt(1) restores [50, 120].
			relevantTableRegion.HorzSeparators.Insert(separatorIndex, separatorValue);
			foreach (DocumentTableRow row in changedRows)
				row.RowNumber++;
			for (int i = 0; i < changedCells.Count; i++)
				changedCells[i].SetRegion(newCellRegions[i], 0);
			table.UpdateMatchedCellValues( relevantTableBorder, true, null, -1, -1 );
			relevantTableBorder.UpdateControlCoordinatesFromDocumentField();
		}
	}

	// An operation that merges two columns into one by deleting a separator
	public class RemoveVertSeparatorOperation : IUndoableOperation
	{
		private int changedColumnIndex;
		/// <summary>
		/// Each Point is used as a pair of column positions: X is assigned to LeftPos and Y to
		/// RightPos, truncated to int. oldColumn holds the surviving column's positions before the
		/// merge, newColumn after it.
		/// </summary>
		private Point oldColumn, newColumn;
		private int deletedColumnIndex;
		/// <summary>
		/// The removed column object is kept so Undo can reinsert the same instance at
		/// deletedColumnIndex.
		/// </summary>
		private TableColumn deletedColumn;
		private DocumentTable table;
		private List<DocumentField> changedCells;
		private List<FieldRegion> oldCellRegions, newCellRegions;
		
		public IEnumerable<DocumentField> ChangedFields
		{
			get { return new DocumentField[] { table }; }
		}
		private TableBorder _tableBorder;
		public IEnumerable<IRegionBorder> ChangedBorders
		{
			get { return new IRegionBorder[] { _tableBorder }; }
		}
		public RemoveVertSeparatorOperation(DocumentTable table, int changedColumnIndex, Point oldColumn, Point newColumn, int deletedColumnIndex,
			TableColumn deletedColumn, IEnumerable<DocumentField> changedCells, IEnumerable<FieldRegion> oldCellRegions, IEnumerable<FieldRegion> newCellRegions,
			TableBorder tableBorder)
		{
			Assertions.ArgumentNotNull(table != null);
			this.table = table;
			this.changedColumnIndex = changedColumnIndex;
			this.oldColumn = oldColumn;
			this.newColumn = newColumn;
			this.deletedColumnIndex = deletedColumnIndex;
			this.deletedColumn = deletedColumn;
			this.changedCells = new List<DocumentField>(changedCells);
			this.oldCellRegions = new List<FieldRegion>(oldCellRegions);
			this.newCellRegions = new List<FieldRegion>(newCellRegions);
			this._tableBorder = tableBorder;
		}
		public void Undo()
		{
			TableBorder relevantTableBorder = App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder) as TableBorder;
			TableFieldRegion relevantTableRegion = relevantTableBorder.TableRegion;
			for (int i = 0; i < changedCells.Count; i++)
				changedCells[i].SetRegion(oldCellRegions[i], 0);
			// The deleted column is reinserted before the surviving column is restored, because
			// changedColumnIndex indexes the list with the deleted column present. Redo likewise
			// updates that column before removing the other.
			relevantTableRegion.Columns.Insert(deletedColumnIndex, deletedColumn);
			relevantTableRegion.Columns[changedColumnIndex].LeftPos = (int)oldColumn.X;
			relevantTableRegion.Columns[changedColumnIndex].RightPos = (int)oldColumn.Y;
			table.UpdateMatchedCellValues( relevantTableBorder, true, null, -1, -1 );
			relevantTableBorder.UpdateControlCoordinatesFromDocumentField();
		}
		public void Redo()
		{
			TableBorder relevantTableBorder = App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder) as TableBorder;
			TableFieldRegion relevantTableRegion = relevantTableBorder.TableRegion;
			// For example, with columns 100..180 at index 0 and 180..300 at index 1, deleting
			// index 1 with newColumn (100, 300) leaves one column from 100 to 300.
			relevantTableRegion.Columns[changedColumnIndex].LeftPos = (int)newColumn.X;
			relevantTableRegion.Columns[changedColumnIndex].RightPos = (int)newColumn.Y;
			relevantTableRegion.Columns.RemoveAt(deletedColumnIndex);
			for (int i = 0; i < changedCells.Count; i++)
				changedCells[i].SetRegion(newCellRegions[i], 0);
			table.UpdateMatchedCellValues( relevantTableBorder, true, null, -1, -1 );
			relevantTableBorder.UpdateControlCoordinatesFromDocumentField();
		}
	}

	// An operation that merges two rows of a table into one 
	public class RemoveHorzSeparatorOperation : IUndoableOperation
	{
		private int separatorIndex;
		private int separatorValue;
		/// <summary>
		/// rowIndex is the table row removed by the merge; a negative value means no row is removed
		/// or re-added.
		/// </summary>
		private int rowIndex;
		private DocumentField deletedRow;
		private DocumentTable table;
		private List<DocumentTableRow> changedRows;
		private List<DocumentField> changedCells;
		private List<FieldRegion> oldCellRegions, newCellRegions;
		
		public IEnumerable<DocumentField> ChangedFields
		{
			get { return new DocumentField[] { table }; }
		}
		private TableBorder _tableBorder;
		public IEnumerable<IRegionBorder> ChangedBorders
		{
			get { return new IRegionBorder[] { _tableBorder }; }
		}
		public RemoveHorzSeparatorOperation(DocumentTable table, int separatorIndex, int separatorValue, int rowIndex,
			DocumentField deletedRow, IEnumerable<DocumentTableRow> changedRows, IEnumerable<DocumentField> changedCells,
			IEnumerable<FieldRegion> oldCellRegions, IEnumerable<FieldRegion> newCellRegions, TableBorder tableBorder)
		{
			Assertions.ArgumentNotNull(table != null);
			this.table = table;
			this.separatorIndex = separatorIndex;
			this.separatorValue = separatorValue;
			this.rowIndex = rowIndex;
			this.deletedRow = deletedRow;
			this.changedRows = new List<DocumentTableRow>(changedRows);
			this.changedCells = new List<DocumentField>(changedCells);
			this.oldCellRegions = new List<FieldRegion>(oldCellRegions);
			this.newCellRegions = new List<FieldRegion>(newCellRegions);
			this._tableBorder = tableBorder;
		}
		public void Undo()
		{
			TableBorder relevantTableBorder = App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder) as TableBorder;
			TableFieldRegion relevantTableRegion = relevantTableBorder.TableRegion;
			for (int i = 0; i < changedCells.Count; i++)
				changedCells[i].SetRegion(oldCellRegions[i], 0);
			// Undo re-adds the row only when an index was given and a row was kept; Redo checks
			// the index alone.
			if (rowIndex >= 0 && deletedRow != null)
				table.AddRow(rowIndex, deletedRow);
			// The separator goes back at the same index Redo removed it from, and the renumbering
			// below reverses Redo's decrement.
			relevantTableRegion.HorzSeparators.Insert(separatorIndex, separatorValue);
			foreach (DocumentTableRow row in changedRows)
				row.RowNumber++;
			table.UpdateMatchedCellValues( relevantTableBorder, true, null, -1, -1 );
			relevantTableBorder.UpdateControlCoordinatesFromDocumentField();
		}
		public void Redo()
		{
			TableBorder relevantTableBorder = App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder) as TableBorder;
			TableFieldRegion relevantTableRegion = relevantTableBorder.TableRegion;
			// Redo's order is renumber rows, drop the separator, remove the row, then apply the
			// new cell regions. Undo performs these in reverse.
			foreach (DocumentTableRow row in changedRows)
				row.RowNumber--;
			relevantTableRegion.HorzSeparators.RemoveAt(separatorIndex);
			if (rowIndex >= 0)
				table.RemoveRow(rowIndex);
			for (int i = 0; i < changedCells.Count; i++)
				changedCells[i].SetRegion(newCellRegions[i], 0);
			table.UpdateMatchedCellValues( relevantTableBorder, true, null, -1, -1 );
			relevantTableBorder.UpdateControlCoordinatesFromDocumentField();
		}
	}

	// An operation that changes the id of a column in a table
	public class MatchTableColumnOperation : IUndoableOperation
	{
		/// <summary>
		/// columnIndex is the table column whose Id changes from oldID to newID.
		/// </summary>
		private int columnIndex, oldID, newID;
		private DocumentTable table;
		/// <summary>
		/// Entries match cells in the order the traversal in Undo and Redo finds them, not by row
		/// number. The lists must have been built in that same order.
		/// </summary>
		private List<FieldRegion> oldCellRegions, newCellRegions;
		public IEnumerable<DocumentField> ChangedFields
		{
			get { return new DocumentField[] { table }; }
		}
		private TableBorder _tableBorder;
		public IEnumerable<IRegionBorder> ChangedBorders
		{
			get { return new IRegionBorder[] { _tableBorder }; }
		}
		public MatchTableColumnOperation(DocumentTable table, int columnIndex, int oldId, int newId, 
			IEnumerable<FieldRegion> oldCellRegions, IEnumerable<FieldRegion> newCellRegions, TableBorder tableBorder)
		{
			Assertions.ArgumentNotNull(table != null);
			this.table = table;
			this.columnIndex = columnIndex;
			this.oldID = oldId;
			this.newID = newId;
			this.oldCellRegions = new List<FieldRegion>(oldCellRegions);
			this.newCellRegions = new List<FieldRegion>(newCellRegions);
			this._tableBorder = tableBorder;
		}
		public void Undo()
		{
			TableBorder relevantTableBorder = App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder) as TableBorder;
			TableFieldRegion relevantTableRegion = relevantTableBorder.TableRegion;
			// In both directions, cells are located by the larger of the two ids. For example,
			// with old id 3 and new id 7, only cells whose Id is 7 are updated.
			int maxID = Math.Max(newID, oldID);
			int i = 0;
			// Each descendant of the table is cast to DocumentTableRow, so every descendant must
			// be a row. Only rows of this table block with a non-negative RowNumber are visited.
			foreach (DocumentField row in table.Descendants)
			{
				DocumentTableRow tableRow = (DocumentTableRow)row;
				if (tableRow.TableBlockId == relevantTableRegion.Id &&
					tableRow.RowNumber >= 0) // Not header or footer
				{
					foreach (DocumentField cell in row.Descendants)
					{
						if (cell.Id == maxID)
						{
							// A null entry means the cell had no region before the match, so its
							// regions are deleted rather than set.
							if (oldCellRegions[i] == null)
								cell.DeleteRegions();
							else
								cell.SetRegion(oldCellRegions[i], 0);
							// The counter advances only on matching cells, so the i-th matching
							// cell receives the i-th recorded region.
							i++;
						}
					}
				}
			}
			// The column id is restored after the cells, then values and controls are refreshed as
			// in the other operations.
			relevantTableRegion.Columns[columnIndex].Id = oldID;
			table.UpdateMatchedCellValues( relevantTableBorder, true, null, -1, -1 );
			relevantTableBorder.UpdateControlCoordinatesFromDocumentField();
		}
		public void Redo()
		{
			TableBorder relevantTableBorder = App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder) as TableBorder;
			TableFieldRegion relevantTableRegion = relevantTableBorder.TableRegion;
			int maxID = Math.Max(newID, oldID);
			int i = 0;
			foreach (DocumentField row in table.Descendants)
			{
				DocumentTableRow tableRow = (DocumentTableRow)row;
				if (tableRow.TableBlockId == relevantTableRegion.Id &&
					tableRow.RowNumber >= 0) // Not header or footer
				{
					foreach (DocumentField cell in row.Descendants)
					{
						if (cell.Id == maxID)
						{
							// Each matching cell receives its entry from newCellRegions in
							// traversal order, and the column then takes newID.
							cell.SetRegion(newCellRegions[i], 0);
							i++;
						}
					}
				}
			}
			relevantTableRegion.Columns[columnIndex].Id = newID;
			table.UpdateMatchedCellValues( relevantTableBorder, true, null, -1, -1 );
			relevantTableBorder.UpdateControlCoordinatesFromDocumentField();
		}
	}

	// An operation that moves a separator of a table
	public class MoveTableSeparatorOperation : IUndoableOperation
	{
		private bool isRegionModifiedBeforeOperation;
		private bool isHorizontal;
		private int index;
		/// <summary>
		/// offset is the signed displacement of the separator at index. Redo applies it as given
		/// and Undo applies its negation; for example, 12.5 moves the separator forward by 12.5 and
		/// Undo moves it back by 12.5.
		/// </summary>
		private double offset;
		private DocumentTable table;
		public IEnumerable<DocumentField> ChangedFields
		{
			get { return new DocumentField[] { table }; }
		}
		private TableBorder _tableBorder;
		public IEnumerable<IRegionBorder> ChangedBorders
		{
			get { return new IRegionBorder[] { _tableBorder }; }
		}
		public MoveTableSeparatorOperation(DocumentTable table, bool isHorizontal,
			int index, double offset, bool isRegionModifiedBeforeOperation, TableBorder tableBorder)
		{
			this.isRegionModifiedBeforeOperation = isRegionModifiedBeforeOperation;
			Assertions.ArgumentNotNull(table != null);
			this.table = table;
			this.isHorizontal = isHorizontal;
			this.index = index;
			this.offset = offset;
			this._tableBorder = tableBorder;
		}
		public void Undo()
		{
			TableBorder relevantTableBorder = App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder) as TableBorder;
			// MoveSeparator is given the negated offset, so the separator returns to where it was
			// before Redo.
			table.MoveSeparator(relevantTableBorder, this.isHorizontal, this.index, -this.offset);
			table.UpdateMatchedCellValues( relevantTableBorder, true, null, -1, -1 );
			relevantTableBorder.UpdateControlCoordinatesFromDocumentField();
		}
		public void Redo()
		{
			TableBorder relevantTableBorder = App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(_tableBorder) as TableBorder;
			table.MoveSeparator(relevantTableBorder, this.isHorizontal, this.index, this.offset);
			table.UpdateMatchedCellValues( relevantTableBorder, true, null, -1, -1 );
			relevantTableBorder.UpdateControlCoordinatesFromDocumentField();
		}

	}

	/// <summary>
	/// Deletes rows from a table at recorded indices. The border is optional; when it is null, no
	/// border is reported and no controls are refreshed.
	/// </summary>
	public class DeleteTableRowsOperation : IUndoableOperation
	{
		DocumentTable _documentTable;
		DocumentField[] _fieldsToDelete;
		/// <summary>
		/// Parallel to _fieldsToDelete: _fieldIndices[i] is the table position of
		/// _fieldsToDelete[i].
		/// </summary>
		int[] _fieldIndices;
		public IEnumerable<DocumentField> ChangedFields
		{
			get { return new DocumentField[] { _documentTable }; }
		}
		private TableBorder _tableBorder;
		public IEnumerable<IRegionBorder> ChangedBorders
		{
			get
			{ 
				// With no border, an empty array is returned rather than an array holding null.
				return this._tableBorder != null
					? new IRegionBorder[] { _tableBorder }
					: new IRegionBorder[0];
			}
		}
		public DeleteTableRowsOperation(DocumentTable documentTable, TableBorder tableBorder, DocumentField[] fieldsToDelete, int[] fieldIndices)
		{
			this._tableBorder = tableBorder;
			Assertions.ArgumentNotNull(documentTable != null);
			this._documentTable = documentTable;
			Assertions.ArgumentNotNull(fieldsToDelete != null);
			this._fieldsToDelete = fieldsToDelete;
			Assertions.ArgumentNotNull(fieldIndices != null);
			this._fieldIndices = fieldIndices;
		}
		public void Undo()
		{
			// Rows are re-added in ascending order and removed in descending order, so no step
			// shifts a later index. With rows r0..r4 and indices [1, 3], Redo removes r3 and then
			// r1. Undo adds r1 at 1 and then r3 at 3, restoring r0..r4.
			for (int i = 0; i < this._fieldsToDelete.Length; i++)
				this._documentTable.AddRow(this._fieldIndices[i], this._fieldsToDelete[i]);
			// Only the border's control coordinates are refreshed here; no cell values are
			// recomputed.
			if (this._tableBorder != null)
				((TableBorder)App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(this._tableBorder)).UpdateControlCoordinatesFromDocumentField();
		}
		public void Redo()
		{
			// Removal starts from the last index so earlier positions stay valid while later rows
			// are removed.
			for (int i = this._fieldsToDelete.Length - 1; i >= 0; i--)
				this._documentTable.RemoveRow(this._fieldIndices[i]);
			if (this._tableBorder != null)
				((TableBorder)App.DocumentEditor.RegionViewControl.FindCurrentFieldRegion(this._tableBorder)).UpdateControlCoordinatesFromDocumentField();
		}
	}

	/// <summary>
	/// Deletes instances of a group at recorded indices, using the same index handling as the
	/// table-row deletion above.
	/// </summary>
	public class DeleteGroupInstancesOperation : IUndoableOperation
	{
		DocumentGroup _group;
		DocumentField[] _fieldsToDelete;
		int[] _fieldIndices;
		public IEnumerable<DocumentField> ChangedFields
		{
			get { return new DocumentField[] { _group }; }
		}
		public IEnumerable<IRegionBorder> ChangedBorders
		{
			// Group instances have no region border, so none is reported.
			get { return new IRegionBorder[0]; }
		}
		public DeleteGroupInstancesOperation(DocumentGroup group, DocumentField[] fieldsToDelete, int[] fieldIndices)
		{
			Assertions.ArgumentNotNull(group != null);
			this._group = group;
			Assertions.ArgumentNotNull(fieldsToDelete != null);
			this._fieldsToDelete = fieldsToDelete;
			Assertions.ArgumentNotNull(fieldIndices != null);
			this._fieldIndices = fieldIndices;
		}
		public void Undo()
		{
			// Instances are re-added in ascending index order, mirroring the descending removal in
			// Redo.
			for (int i = 0; i < this._fieldsToDelete.Length; i++)
				this._group.AddInstance(this._fieldIndices[i], this._fieldsToDelete[i]);
		}
		public void Redo()
		{
			// Removing from the highest position down keeps the lower recorded indices pointing at
			// the intended instances.
			for (int i = this._fieldsToDelete.Length - 1; i >= 0; i--)
				this._group.RemoveInstance(this._fieldIndices[i]);
		}
	}
}
