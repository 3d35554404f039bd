/*
 * Event data for the undo list's OperationUndoOrRedoed event. IsUndoed is true after an Undo and
 * false after a Redo, and Operation is the step that was just undone or redone.
 */
namespace Torlatix.WelleLia.WebStations.TaskView
{
    public class OperationUndoOrRedoedPageEventArgs : System.EventArgs
    {
        private bool _isUndoed;
        private IUndoablePageOperation _operation;

        public bool IsUndoed
        {
            get
            {
                return _isUndoed;
            }
        }

        public IUndoablePageOperation Operation
        {
            get
            {
                return _operation;
            }
        }

        public OperationUndoOrRedoedPageEventArgs(bool isUndoed, IUndoablePageOperation operation)
        {
            _isUndoed = isUndoed;
            _operation = operation;
        }
    }
}
