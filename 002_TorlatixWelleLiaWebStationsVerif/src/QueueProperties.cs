/*
 * Holds display data for work queues and converts lists of stage ids to and from text.
 * QueueProperties is built once and then read. It derives count strings that are empty for zero,
 * an id string that combines stage type and queue name, and a priority icon shown only for four
 * priority levels. QueueDescription pairs a queue name and stage type with its stage ids, and its
 * two static methods encode those ids as underscore-separated text and parse them back.
 */
using System;
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
    [Serializable()]
    public class QueueProperties
    {
        public QueueProperties(string queueName, string queueImageUrl, string stageTypeString, string stageIdsString, bool queueHasTasks, TaskPriority maxPriority, string maxPriorityString, int personalTaskCount, int formedTaskCount)
        {
            _queueName = queueName;
            _queueImageUrl = queueImageUrl;
            _stageTypeString = stageTypeString;
            _stageIdsString = stageIdsString;
            _queueHasTasks = queueHasTasks;
            _maxPriority = maxPriority;
            _maxPriorityString = maxPriorityString;
            _personalTaskCount = personalTaskCount;
            _formedTaskCount = formedTaskCount;
        }

        public string QueueName { get { return _queueName; } }
        public string QueueImageUrl { get { return _queueImageUrl; } }
        /// <summary>
        /// Without an image URL, the queue image is hidden.
        /// </summary>
        public bool QueueImageVisible { get { return !string.IsNullOrEmpty(_queueImageUrl); } }
        public string StageTypeString { get { return _stageTypeString; } }
        public string StageIdsString { get { return _stageIdsString; } }
        public bool QueueHasTasks { get { return _queueHasTasks; } }
        public TaskPriority MaxPriority { get { return _maxPriority; } }
        public string MaxPriorityString { get { return _maxPriorityString; } }
        public int PersonalTaskCount { get { return _personalTaskCount; } }
        public int FormedTaskCount { get { return _formedTaskCount; } }
        public string PersonalTaskCountString
        {
            get
            {
                // A count of zero or less shows as empty text rather than "0".
                return (_personalTaskCount > 0) ? _personalTaskCount.ToString() : string.Empty;
            }
        }
        public string FormedTaskCountString
        {
            get
            {
                return (_formedTaskCount > 0) ? _formedTaskCount.ToString() : string.Empty;
            }
        }
        public string ExploredQueueString
        {
            get
            {
                // For example, stage type text "Verify" and queue "Main" give "Verify_Main".
                return _stageTypeString + "_" + _queueName;
            }
        }

        public string MaxPriorityIconUrl {
            get
            {
                // Uses the same mapping as DocumentProperties.PriorityIconUrl. Other priorities
                // give an empty URL, and MaxPriorityIconVisible is then false.
                switch (_maxPriority)
                {
                    case TaskPriority.Lowest:
                        return "~/Images/PriorityLowest.png";
                    case TaskPriority.Low:
                        return "~/Images/PriorityLow.png";
                    case TaskPriority.High:
                        return "~/Images/PriorityHigh.png";
                    case TaskPriority.Highest:
                        return "~/Images/PriorityHighest.png";
                    default:
                        return string.Empty;
                }
            }
        }

        public bool MaxPriorityIconVisible
        {
            get { return (_maxPriority == TaskPriority.Lowest) || (_maxPriority == TaskPriority.Low) || (_maxPriority == TaskPriority.High) || (_maxPriority == TaskPriority.Highest); }
        }

        private string _queueName;
        private string _queueImageUrl;
        private string _stageTypeString;
        private string _stageIdsString;
        private bool _queueHasTasks;
        private TaskPriority _maxPriority;
        private string _maxPriorityString;
        private int _personalTaskCount;
        private int _formedTaskCount;
    }

    public class QueueDescription
    {
        public const string StageIdSeparator = "_";

        /// <summary>
        /// stageIds and name go through Tools.ArgumentAssert before they are stored. The array is
        /// stored as passed, not copied.
        /// </summary>
        public QueueDescription(int[] stageIds, ProcessingStageType stageType, string name)
        {
            _stageType = stageType;

            Tools.ArgumentAssert(stageIds != null);
            _stageIds = stageIds;

            Tools.ArgumentAssert(name != null);
            _name = name;
        }

        public int[] StageIds { get { return _stageIds; } }
        public ProcessingStageType StageType { get { return _stageType; } }
        public string Name { get { return _name; } }

        /// <summary>
        /// Prefixes each id with the separator, so the text starts with it: {100, 200} gives
        /// "_100_200". Null or empty input gives an empty string.
        /// </summary>
        public static string StageIdsToString(int[] stageIds)
        {
            if ((stageIds == null) || (stageIds.Length == 0))
                return string.Empty;

            string idsString = string.Empty;
            foreach (int id in stageIds)
                idsString += StageIdSeparator + id.ToString();

            return idsString;
        }
        /// <summary>
        /// Reverses StageIdsToString. Empty pieces from leading or doubled separators are dropped,
        /// and pieces that are not integers are skipped, so "_100_x__200" gives {100, 200}. Null or
        /// empty text gives an empty array.
        /// </summary>
        public static int[] StringToStageIds(string idsString)
        {
            if (string.IsNullOrEmpty(idsString))
                return new int[0];

            string[] idStrings = idsString.Split(StageIdSeparator.ToCharArray(), StringSplitOptions.RemoveEmptyEntries);
            List<int> ids = new List<int>();
            int id;
            foreach (string idString in idStrings)
            {
                if (int.TryParse(idString, out id))
                    ids.Add(id);
            }

            return ids.ToArray();
        }

        private int[] _stageIds;
        private ProcessingStageType _stageType;
        private string _name;
    }
}
