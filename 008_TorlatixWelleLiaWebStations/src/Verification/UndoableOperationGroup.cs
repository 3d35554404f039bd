/*
 * Composite undoable operation that treats an array of operations as one step. Redo runs them in
 * array order, and Undo runs them in reverse so that each undo sees the state its own redo left.
 * The change lists join every member's lists.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class UndoableOperationGroup : IUndoableOperation
	{
		private IUndoableOperation[] _operations;

		private DocumentField[] _changedFields;

		private IRegionBorder[] _changedBorders;

		public IEnumerable<DocumentField> ChangedFields
		{
			get 
			{
				return _changedFields;
			}
		}

		public IEnumerable<IRegionBorder> ChangedBorders
		{
			get 
			{
				return _changedBorders;
			}
		}

		public UndoableOperationGroup(IUndoableOperation[] operations)
		{
			Assertions.ArgumentNotNull(operations != null);
			_operations = operations;
			// Flattened once here with ToArray, so the members' lists are read only at
			// construction.
			_changedFields = operations.SelectMany(operation => operation.ChangedFields).ToArray();
			_changedBorders = operations.SelectMany(operation => operation.ChangedBorders).ToArray();
		}

		public void Undo()
		{
			foreach (var operation in _operations.Reverse())
			{
				operation.Undo();
			}
		}

		public void Redo()
		{
			foreach (var operation in _operations)
			{
				operation.Redo();
			}
		}
	}
}
