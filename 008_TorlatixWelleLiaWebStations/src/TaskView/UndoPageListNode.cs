/*
 * Holds one undoable page operation as a node in a doubly linked chain, reaching its neighbours
 * through Previous and Next. The operation is fixed at construction, while the links can be
 * reassigned later.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Ink;
using System.Windows.Media.Animation;

namespace Torlatix.WelleLia.WebStations.TaskView
{
    public class UndoPageListNode
    {
        private IUndoablePageOperation _operation;
        private UndoPageListNode _previous;
        private UndoPageListNode _next;

        public IUndoablePageOperation Operation
        {
            get
            {
                return _operation;
            }
        }

        public bool HasPrevious
        {
            get
            {
                // This is true only while a previous link is set, so the first node of a chain
                // reports false.
                return (_previous != null);
            }
        }

        public bool HasNext
        {
            get
            {
                return (_next != null);
            }
        }

        public UndoPageListNode Previous
        {
            get 
            {
                return _previous;
            }
            // Setting a link changes only this node, so the neighbour's opposite link has to be
            // updated separately to keep the chain consistent in both directions.
            set
            {
                _previous = value;
            }
        }

        public UndoPageListNode Next
        {
            get
            {
                return _next;
            }
            set
            {
                _next = value;
            }
        }

        /// <summary>
        /// Passing null for previous or next makes this node an end of the chain.
        /// </summary>
        public UndoPageListNode(IUndoablePageOperation operation, UndoPageListNode previous, UndoPageListNode next)
        {
            _operation = operation;
            _previous = previous;
            _next = next;
        }
    }
}
