/*
 * Keeps undoable page steps in a chain of linked nodes, with a cursor on the last applied step.
 * Undo runs the cursor's step and moves back. Redo moves forward and runs that step. AddOperation
 * appends after the cursor and drops any steps that could have been redone. OperationUndoOrRedoed
 * fires after each undo or redo, and ListChanged after each add or clear.
 */
using Torlatix.WelleLia.WebStations.Verification;

namespace Torlatix.WelleLia.WebStations.TaskView
{
    public class UndoPageList
    {
        private UndoPageListNode _currentNode;

        public bool CanUndo
        {
            get
            {
                return _currentNode.HasPrevious;
            }
        }

        public bool CanRedo
        {
            get
            {
                return _currentNode.HasNext;
            }
        }

        public event System.EventHandler<OperationUndoOrRedoedPageEventArgs> OperationUndoOrRedoed;
        public event System.EventHandler ListChanged;

        public UndoPageList()
        {
            // The head node holds no step and is built with no previous node, so while the cursor
            // is on it there is nothing to undo.
            _currentNode = new UndoPageListNode(null, null, null);
        }

        public void Undo()
        {
            Assertions.OperationValid(CanUndo);
            _currentNode.Operation.Undo();
            _currentNode = _currentNode.Previous;
            if (OperationUndoOrRedoed != null)
                OperationUndoOrRedoed(this, new OperationUndoOrRedoedPageEventArgs(true, _currentNode.Next.Operation));
        }

        public void Redo()
        {
            Assertions.OperationValid(CanRedo);
            _currentNode = _currentNode.Next;
            _currentNode.Operation.Redo();
            if (OperationUndoOrRedoed != null)
                OperationUndoOrRedoed(this, new OperationUndoOrRedoedPageEventArgs(false, _currentNode.Operation));
        }

        public void AddOperation(IUndoablePageOperation operation)
        {
            Assertions.ArgumentNotNull(operation != null);
            if (_currentNode.HasNext)
                _currentNode.Next.Previous = null;
            var newNode = new UndoPageListNode(operation, _currentNode, null);
            _currentNode.Next = newNode;
            _currentNode = newNode;
            if (ListChanged != null)
                ListChanged(this, System.EventArgs.Empty);
        }

        public void Clear()
        {
            _currentNode = new UndoPageListNode(null, null, null);
            if (ListChanged != null)
                ListChanged(this, System.EventArgs.Empty);
        }
    }
}
