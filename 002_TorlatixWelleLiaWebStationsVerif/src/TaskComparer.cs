/*
 * Orders task rows by one chosen grid column, ascending or descending, for sorting the task list.
 * Ties on that column are broken by task ID in the same direction, so equal rows still get a fixed
 * order.
 */
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification

{
	public class TaskComparer : IComparer<TaskDescription>
	{

		private TaskListColumn _columnToCompare;

		private bool _isAscending;

		#region Constructors

		public TaskComparer(TaskListColumn columnToCompare, bool isAscending)
		{
			_columnToCompare = columnToCompare;
			_isAscending = isAscending;
		}

		#endregion

		#region Instance Methods

		public int Compare(TaskDescription task1, TaskDescription task2)
		{
			// For example, sorting descending by Priority with two equal-priority tasks of IDs 5
			// and 7 gives -1 times (-1) = 1, so task 7 comes before task 5.
			int result = compareOneColumn(task1, task2);
			if (result == 0)
			{
				// Guarantee order consistency by checking IDs when all columns are equal
				return (_isAscending ? 1 : -1) * task1.ID.CompareTo(task2.ID);
			}

			return result;
		}

		#endregion

		#region Static Methods

		private int compareOneColumn(TaskDescription task1, TaskDescription task2)
		{
			// The coefficient flips the sign of every column comparison, which turns ascending
			// order into descending.
			int coeff = _isAscending ? 1 : -1;
			switch (_columnToCompare)
			{
				case TaskListColumn.Id:
					return coeff * task1.ID.CompareTo(task2.ID);

				case TaskListColumn.Priority:
					return coeff * ((int)task1.Priority).CompareTo((int)task2.Priority);

				case TaskListColumn.Comment:
					return coeff * task1.Comment.CompareTo(task2.Comment);

				case TaskListColumn.Time:
					return coeff * task1.Time.CompareTo(task2.Time);

				case TaskListColumn.BatchId:
					return coeff * task1.BatchId.CompareTo(task2.BatchId);

				case TaskListColumn.Queue:
					return coeff * task1.Queue.CompareTo(task2.Queue);

				case TaskListColumn.UserId:
					return coeff * task1.UserId.CompareTo(task2.UserId);

				case TaskListColumn.BatchName:
					return coeff * task1.BatchName.CompareTo(task2.BatchName);

                case TaskListColumn.ModificationTime:
                    return coeff * task1.ModificationTime.CompareTo(task2.ModificationTime);

				// For a column not listed here, 0 is returned if the assert returns, so Compare
				// falls back to ID order.
				default:
					Tools.ArgumentAssert(false);
					return 0;
			}
		}

		#endregion

	}
}
