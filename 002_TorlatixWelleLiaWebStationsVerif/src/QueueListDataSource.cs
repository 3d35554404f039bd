/*
 * Builds the rows of the queue list: first a row covering all stages, then one row per group of
 * available queues that share a stage type and a display name. groupQueues filters the server's
 * queues against the verification stages configured for the user, and getFilteredQueueIds resolves
 * those stages to server stage Ids. createQueueProperties turns each group into a row, and
 * GetQueues stores the enabled and available stage Ids in UserSettings before optionally sorting.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;

namespace Torlatix.WelleLia.WebStations.Verification
{
  public class QueueListDataSource
  {
    public ICollection<QueueProperties> GetQueues(string sortExpression)
    {
      var result = new List<QueueProperties>();

      var availableQueueIds = new List<string>();

      // The catch-all row queries with stage Id 0 and gets the Id string "_0". Its priority name
      // is looked up even when it has no tasks.
      int[] stageIds = new [] { 0 };
      int taskCount = AvailableTaskListAccessor.GetTaskCount(stageIds);
      int personalTaskCount = AvailableTaskListAccessor.GetPersonalTaskCount(stageIds);
      TaskPriority maxTaskPriority = AvailableTaskListAccessor.GetMaxTaskPriority(stageIds);

      result.Add(
        new QueueProperties(
          Resources.GlobalResources.AnyQueueName,
          String.Empty,
          "0",
          "_0",
          taskCount > 0,
          maxTaskPriority,
          Tools.PriorityNames[maxTaskPriority],
          personalTaskCount,
          taskCount));

      foreach (var queueDescription in groupQueues(ApplicationServerWrapper.GetAvailableQueues()))
      {
        result.Add(createQueueProperties(queueDescription));

        // Only the grouped queues' stage Ids go into AvailableQueueIds, so the catch-all 0 is not
        // among them.
        foreach (var stageId in queueDescription.StageIds)
          availableQueueIds.Add(stageId.ToString());
      }

      UserSettings.AvailableQueueIds = String.Join(",", availableQueueIds.ToArray());

      if (String.IsNullOrEmpty(sortExpression))
        return result;

      // The direction depends on whether the descending suffix appears anywhere in the expression.
      // Both suffixes are then stripped, leaving the bare property name for QueueComparer.
      bool isAscending = !sortExpression.Contains(Resources.NonLocalizedResources.DescendingSuffix);

      sortExpression = sortExpression.Replace(Resources.NonLocalizedResources.AscendingSuffix, String.Empty);

      sortExpression = sortExpression.Replace(Resources.NonLocalizedResources.DescendingSuffix, String.Empty);

      var comparer = new QueueComparer(sortExpression, isAscending);

      result.Sort(comparer);

      return result;
    }

    private IEnumerable<QueueDescription> groupQueues(Queue[] availableQueues)
    {
      var queueDescriptions = new Dictionary<KeyValuePair<ProcessingStageType, string>, List<int>>();

      var childStageIdParentStageMapping = new Dictionary<int, ProcessingStageExt>();

      var filteredIds = getFilteredQueueIds(childStageIdParentStageMapping);

      var enabledQueueIds = new List<string>();
      if (filteredIds != null)
        foreach (int id in filteredIds)
        {
          enabledQueueIds.Add(id.ToString());
        }

      // With no batch type settings this stores an empty string, and no name filtering is applied
      // below.
      UserSettings.EnabledQueueIds = String.Join(",", enabledQueueIds.ToArray());

      foreach (var queue in availableQueues)
      {
        // A disabled queue is dropped only if it holds no tasks, postponed tasks or user tasks.
        bool isEmpty = (queue.TasksCount == 0 && queue.PostponedTaskCount == 0 && queue.UserTasksCount == 0);
        if (!queue.IsEnabled && isEmpty)
          continue;

        string name = queue.Name;
        // A queue outside the configured verification stages stays only if it is a child stage of
        // one of them, and then it takes the parent's name. Disabled queues that still hold work
        // skip this check.
        if ((isEmpty || queue.IsEnabled) && filteredIds != null && !filteredIds.Contains(queue.Id))
        {
          ProcessingStageExt correspondingVerificationQueue;

          if (childStageIdParentStageMapping.TryGetValue(queue.Id, out correspondingVerificationQueue))
            name = correspondingVerificationQueue.Name;
          else
            continue;
        }

        // Stage type numbers not defined in ProcessingStageType fall back to UserDefined, which
        // gets no icon.
        var stageType = ProcessingStageType.UserDefined;
        if (Enum.IsDefined(typeof(ProcessingStageType), queue.StageType))
          stageType = (ProcessingStageType)queue.StageType;

        // Queues with the same type and name collapse into one row. For example, two Verification
        // queues named Check with Ids 4 and 8 become one description with stage Ids 4 and 8.
        var key = new KeyValuePair<ProcessingStageType, string>(stageType, name);

        if (queueDescriptions.ContainsKey(key))
          queueDescriptions[key].Add(queue.Id);
        else
          queueDescriptions[key] = new List<int> { queue.Id };
      }

      var enlistedQueues = new List<QueueDescription>();

      foreach(var item in queueDescriptions)
        enlistedQueues.Add(new QueueDescription(item.Value.ToArray(), item.Key.Key, item.Key.Value));

      return enlistedQueues;
    }

    private HashSet<int> getFilteredQueueIds(Dictionary<int, ProcessingStageExt> childStageIdParentStageMapping)
    {
      var dicIdToStage = new Dictionary<string, ProcessingStageExt>();

      foreach (var stageInfo in ApplicationServerWrapper.GetProcessingStagesEx())
      {
        // Server stages are keyed by batch type Id and external Id joined by an underscore. A
        // later stage with the same key replaces an earlier one.
        string keyV = stageInfo.BatchTypeId + "_" + stageInfo.ExternalId;
        dicIdToStage[keyV] = stageInfo;
      }

      var batchTypesProperties = UserSettings.BatchTypesProperties;

      // Null means no filtering, and the child mapping stays empty.
      if (batchTypesProperties == null)
        return null;

      var verificationStageIds = new HashSet<int>();

      foreach (var batchType in batchTypesProperties)
      {
        foreach (var verificationStage in batchType.ProcessingStages)
        {
          string key1 = batchType.Id + "_" + verificationStage.ExternalId;
          ProcessingStageExt verificationStageInfo;
          // A configured stage with no matching server stage is skipped along with its children.
          if (!dicIdToStage.TryGetValue(key1, out verificationStageInfo))
            continue;

          verificationStageIds.Add(verificationStageInfo.Id);

          foreach (var exceptionsStage in verificationStage.Children)
          {
            string key2 = batchType.Id + "_" + exceptionsStage.ExternalId;
            ProcessingStageExt exceptionsStageInfo;
            if (!dicIdToStage.TryGetValue(key2, out exceptionsStageInfo))
              continue;

            // Each found child stage Id points to its parent verification stage, and groupQueues
            // uses that parent to rename the child's queue.
            childStageIdParentStageMapping[exceptionsStageInfo.Id] = verificationStageInfo;
          }
        }
      }

      return verificationStageIds;
    }

    private QueueProperties createQueueProperties(QueueDescription queue)
    {
      int taskCount = AvailableTaskListAccessor.GetTaskCount(queue.StageIds);

      string stageIconUrl = getStageIconUrl(queue.StageType);

      var maxTaskPriority = TaskPriority.Invalid;
      var priorityName = String.Empty;
      var personalTaskCount = 0;

      // Priority and personal counts are fetched only for queues with tasks. Empty queues keep
      // Invalid priority, an empty priority name and 0.
      if (taskCount > 0)
      {
        maxTaskPriority = AvailableTaskListAccessor.GetMaxTaskPriority(queue.StageIds);
        priorityName = Tools.PriorityNames[maxTaskPriority];
        personalTaskCount = AvailableTaskListAccessor.GetPersonalTaskCount(queue.StageIds);
      }

      return new QueueProperties(
        queue.Name,
        stageIconUrl,
        ((int)queue.StageType).ToString(),
        QueueDescription.StageIdsToString(queue.StageIds),
        taskCount > 0,
        maxTaskPriority,
        priorityName,
        personalTaskCount,
        taskCount);
    }

    private string getStageIconUrl(ProcessingStageType stageType)
    {
      // The paths are application-relative, and any stage type not listed yields an empty URL.
      switch (stageType)
      {
        case ProcessingStageType.DocumentAssembly:
          return "~/Images/DocumentAssemblyStage.png";
        case ProcessingStageType.DataVerification:
          return "~/Images/DataVerificationStage.png";
        case ProcessingStageType.Verification:
          return "~/Images/VerificationStage.png";
        case ProcessingStageType.BatchIntegrity:
          return "~/Images/BatchIntegrityStage.png";
        case ProcessingStageType.ExportConfirmation:
          return "~/Images/ExportConfirmationStage.png";
        case ProcessingStageType.Exceptions:
          return "~/Images/ExceptionsStage.png";
        default:
          return String.Empty;
      }
    }
  }
}
