/*
 * Gives the page grid the current document's pages, cached in UserSettings.CurrentDocumentPages.
 * GetPages fills the cache on first use and returns it either as stored or sorted by the given
 * expression. UpdatePages clears the cache, so the next GetPages reloads from the application
 * server. A failed load is logged and cached as an empty list.
 */
using System.Collections.Generic;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;
using Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	// Data source of pages for grid view
	public class PageListDataSource
	{
		// Return a list of document pages
		public ICollection<PageProperties> GetPages(string sortExpression)
		{
			// The cache is loaded only when it is null, and once set, even an empty array is
			// reused until UpdatePages.
			if (UserSettings.CurrentDocumentPages == null)
				update();

			var pages = UserSettings.CurrentDocumentPages ?? new PageProperties[0];

			if (string.IsNullOrEmpty(sortExpression))
				return pages;

			// Sorting works on a copy, so the cached array keeps its stored order.
			var result = new List<PageProperties>(pages);

			// An expression containing the descending suffix sorts descending, and both suffixes
			// are then stripped, so a column name plus the descending suffix becomes the bare
			// column name.
			bool sortAscending = !sortExpression.Contains(NonLocalizedResources.DescendingSuffix);
			sortExpression = sortExpression.Replace(NonLocalizedResources.AscendingSuffix, string.Empty);
			sortExpression = sortExpression.Replace(NonLocalizedResources.DescendingSuffix, string.Empty);

			var comparer = new PageComparer(sortExpression, sortAscending);
			result.Sort(comparer);

			return result;
		}

		public static void UpdatePages()
		{
			UserSettings.CurrentDocumentPages = null;
		}

		// Update the list of document pages
		private static void update()
		{
			try
			{
				int batchTypeId = ApplicationServerWrapper.GetBatchTypeId(UserSettings.CurrentBatchId);
				Dictionary<int, string> verificationStages = new Dictionary<int, string>();
				foreach (ProcessingStageExt stage in ApplicationServerWrapper.GetProcessingStagesEx())
				{
					if (batchTypeId == stage.BatchTypeId)
						verificationStages[stage.ExternalId] = stage.Name;
				}

				// Retrieve document info
				Document2 document = ApplicationServerWrapper.GetDocument(UserSettings.CurrentDocumentId);
				Page2[] documentPages = document.Pages ?? new Page2[0];

				var pages = new List<PageProperties>();
				foreach (Page2 documentPage in documentPages)
				{
					// A null attachment list counts as zero attachments.
					string[] attachments = ApplicationServerWrapper.GetAttachments(UserSettings.CurrentBatchId, UserSettings.CurrentDocumentId, documentPage.Id, AttachmentType.Page) ?? new string[0];

					int attachmentsAmount = attachments.Length;
					// The displayed name joins SourceDetails and SourceFileName with no separator.
					pages.Add(new PageProperties(documentPage.Id, documentPage.SourceDetails + documentPage.SourceFileName, attachmentsAmount));
				}

				UserSettings.CurrentDocumentPages = pages.ToArray();
			}
			catch (System.Exception exc)
			{
				ApplicationLogger.WriteExceptionToLog(exc);
				// Caching an empty array instead of null keeps GetPages from retrying the load on
				// every call.
				UserSettings.CurrentDocumentPages = new PageProperties[0];
			}
		}
	}
}
