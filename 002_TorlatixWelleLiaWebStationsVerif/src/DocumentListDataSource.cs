/*
 * Supplies the current batch's documents to a list and caches them per user in
 * UserSettings.CurrentBatchDocuments. GetDocuments builds the cache on first use through update,
 * then returns it either as is or as a sorted copy. UpdateDocuments clears the cache, so the next
 * GetDocuments call rebuilds it from the application server.
 */
namespace Torlatix.WelleLia.WebStations.Verification
{
	using System;
	using System.Web.SessionState;
	using System.Collections.Generic;
	
	using ResourceBase = global::Resources.GlobalResources;

	/// <summary>
	/// Data source for documents list.
	/// </summary>
	public class DocumentListDataSource
	{
		/// <summary>
		/// Gets documents.
		/// </summary>
		/// <param name="sortExpression">The sort expression.</param>
		/// <returns>The documents.</returns>
		public ICollection<DocumentProperties> GetDocuments(string sortExpression)
		{
			// A null cache means it was never built or was cleared by UpdateDocuments. An empty
			// array left by a failed update is not null, so it is not retried here.
			if (UserSettings.CurrentBatchDocuments == null)
			{
				update();
			}

			DocumentProperties[] result = UserSettings.CurrentBatchDocuments ?? new DocumentProperties[0];
			if (string.IsNullOrEmpty(sortExpression))
			{
				return result;
			}

			// Sorting a new list leaves the cached array in its numbered order for later unsorted
			// calls.
			List<DocumentProperties> documents = new List<DocumentProperties>(UserSettings.CurrentBatchDocuments);
			// The order is ascending unless the expression contains the descending suffix. Both
			// suffixes are then removed, so only the sort key reaches DocumentComparer.
			bool isAscendingCmp = !sortExpression.Contains(Resources.NonLocalizedResources.DescendingSuffix);
			sortExpression = sortExpression.Replace(Resources.NonLocalizedResources.AscendingSuffix, string.Empty);
			sortExpression = sortExpression.Replace(Resources.NonLocalizedResources.DescendingSuffix, string.Empty);
			DocumentComparer comparer = new DocumentComparer(sortExpression, isAscendingCmp);
			documents.Sort(comparer);
			return documents;
		}

		/// <summary>
		/// Updates documents.
		/// </summary>
		public static void UpdateDocuments()
		{
			UserSettings.CurrentBatchDocuments = null;
		}

		private static void update()
		{
			try
			{
				int batchTypeId = ApplicationServerWrapper.GetBatchTypeId(UserSettings.CurrentBatchId);
				// Maps stage external ids to names, keeping only stages of this batch's type. A
				// document whose stage is not in the map gets an empty stage name.
				Dictionary<int, string> extIdToStageName = new Dictionary<int, string>();
				foreach (ApplicationServerApi.ProcessingStageExt stage in ApplicationServerWrapper.GetProcessingStagesEx())
				{
					// Select only stages from the current batch type
					if (batchTypeId == stage.BatchTypeId)
					{
						extIdToStageName[stage.ExternalId] = stage.Name;
					}
				}

				string stageName;
				bool isTaskOpened;
				int anyBatchId = 0;
				// The task list is fetched once, before the loop, and then scanned for each
				// document.
				ApplicationServerApi.TaskListExt availableTasks = ApplicationServerWrapper.GetAvailableTasksEx(anyBatchId);
				List<int> openedTaskIds = new List<int>();
				int openedTaskStatus = 1;
				List<DocumentProperties> documents = new List<DocumentProperties>();
				foreach (ApplicationServerApi.Document2 document in ApplicationServerWrapper.GetBatchDocuments(UserSettings.CurrentBatchId))
				{
					if (!extIdToStageName.TryGetValue(document.StageExternalId, out stageName))
					{
						stageName = string.Empty;
					}

					isTaskOpened = false;
					// openedTaskIds remembers tasks already found open, so later documents on the
					// same task skip the scan. Tasks found not open are not remembered and get
					// scanned again.
					if (openedTaskIds.Contains(document.TaskId))
					{
						isTaskOpened = true;
					}
					else if (availableTasks.Tasks != null)
					{
						foreach (ApplicationServerApi.TaskExt task in availableTasks.Tasks)
						{
							if ((long)task.Status == openedTaskStatus && task.Id == document.TaskId)
							{
								isTaskOpened = true;
								openedTaskIds.Add(document.TaskId);
								break;
							}
						}
					}

					// The four error flags are combined with | into a single has-errors value.
					documents.Add(new DocumentProperties(document.Id, document.DocIndex, document.TaskId, isTaskOpened, (TaskPriority)document.Priority, document.StageExternalId, stageName, document.PageCount, document.HasAttachments, document.HasAssemblingErrors | document.HasDocumentErrors | document.HasErrors | document.HasProcessingErrors, document.TotalSymbols, document.UncertainSymbols, document.VerificationSymbols));
				}

				// Documents are sorted by Index and then renumbered from 1. For example, Index
				// values 4, 7 and 2 are ordered 2, 4, 7 and become 1, 2 and 3.
				documents.Sort((document1, document2) => document1.Index.CompareTo(document2.Index));
				for (int i = 0; i < documents.Count; i++)
				{
					documents[i].Index = i + 1;
				}

				UserSettings.CurrentBatchDocuments = documents.ToArray();
			}
			catch (Exception error)
			{
				// After any failure the cache holds an empty array, so the list shows no documents
				// until UpdateDocuments clears it.
				ApplicationLogger.WriteExceptionToLog(error);
				UserSettings.CurrentBatchDocuments = new DocumentProperties[0];
			}
		}
	}
}
