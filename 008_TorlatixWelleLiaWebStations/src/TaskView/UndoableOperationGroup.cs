/*
 * Combines several page operations so they undo and redo as one step. The group takes its old
 * active page from the first member and its new one from the last, and asks for a full view update
 * if any member does. Undo runs the members in reverse order so each one sees the state that its
 * Redo left.
 */
using Torlatix.WelleLia.WebStations.Verification;
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.TaskView
{
	public class UndoableOperationGroup : IUndoablePageOperation
	{
		private bool _needCompleteUpdate;
		private PageControl _oldActivePage;
		private PageControl _newActivePage;
		private IUndoablePageOperation[] _operations;

		public UndoableOperationGroup(IUndoablePageOperation[] operations)
		{
			// A null or empty array is rejected because First and Last below need at least one
			// element.
			Assertions.ArgumentValid(!operations.IsNullOrEmpty());
			_operations = operations;
			_oldActivePage = _operations.First().OldActivePage;
			_newActivePage = _operations.Last().NewActivePage;
			_needCompleteUpdate = false;
			foreach (var operation in _operations)
			{
				if (operation.NeedCompleteViewUpdate)
				{
					_needCompleteUpdate = true;
					break;
				}
			}
		}

		public bool NeedCompleteViewUpdate
		{
			get
			{
				return _needCompleteUpdate;
			}
		}

		public PageControl OldActivePage
		{
			get
			{
				return _oldActivePage;
			}
		}

		public PageControl NewActivePage
		{
			get
			{
				return _newActivePage;
			}
		}

		public void Undo()
		{
			for (var i = _operations.Length - 1; i >= 0; i--)
				_operations[i].Undo();
		}

		public void Redo()
		{
			foreach (var operation in _operations)
				operation.Redo();
		}
	}
}
