/*
 * One node of a doubly linked list of undoable operations. The operation is fixed, the links can
 * be set, and a null link marks the end of the list on that side.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
	public class UndoListNode {
		private IUndoableOperation _operation;
		private UndoListNode _previous;
		private UndoListNode _next;

		public IUndoableOperation Operation {
			get {
				return _operation;
			}
		}

		public bool HasPrevious {
			get {
				return _previous != null;
			}
		}

		public bool HasNext {
			get {
				return _next != null;
			}
		}

		public UndoListNode Previous {
			get {
				return _previous;
			}
			set {
				_previous = value;
			}
		}

		public UndoListNode Next {
			get {
				return _next;
			}
			set {
				_next = value;
			}
		}

		/// <summary>
		/// The neighbours are not updated here, so the caller must set their back links.
		/// </summary>
		public UndoListNode(IUndoableOperation operation, UndoListNode previous, UndoListNode next) {
			_operation = operation;
			_previous = previous;
			_next = next;
		}
	}


}
