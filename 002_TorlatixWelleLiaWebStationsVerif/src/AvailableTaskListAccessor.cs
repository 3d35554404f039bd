using System;
using System.Collections.Generic;
using System.Web;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;
using Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Class for getting collection of available tasks from the application server and store into user settings.
	/// </summary>
	public class AvailableTaskListAccessor
	{
		public const int TaskWaitingState = 1;

		#region Interface

		/// <summary>
		/// Request task list from application session and update related user settings variables.
		/// </summary>
		/// <returns>The resulting collection of available tasks.</returns>
		public static ICollection<TaskDescription> UpdateTasks(bool storeAvailableTasks = false)
		{
			try
			{
				// сочетание типа пакета и внешнего идентификатора стадии может быть уникально идентифицировано стадией
				Dictionary<string, ProcessingStageExt> batchTypeIdExternalStageIdStageMapping = new Dictionary<string, ProcessingStageExt>();
				foreach (ProcessingStageExt stageListItem in ApplicationServerWrapper.GetProcessingStagesEx())
				{
					string batchTypeIdExternalStageId = stageListItem.BatchTypeId.ToString() + "_" + stageListItem.ExternalId.ToString();
					batchTypeIdExternalStageIdStageMapping[batchTypeIdExternalStageId] = stageListItem;
				}

				// There are three lists that we should fill:
				// one for displaying information in the task list
				// one that is being stored in the session variable for faster filtering when the user
				// switches between queues
				// two containers for information about quantity tasks in the queue
				// third container for information about queued tasks in user's personal queue

				int allStagesId = 0;
				TaskListExt2 taskListEx = ApplicationServerWrapper.GetAvailableTasksEx2(allStagesId);
				int userId = UserSettings.UserId;

				// {{ дополнительная информация о том, какие стадии доступны
				// информация только по ID стадии
				Dictionary<int, int> queueIdTaskCountMapping = new Dictionary<int, int>();
				Dictionary<int, int> queueIdPersonalTaskCountMapping = new Dictionary<int, int>();
				Dictionary<int, int> queueMaxTaskPriorityMapping = new Dictionary<int, int>();
				List<TaskDescription> taskCollection = new List<TaskDescription>();
				// счет задач по всем стадиям и информацию о том, назначены ли пользователю задачи (ID 0)
				queueIdTaskCountMapping[0] = 0;
				queueIdPersonalTaskCountMapping[0] = 0;
				queueMaxTaskPriorityMapping[0] = (int)TaskPriority.Lowest;
				if (taskListEx.Tasks != null)
				{
					foreach (TaskExt2 taskDescription in taskListEx.Tasks)
					{
						if (taskDescription.Status == AvailableTaskListAccessor.TaskWaitingState)
						{
							// приведение внутреннего идентификатора стадии к внешнему виду
							string batchTypeIdExternalStageId = taskDescription.BatchTypeId.ToString() + "_" + taskDescription.StageExternalId.ToString();
							ProcessingStageExt stageInfo = batchTypeIdExternalStageIdStageMapping[batchTypeIdExternalStageId];
							// общий и персональный счетчики на все стадии
							addTaskToCount(queueIdTaskCountMapping, 0);
							addTaskToCount(queueIdTaskCountMapping, stageInfo.Id);
							if (taskDescription.UserId == userId)
							{
								addTaskToCount(queueIdPersonalTaskCountMapping, 0);
								addTaskToCount(queueIdPersonalTaskCountMapping, stageInfo.Id);
							}
							// обновляем максимальный приоритет задач
							updateMaxPriorityWithTask(queueMaxTaskPriorityMapping, 0, taskDescription.Priority);
							updateMaxPriorityWithTask(queueMaxTaskPriorityMapping, stageInfo.Id, taskDescription.Priority);
							// информация о самой задаче
							TaskDescription task = new TaskDescription(
								taskDescription.Id,
								stageInfo.Id,
								taskDescription.BatchId,
								(TaskPriority)taskDescription.Priority,
								taskDescription.Comment,
								taskDescription.UserId,
								DateTime.FromFileTime(taskDescription.CreationTime).ToString(),
								stageInfo.Name,
								taskDescription.BatchName,
                                DateTime.FromFileTime(taskDescription.ModificationTime)
								);
							taskCollection.Add(task);
						}
					}
				}
				// сохраняем информацию об имеющихся задачах
				if (storeAvailableTasks)
				{
					UserSettings.AvailableTasks = TaskDescription.TaskCollectionToString(taskCollection);
				}

				// информацию о накопительном счетчике задач
				UserSettings.QueueIdTaskCountMapping = queueIdTaskCountMapping;
				UserSettings.QueueIdPersonalTaskCountMapping = queueIdPersonalTaskCountMapping;
				// максимальный приоритет заданий для каждой стадии
				UserSettings.QueueMaxTaskPriorityMapping = queueMaxTaskPriorityMapping;
				// }} дополнительная информация о том, какие стадии доступны
				return taskCollection;
			}
			catch (Exception err)
			{
				ApplicationLogger.WriteExceptionToLog(err);
				return new TaskDescription[0];
			}
		}

		/// <summary>
		/// Get task count for stage queue.
		/// </summary>
		/// <param name="stageIds">The processing stage identifier array.</param>
		/// <returns></returns>
		public static int GetTaskCount(int[] stageIds)
		{
			// if queue task count information isn't available fetch it again
			if (UserSettings.QueueIdTaskCountMapping.Count == 0)
			{
				AvailableTaskListAccessor.UpdateTasks(false);
			}
			// count tasks in all given stages
			int taskCount = 0;
			foreach (int stageId in stageIds)
			{
				taskCount += getTaskCountForStageId(stageId);
			}
			return taskCount;
		}

		/// <summary>
		/// Get task count for personal stage queue (usually called when get count of tasks on person's queue's stage).
		/// </summary>
		/// <param name="stageIds">The processing stage identifier array.</param>
		/// <returns></returns>
		public static int GetPersonalTaskCount(int[] stageIds)
		{
			// if queue task count information isn't available fetch it again
			if (UserSettings.QueueIdPersonalTaskCountMapping.Count == 0)
			{
				AvailableTaskListAccessor.UpdateTasks(false);
			}
			// count tasks in all given stages
			int taskCount = 0;
			foreach (int stageId in stageIds)
			{
				taskCount += getPersonalTaskCountForStageId(stageId);
			}
			return taskCount;
		}

		/// <summary>
		/// Get maximum task priority for stage queue.
		/// </summary>
		/// <param name="stageIds">The processing stage identifier array.</param>
		/// <returns></returns>
		public static TaskPriority GetMaxTaskPriority(int[] stageIds)
		{
			// if queue task count information isn't available fetch it again
			if (UserSettings.QueueMaxTaskPriorityMapping.Count == 0)
			{
				AvailableTaskListAccessor.UpdateTasks(false);
			}
			int taskPriority = (int)TaskPriority.Lowest;
			int priority;
			// find the maximum priority in all given stages
			foreach (int stageId in stageIds)
			{
				if (UserSettings.QueueMaxTaskPriorityMapping.TryGetValue(stageId, out priority))
				{
					taskPriority = Math.Max(taskPriority, priority);
				}
			}
			return (TaskPriority)taskPriority;
		}

		/// <summary>
		/// Get cached TaskList for given stages.
		/// </summary>
		/// <param name="sortExpression"></param>
		/// <returns></returns>
		public ICollection<TaskDescription> GetExploredTasks(String sortExpression)
		{
			int[] stageIds = QueueDescription.StringToStageIds(UserSettings.CurrentQueueStageIds);
			if (stageIds.Length == 0)
			{
				return new TaskDescription[0];
			}
			// формируем список задач, имеющихся в доступных очередях
			List<TaskDescription> tasksInQueues = new List<TaskDescription>();
			foreach (int stageId in stageIds)
			{
				tasksInQueues.AddRange(getTasksForStageId(stageId));
			}
			// если сортировка не задана, сразу возвращаем предусмотренный список
			if (string.IsNullOrEmpty(sortExpression))
			{
				return tasksInQueues;
			}

			string currentSortExpression;
			// определяем, по какому полю следует сортировать
			bool isAscending = !sortExpression.Contains(NonLocalizedResources.DescendingSuffix);

			currentSortExpression = sortExpression.Replace(NonLocalizedResources.AscendingSuffix, string.Empty);
			currentSortExpression = currentSortExpression.Replace(NonLocalizedResources.DescendingSuffix, string.Empty);

			TaskListColumn currentColumn = Tools.ColumnSortNames[currentSortExpression];

			IComparer<TaskDescription> comparer = new TaskComparer(currentColumn, isAscending);
			tasksInQueues.Sort(comparer);

			return tasksInQueues;
		}

		#endregion

		#region Private methods

		/// <summary>
		/// Increment tasks count in a map for a given stage identifier.
		/// </summary>
		/// <param name="stageIdTaskCountMapping">The dictionary that maps stage identifier to task count</param>
		/// <param name="stageId">The stage identifier</param>
		private static void addTaskToCount(Dictionary<int, int> stageIdTaskCountMapping, int stageId)
		{
			int taskCount;
			if (stageIdTaskCountMapping.TryGetValue(stageId, out taskCount))
			{
				stageIdTaskCountMapping[stageId] = taskCount + 1;
			}
			else
			{
				stageIdTaskCountMapping[stageId] = 1;
			}
		}

		/// <summary>
		/// Updates maximum task priority for a given stage identifier.
		/// </summary>
		/// <param name="stageIdMaxTaskPriorityMapping">The dictionary that maps stage identifier to task priority</param>
		/// <param name="stageId">The stage identifier</param>
		/// <param name="taskPriority">The task priority that should be compared with all other tasks for the stage</param>
		private static void updateMaxPriorityWithTask(Dictionary<int, int> stageIdMaxTaskPriorityMapping, int stageId, int taskPriority)
		{
			int taskMaxPriority;
			if (stageIdMaxTaskPriorityMapping.TryGetValue(stageId, out taskMaxPriority))
			{
				stageIdMaxTaskPriorityMapping[stageId] = Math.Max(taskMaxPriority, taskPriority);
			}
			else
			{
				stageIdMaxTaskPriorityMapping[stageId] = taskPriority;
			}
		}

		/// <summary>
		/// Get tasks for given stage (or all stages when stageId argument is 0).
		/// </summary>
		/// <param name="stageId">The stage identifier</param>
		/// <returns></returns>
		private static ICollection<TaskDescription> getTasksForStageId(int stageId)
		{
			ICollection<TaskDescription> resultCollection = null;
			// получаем список задач из текущей очереди
			resultCollection = TaskDescription.TaskCollectionFromString(UserSettings.AvailableTasks);
			if (resultCollection == null)
			{
				// something went wrong and the available task list was empty, or this is the first page 
				// that was opened using this user session
				resultCollection = AvailableTaskListAccessor.UpdateTasks(true);
			}
			if (stageId == 0)
			{
				// when stageId is zero then we need all tasks so there is no reason for filtering
				return resultCollection;
			}

			// отбираем из них только заслуживающие внимания
			System.Collections.Generic.List<TaskDescription> stageTaskCollection = new System.Collections.Generic.List<TaskDescription>();
			foreach (TaskDescription task in resultCollection)
			{
				if (task.StageID == stageId)
				{
					stageTaskCollection.Add(task);
				}
			}
			return stageTaskCollection;
		}

		/// <summary>
		/// Gets task count for given stage (or total count when stageId is zero).
		/// </summary>
		/// <param name="stageId">The stage identifier</param>
		/// <returns></returns>
		private static int getTaskCountForStageId(int stageId)
		{
			int taskCount;
			if (UserSettings.QueueIdTaskCountMapping.TryGetValue(stageId, out taskCount))
			{
				return taskCount;
			}
			return 0;
		}

		/// <summary>
		/// Gets personal task count for given stage (or total personal count when stageId is zero).
		/// </summary>
		/// <param name="stageId">The stage identifier</param>
		/// <returns></returns>
		private static int getPersonalTaskCountForStageId(int stageId)
		{
			int taskCount;
			if (UserSettings.QueueIdPersonalTaskCountMapping.TryGetValue(stageId, out taskCount))
			{
				return taskCount;
			}
			return 0;
		}

		#endregion
	}
}
