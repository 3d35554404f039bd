using Torlatix.WelleLia.WebStations.Verification;

namespace Torlatix.WelleLia.WebStations.TaskView
{
    /// <summary>
    /// Элемент двунаправленного списка операций для страниц.
    /// </summary>
    public class UndoPageListNode
    {
        private IUndoablePageOperation _operation;
        private UndoPageListNode _previous;
        private UndoPageListNode _next;

        /// <summary>
        /// Операция.
        /// </summary>
        public IUndoablePageOperation Operation
        {
            get { return _operation; }
        }

        /// <summary>
        /// Узнать, есть ли предыдущий узел.
        /// </summary>
        public bool HasPrevious
        {
            get { return _previous != null; }
        }

        /// <summary>
        /// Узнать, есть ли следующий узел.
        /// </summary>
        public bool HasNext
        {
            get { return _next != null; }
        }

        /// <summary>
        /// Предыдущий узел.
        /// </summary>
        public UndoPageListNode Previous
        {
            get { return _previous; }
            set { _previous = value; }
        }

        /// <summary>
        /// Следующий узел.
        /// </summary>
        public UndoPageListNode Next
        {
            get { return _next; }
            set { _next = value; }
        }

        /// <summary>
        /// Создает элемент двусвязного списка.
        /// </summary>
        /// <param name="operation">Операция.</param>
        /// <param name="previous">Предыдущая операция.</param>
        /// <param name="next">Следующая операция.</param>
        public UndoPageListNode(IUndoablePageOperation operation, UndoPageListNode previous, UndoPageListNode next)
        {
            _operation = operation;
            _previous = previous;
            _next = next;
        }
    }
}
