/*
 * Supplies the batch list for a web page. The first request after the cache is cleared loads
 * batches from the application server into UserSettings.AvailableBatches, and every request then
 * filters and sorts that cached array. GetBatches drives the flow: update runs only when the cache
 * is null, filterBatches applies a name, batch-type-name or creation-date predicate to the cached
 * array, and sortBatches orders the result with BatchComparer. The server query depends on the
 * filter type: one batch by batch id or document id, batches at a list of stage ids, or all
 * batches. UpdateBatches clears the cache so the next GetBatches call queries the server again.
 */
using System;
using System.Collections.Generic;
using System.Collections;
using System.Linq;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;
using Microsoft.Win32;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class BatchListDataSource
    {
        /// <summary>
        /// The cache is filled only when it is null, so filterType, stageType, batchId and
        /// documentId steer the server query only on the first call after UpdateBatches. Later
        /// calls with other values still filter the array that first call loaded. The returned list
        /// is always a new list, so sorting it never reorders the cached array.
        /// </summary>
        public ICollection<BatchProperties> GetBatches(int filterType, int stageType, string batchName, string batchTypeName, int batchId, int documentId, string fromDate, string toDate, string sortExpression)
        {
            if (UserSettings.AvailableBatches == null)
                update((BatchFilterType)filterType, stageType, batchId, documentId);
            List<BatchProperties> batchList = filterBatches(filterType, stageType, batchName, batchTypeName, batchId, documentId, fromDate, toDate);
            sortBatches(batchList, sortExpression);
            return batchList;
        }

        public static void UpdateBatches()
        {
            // Setting null rather than an empty array is what makes the next GetBatches call run
            // update. An empty array counts as a loaded, empty result.
            UserSettings.AvailableBatches = null;
        }

        /// <summary>
        /// Builds the cache from the server in one pass. Any exception is logged and leaves an
        /// empty array in the cache, so a failed load is not retried until UpdateBatches clears it.
        /// </summary>
        private static void update(BatchFilterType filterType, int stageType, int batchId, int documentId)
        {
            try
            {
                // Keys join the batch type id and the stage external id with an underscore. For
                // example, batch type 3 at stage 100 gives "3_100". When two stages give the same
                // key, the later one wins.
                Dictionary<string, ProcessingStageExt> stageIdBatchTypeIdMap = new Dictionary<string, ProcessingStageExt>();
                string key;
                foreach (ProcessingStageExt stage in ApplicationServerWrapper.GetProcessingStagesEx())
                {
                    key = stage.BatchTypeId.ToString() + "_" + stage.ExternalId.ToString();
                    stageIdBatchTypeIdMap[key] = stage;
                }

                List<BatchProperties> batches = new List<BatchProperties>();
                // Id-based filters fetch at most one batch. For DocumentId, the document's BatchId
                // replaces the batchId argument, and a missing document gives 0, which skips the
                // lookup.
                if ((filterType == BatchFilterType.BatchId) || (filterType == BatchFilterType.DocumentId))
                {
                    if (filterType == BatchFilterType.DocumentId)
                    {
                        Document2 document = ApplicationServerWrapper.GetDocument(documentId);
                        batchId = ((document != null) ? document.BatchId : 0);
                    }

                    if (batchId > 0)
                    {
                        DetailedBatch2 batch = ApplicationServerWrapper.FindBatch(batchId);
                        // A batch is kept only if it is found and has a positive Id.
                        if ((batch != null) && (batch.Id > 0))
                            processBatch(batch, batches, stageIdBatchTypeIdMap);
                    }
                }
                else if ((filterType == BatchFilterType.AllExceptProcessed) || (filterType == BatchFilterType.StageType))
                {
                    // Holds the stage external ids sent to the server. AllExceptProcessed uses one
                    // fixed list, while StageType picks a group by stageType.
                    List<int> stageIds = new List<int>();
                    if (filterType == BatchFilterType.AllExceptProcessed)
                    {
                        stageIds.Add(0);
                        stageIds.Add(100);
                        stageIds.Add(150);
                        stageIds.Add(200);
                        stageIds.Add(250);
                        stageIds.Add(260);
                        stageIds.Add(300);
                        stageIds.Add(390);
                        stageIds.Add(400);
                        stageIds.Add(410);
                        stageIds.Add(490);
                        stageIds.Add(500);
                        stageIds.Add(510);
                        stageIds.Add(520);
                        stageIds.Add(600);
                        stageIds.Add(700);
                        stageIds.Add(780);
                        stageIds.Add(800);
                        stageIds.Add(1000);
                        stageIds.Add(2000);
                    }
                    else
                    {
                        // A stageType outside 0 to 8 leaves the list empty, and the empty array is
                        // still sent to GetDetailedBatchesAtStages.
                        switch (stageType)
                        {
                            case 0:
                                stageIds.Add(100);
                                break;
                            case 1:
                                stageIds.Add(200);
                                stageIds.Add(250);
                                break;
                            case 2:
                                stageIds.Add(150);
                                stageIds.Add(300);
                                stageIds.Add(500);
                                stageIds.Add(400);
                                stageIds.Add(1000);
                                stageIds.Add(600);
                                stageIds.Add(700);
                                break;
                            case 3:
                                stageIds.Add(780);
                                stageIds.Add(800);
                                stageIds.Add(250);
                                break;
                            case 4:
                                stageIds.Add(260);
                                break;
                            case 5:
                                stageIds.Add(390);
                                stageIds.Add(410);
                                stageIds.Add(490);
                                stageIds.Add(510);
                                stageIds.Add(520);
                                break;
                            case 6:
                                stageIds.Add(900);
                                break;
                            case 7:
                                stageIds.Add(2000);
                                break;
                            case 8:
                                stageIds.Add(0);
                                break;
                            default:
                                break;
                        }
                    }

                    DetailedBatch2[] detailedBatches = ApplicationServerWrapper.GetDetailedBatchesAtStages(stageIds.ToArray());
                    foreach (DetailedBatch2 batch in detailedBatches)
                        processBatch(batch, batches, stageIdBatchTypeIdMap);
                }
                else
                {
                    // Every other filter type, including Name, BatchTypeName, CreationDate and
                    // None, loads all batches and leaves the narrowing to the predicate in
                    // filterBatches.
                    DetailedBatch2[] detailedBatches = ApplicationServerWrapper.GetDetailedBatches();
                    foreach (DetailedBatch2 batch in detailedBatches)
                        processBatch(batch, batches, stageIdBatchTypeIdMap);
                }

                // Assigned only after the whole list is built, so an exception midway never leaves
                // a partial array in the cache.
                UserSettings.AvailableBatches = batches.ToArray();
            }
            catch (Exception exception)
            {
                ApplicationLogger.WriteExceptionToLog(exception);
                UserSettings.AvailableBatches = new BatchProperties[0];
            }
        }

        /// <summary>
        /// Skips batches whose OwnerId is positive and batches whose type is missing from
        /// UserSettings.BatchTypesProperties, so those never reach the cache.
        /// </summary>
        private static void processBatch(DetailedBatch2 batch, List<BatchProperties> batches, Dictionary<string, ProcessingStageExt> stageIdNameMapping)
        {
            if (batch.OwnerId > 0)
                return;

            BatchTypeProperties typeProperties = findBatchType(batch.BatchTypeId);
            if (typeProperties == null)
                return;

            string typeName = (typeProperties != null) ? typeProperties.Name : string.Empty;
            string key;
            ProcessingStageExt stage;
            // A batch whose type and stage give no key in the map is still listed, with stage type
            // 0 and an empty stage name.
            key = batch.BatchTypeId.ToString() + "_" + batch.StageExternalId.ToString();
            if (!stageIdNameMapping.TryGetValue(key, out stage))
                stage = null;
            // CreationDate is a Windows file time, and FromFileTime converts it to local time.
            batches.Add(new BatchProperties(batch.Id, batch.Name, batch.BatchTypeId, typeName,
                System.DateTime.FromFileTime(batch.CreationDate), (TaskPriority)batch.Priority,
                batch.StageExternalId, (stage != null) ? stage.Type : 0, (stage != null) ? stage.Name : string.Empty,
                batch.DocumentsCount, batch.PagesCount, batch.HasAttachments));
        }

        /// <summary>
        /// Searches UserSettings.BatchTypesProperties linearly by Id. A null array or no match
        /// gives null, and with duplicate ids the first match wins.
        /// </summary>
        private static BatchTypeProperties findBatchType(int id)
        {
            BatchTypeProperties[] bathTypePropertiesArray = UserSettings.BatchTypesProperties;
            if (bathTypePropertiesArray == null)
                return null;

            foreach (BatchTypeProperties typeProperties in bathTypePropertiesArray)
            {
                if (typeProperties.Id == id)
                    return typeProperties;
            }

            return null;
        }

        /// <summary>
        /// Both date strings must match "dd.MM.yyyy" exactly. An empty or unparsable from-date
        /// becomes DateTime.MinValue and an empty or unparsable to-date becomes DateTime.MaxValue,
        /// which getFilterPredicate reads as no bound.
        /// </summary>
        private static List<BatchProperties> filterBatches(int filterType, int stageType, string batchName, string batchTypeName, int batchId, int documentId, string fromDateString, string toDateString)
        {
            System.DateTime fromDate;
            if (string.IsNullOrEmpty(fromDateString)
                || !System.DateTime.TryParseExact(fromDateString, "dd.MM.yyyy", null, System.Globalization.DateTimeStyles.None, out fromDate))
                fromDate = System.DateTime.MinValue;

            System.DateTime toDate;
            if (!string.IsNullOrEmpty(toDateString)
                && System.DateTime.TryParseExact(toDateString, "dd.MM.yyyy", null, System.Globalization.DateTimeStyles.None, out toDate))
                toDate = toDate.AddDays(1);
            else
                toDate = System.DateTime.MaxValue;

            // A null cache yields an empty result rather than an exception.
            BatchProperties[] availableBatches = UserSettings.AvailableBatches ?? new BatchProperties[0];
            Predicate<BatchProperties> predicate = getFilterPredicate((BatchFilterType)filterType, stageType, batchName, batchTypeName, batchId, documentId, fromDate, toDate);
            // No predicate means no narrowing: the result is a copy of the whole cache.
            if (predicate == null)
                return new List<BatchProperties>(availableBatches);

            List<BatchProperties> resultBatches = new List<BatchProperties>();
            foreach (BatchProperties batch in availableBatches)
            {
                if (predicate(batch))
                    resultBatches.Add(batch);
            }

            return resultBatches;
        }

        /// <summary>
        /// Returns null for filter types whose selection already happened on the server in update.
        /// It also returns null for Name, BatchTypeName or CreationDate when their criterion is
        /// empty. An unknown type fails Tools.ArgumentAssert and, if that returns, also yields
        /// null.
        /// </summary>
        private static Predicate<BatchProperties> getFilterPredicate(BatchFilterType filterType, int stageType, string batchName, string batchTypeName, int batchId, int documentId, System.DateTime fromDate, System.DateTime toDate)
        {
            switch (filterType)
            {
                case BatchFilterType.None:
                case BatchFilterType.StageType:
                case BatchFilterType.BatchId:
                case BatchFilterType.DocumentId:
                case BatchFilterType.AllExceptProcessed:
                    return null;
                case BatchFilterType.Name:
                    return !string.IsNullOrEmpty(batchName)
                        ? (batch => hasBatchNameSubstring(batch, batchName))
                        : null;
                case BatchFilterType.BatchTypeName:
                    return !string.IsNullOrEmpty(batchTypeName)
                        ? (batch => hasBatchTypeNameSubstring(batch, batchTypeName))
                        : null;
                case BatchFilterType.CreationDate:
                    // The date filter is dropped only when both bounds are open. A single given
                    // date still filters, with the other side left at its extreme.
                    return (fromDate == System.DateTime.MinValue) && (toDate == System.DateTime.MaxValue)
                        ? null
                        : (batch => isBatchCreationDateInRange(batch, fromDate, toDate));
                default:
                    Tools.ArgumentAssert(false);
                    return null;
            }
        }

        private static bool hasBatchNameSubstring(BatchProperties batch, string substring)
        {
            // Matches a substring case-insensitively by upper-casing both sides, using the current
            // culture's rules for ToUpper.
            return batch.Name.ToUpper().Contains(substring.ToUpper());
        }

        private static bool hasBatchTypeNameSubstring(BatchProperties batch, string substring)
        {
            return batch.BatchTypeName.ToUpper().Contains(substring.ToUpper());
        }

        private static bool isBatchCreationDateInRange(BatchProperties batch, System.DateTime fromDate, System.DateTime toDate)
        {
            // Both bounds are inclusive.
            return (batch.CreationTime >= fromDate)
                && (batch.CreationTime <= toDate);
        }

        /// <summary>
        /// A null or empty expression keeps the order the server returned. Otherwise the sort is
        /// descending when the expression contains DescendingSuffix and ascending if not. Both
        /// suffixes are stripped, so BatchComparer receives only the remaining text.
        /// </summary>
        private static void sortBatches(List<BatchProperties> batches, string sortExpression)
        {
            if (string.IsNullOrEmpty(sortExpression))
                return;

            bool isAscending = !sortExpression.Contains(Resources.NonLocalizedResources.DescendingSuffix);
            sortExpression = sortExpression.Replace(Resources.NonLocalizedResources.AscendingSuffix, string.Empty);
            sortExpression = sortExpression.Replace(Resources.NonLocalizedResources.DescendingSuffix, string.Empty);
            BatchComparer comparer = new BatchComparer(sortExpression, isAscending);
            batches.Sort(comparer);
        }
    }
}
