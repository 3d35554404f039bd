/*
 * Keeps a linear undo/redo history as doubly linked nodes, with a cursor on the last applied
 * operation. A sentinel node with no operation heads the list, so undo is possible only while the
 * cursor has moved past it. Undo reverts the current node and then steps back. Redo steps forward
 * and then reapplies. Each undo or redo raises an event carrying the direction and the operation.
 */
using System;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class OperationUndoOrRedoedEventArgs : EventArgs
	{
		private bool _isUndoed;
		private IUndoableOperation _operation;

		public bool IsUndoed
		{
			get { return _isUndoed; }
		}

		public IUndoableOperation Operation
		{
			get { return _operation; }
		}

		public OperationUndoOrRedoedEventArgs(bool isUndoed, IUndoableOperation operation)
		{
			_isUndoed = isUndoed;
			_operation = operation;
		}
	}

	public class UndoList
	{
		private UndoListNode _currentNode;

		public bool CanUndo
		{
			get { return _currentNode.HasPrevious; }
		}

		public bool CanRedo
		{
			get { return _currentNode.HasNext; }
		}

		public event EventHandler<OperationUndoOrRedoedEventArgs> OperationUndoOrRedoed;

		public UndoList()
		{
			// The sentinel has no previous node, so CanUndo is false until an operation is added.
			_currentNode = new UndoListNode(null, null, null);
		}

		public void Undo()
		{
			Assertions.OperationValid(CanUndo);

			_currentNode.Operation.Undo();
			_currentNode = _currentNode.Previous;

			if (OperationUndoOrRedoed != null)
				OperationUndoOrRedoed(this, new OperationUndoOrRedoedEventArgs(true, _currentNode.Next.Operation));
		}

		public void Redo()
		{
			Assertions.OperationValid(CanRedo);

			_currentNode = _currentNode.Next;
			_currentNode.Operation.Redo();

			if (OperationUndoOrRedoed != null)
				OperationUndoOrRedoed(this, new OperationUndoOrRedoedEventArgs(false, _currentNode.Operation));
		}

		public void AddOperation(IUndoableOperation operation)
		{
			Assertions.ArgumentNotNull(operation != null);
			// Adding after an undo discards the redo branch. For example, with A and B added and B
			// undone, adding C leaves A -> C, and B can no longer be reached.
			if (_currentNode.HasNext)
				_currentNode.Next.Previous = null;
			var node = new UndoListNode(operation, _currentNode, null);
			_currentNode.Next = node;

			_currentNode = node;
		}

		public void Clear()
		{
			// Only resets to a fresh sentinel; no operation is undone or notified.
			_currentNode = new UndoListNode(null, null, null);
		}

		public void ClearAllOperationsForRedo()
		{
			if (_currentNode.HasNext)
			{
				_currentNode.Next.Previous = null;
				_currentNode.Next = null;
			}
		}
	}
}
