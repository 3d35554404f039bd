/*
 * Bundles several page operations into one undoable step. The group reports the first operation's
 * old active page and the last operation's new active page, and it needs a complete view update if
 * any member does. Undo runs the members in reverse order, so each one sees the state its own Redo
 * left behind, and Redo replays them in their original order.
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
			// An empty or null array is rejected because First and Last below need at least one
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

		#region IUndoablePageOperation Members
		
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
			for (int i = _operations.Length - 1; i >= 0; i--)
			{
				_operations[i].Undo();
			}
		}

		public void Redo()
		{
			foreach (IUndoablePageOperation operation in _operations)
				operation.Redo();
		}

		#endregion
	}
}
