namespace Torlatix.WelleLia.WebStations.Verification
{
	using System;
	using System.Collections.Generic;
	using System.ComponentModel;
	using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;

	/// <summary>
	/// Object data source wrapper for the verification tasks postponed by the user.
	/// </summary>
	[DataObject(true)]
	public class PostponedTaskListAccessor
	{
		/// <summary>
		/// Invalidate list of postponed tasks, to reread it from Application Server next time.
		/// </summary>
		public static void UpdateTasks()
		{
			UserSettings.PostponedTasks = string.Empty;
		}

		/// <summary>
		/// Check presence of the task in the postponed list.
		/// </summary>
		/// <param name="taskId">Identifier of the task to check.</param>
		/// <returns><c>true</c> if task is in the postponed list.</returns>
		public static bool HasTask(int taskId)
		{
			foreach (TaskDescription task in getPostponedTasks())
			{
				if (task.ID == taskId)
				{
					return true;
				}
			}

			return false;
		}

		/// <summary>
		/// Checks that the user has tasks in postponed list.
		/// </summary>
		/// <returns><c>true</c> if the user has postponed tasks.</returns>
		public static bool HasTasks()
		{
			return getPostponedTasks().Count > 0;
		}

		/// <summary>
		/// Retrieve number of postponed tasks of the user.
		/// </summary>
		/// <param name="skipStageName">If <c>true</c> field with stage name will be not filled.</param>
		/// <returns>Number of tasks.</returns>
		public static int GetTaskCount(bool skipStageName = false)
		{
			return getPostponedTasks(skipStageName).Count;
		}

		/// <summary>
		/// Retrieves sorted collection of postponed tasks.
		/// </summary>
		/// <param name="sortExpression">Comma separated sort description.</param>
		/// <returns>A collection of postponed tasks from the query cache.</returns>
		[DataObjectMethod(DataObjectMethodType.Select, true)]
		public ICollection<TaskDescription> GetPostponedTasks(string sortExpression)
		{
			List<TaskDescription> tasks = new List<TaskDescription>(getPostponedTasks());
			if (string.IsNullOrEmpty(sortExpression))
			{
				return tasks;
			}

			bool ascending = !sortExpression.Contains(Resources.NonLocalizedResources.DescendingSuffix);

			sortExpression = sortExpression.Replace(Resources.NonLocalizedResources.AscendingSuffix, string.Empty);
			sortExpression = sortExpression.Replace(Resources.NonLocalizedResources.DescendingSuffix, string.Empty);

			TaskListColumn sortBy = Tools.ColumnSortNames[sortExpression];
			TaskComparer comparer = new TaskComparer(sortBy, ascending);
			tasks.Sort(comparer);

			return tasks;
		}

		/// <summary>
		/// Retrieves postponed tasks.
		/// </summary>
		/// <param name="skipStageName">If <c>true</c> field with stage name will be not filled.</param>
		/// <returns>A collection of postponed tasks.</returns>
		private static ICollection<TaskDescription> getPostponedTasks(bool skipStageName = false)
		{
			ICollection<TaskDescription> cachedTasks = TaskDescription.TaskCollectionFromString(UserSettings.PostponedTasks);
			if (cachedTasks != null)
			{
				return cachedTasks;
			}

			Dictionary<string, ProcessingStageExt> externalStage2Stage = new Dictionary<string, ProcessingStageExt>();
			TaskListExt2 results = ApplicationServerWrapper.GetPostponedTasksExt2(0);
			TaskDescription[] tasks = new TaskDescription[results.TasksCount];
			if (results.TasksCount > 0 && !skipStageName)
			{
				// Collect division map: BatchTypeId_ExternalProcessingStageId -> ProcessingStage
				foreach (ProcessingStageExt stage in ApplicationServerWrapper.GetProcessingStagesEx())
				{
					string key = stage.BatchTypeId + "_" + stage.ExternalId;
					externalStage2Stage[key] = stage;
				}
			}

			for (int i = 0; i < results.TasksCount; i++)
			{
				TaskExt2 postponedTask = results.Tasks[i];

				string key = skipStageName == false ? postponedTask.BatchTypeId + "_" + postponedTask.StageExternalId : string.Empty;
				ProcessingStageExt stage = skipStageName == false ? externalStage2Stage[key] : null;

				tasks[i] = new TaskDescription(
					results.Tasks[i].Id,
					-1,
					results.Tasks[i].BatchId,
					(TaskPriority)results.Tasks[i].Priority,
					results.Tasks[i].Comment,
					results.Tasks[i].UserId,
					DateTime.FromFileTime(results.Tasks[i].CreationTime).ToString(),
					skipStageName == false ? stage.Name : string.Empty,
					results.Tasks[i].BatchName,
					DateTime.FromFileTime(results.Tasks[i].ModificationTime));
			}

			UserSettings.PostponedTasks = TaskDescription.TaskCollectionToString(tasks);
			return tasks;
		}
	}
}
