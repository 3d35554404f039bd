/*
 * Holds one task's fields, fixed at construction, and derives display values from them: the
 * priority icon and whether it shows, a personal flag, the open-link text, and how long ago the
 * task was modified. ToString joins the ten fields with a field separator, and FromString splits
 * and parses them back. The collection methods join or split whole task strings with a second,
 * list separator, so a list string is a sequence of task strings.
 */
using System;
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class TaskDescription
    {
        public TaskDescription(int id, int stageId, int batchId, TaskPriority priority, string comment, int userId, string time, string queue, string batchName, DateTime modificationTime)
        {
            _id = id;
            _stageId = stageId;
            _batchId = batchId;
            _priority = priority;
            _comment = comment;
            _userId = userId;
            _time = time;
            _queue = queue;
            _batchName = batchName;
            _modificationTime = modificationTime;
        }

        public int ID
        {
            get
            {
                return _id;
            }
        }

        public int StageID
        {
            get
            {
                return _stageId;
            }
        }

        public int BatchId
        {
            get
            {
                return _batchId;
            }
        }

        public TaskPriority Priority
        {
            get
            {
                return _priority;
            }
        }

        public string PriorityTitle
        {
            get
            {
                // Looks up the title in Tools.PriorityNames by the stored priority.
                return Tools.PriorityNames[_priority];
            }
        }

        public string Comment
        {
            get
            {
                return _comment;
            }
        }

        public string Time
        {
            get
            {
                return _time;
            }
        }

        public string Queue
        {
            get
            {
                return _queue;
            }
        }

        public string BatchName
        {
            get
            {
                return _batchName;
            }
        }

        public DateTime ModificationTime
        {
            get
            {
                return _modificationTime;
            }
        }

        public string PriorityIconUrl
        {
            get
            {
                // Each of the four listed priorities maps to an image under ~/Images. Any other
                // value gets an empty string, and PriorityIconVisible is false for exactly those
                // other values.
                switch (_priority)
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

        public bool PriorityIconVisible
        {
            get
            {
                return _priority == TaskPriority.Lowest || _priority == TaskPriority.Low 
                    || _priority == TaskPriority.High || _priority == TaskPriority.Highest;
            }
        }

        public int UserId
        {
            get
            {
                return _userId;
            }
        }

        /// <summary>
        /// task personalized while creation
        /// </summary>
        public bool IsPersonal
        {
            get
            {
                // Any user id above 0 counts as personal; 0 or a negative id does not.
                return _userId > 0;
            }
        }

        public string OpenIdString
        {
            get
            {
                return string.Format(Resources.GlobalResources.OpenTaskFormat, _id.ToString());
            }
        }

        public string PostponedAgoString
        {
            get
            {
                TimeSpan postponedAgo = DateTime.Now - _modificationTime;

                // A modification time of DateTime.MinValue yields an empty string.
                if (_modificationTime == DateTime.MinValue)
                    return string.Empty;

                // A modification time in the future gives a negative span, which also takes this
                // branch.
                if (postponedAgo < TimeSpan.FromHours(1))
                    return Resources.GlobalResources.LessOneHourAgo;

                // Hours and Days are the whole-unit parts of the span: 5 h 30 min ago gives
                // HoursAgoFormat with 5, and 3 days 4 h ago gives DaysAgoFormat with 3.
                if (postponedAgo < TimeSpan.FromDays(1))
                    return string.Format(Resources.GlobalResources.HoursAgoFormat, postponedAgo.Hours);

                return string.Format(Resources.GlobalResources.DaysAgoFormat, postponedAgo.Days);
            }
        }

        public override string ToString()
        {
            // The field order here must match the indexes FromString reads. Priority is written as
            // its integer value and the date in the current culture's default format.
            return _id.ToString() + StructItemDelimiter
                + _stageId.ToString() + StructItemDelimiter
                + _batchId.ToString() + StructItemDelimiter
                + ((int)_priority).ToString() + StructItemDelimiter
                + _comment + StructItemDelimiter
                + _userId.ToString() + StructItemDelimiter
                + _time + StructItemDelimiter
                + _queue + StructItemDelimiter
                + _batchName + StructItemDelimiter
                + _modificationTime.ToString();
        }

        public static TaskDescription FromString(string task)
        {
            // Exactly ten parts are required, so a comment, time, queue or batch name that
            // contains the field separator makes the assert fail. int.Parse and DateTime.Parse use
            // the current culture, so parsing expects a culture compatible with the one ToString
            // ran under.
            string[] taskData = task.Split(new[] {StructItemDelimiter}, StringSplitOptions.None);
            Tools.ArgumentAssert(taskData.Length == 10);

            return new TaskDescription(int.Parse(taskData[0]),
                int.Parse(taskData[1]),
                int.Parse(taskData[2]),
                (TaskPriority)int.Parse(taskData[3]),
                taskData[4],
                int.Parse(taskData[5]),
                taskData[6],
                taskData[7],
                taskData[8],
                DateTime.Parse(taskData[9]));
        }

        public static string TaskCollectionToString(IEnumerable<TaskDescription> tasks)
        {
            // Null and an empty sequence both give an empty string. Otherwise separators go only
            // between items, so two tasks give the first task, the separator, then the second.
            if (tasks == null)
                return string.Empty;

            string result = null;

            foreach (var task in tasks)
            {
                if (result == null)
                    result = task.ToString();
                else
                    result += ListItemDelimiter + task.ToString();
            }

            return result ?? string.Empty;
        }

        public static ICollection<TaskDescription> TaskCollectionFromString(string taskString)
        {
            try
            {
                // Null or empty input gives null, not an empty collection, so callers must check
                // for null.
                if (string.IsNullOrEmpty(taskString))
                    return null;

                // Each part is parsed with FromString. Any exception, such as a wrong field count
                // or a bad number, is logged and the whole result becomes null.
                string[] taskItems = taskString.Split(new[] { ListItemDelimiter }, StringSplitOptions.None);
                var result = new TaskDescription[taskItems.Length];

                for (int i = 0; i < result.Length; i++)
                    result[i] = FromString(taskItems[i]);

                return result;
            }
            catch (Exception exc)
            {
                ApplicationLogger.WriteExceptionToLog(exc);
                return null;
            }
        }

        #region internal

        /// <summary>
        /// The list separator splits one task string from the next, and the field separator splits
        /// the fields of one task.
        /// </summary>
        private const string ListItemDelimiter = "|ъ#";
        private const string StructItemDelimiter = "$/ё";

        private readonly int _id, _stageId, _batchId;
        private readonly TaskPriority _priority;
        private readonly string _comment;
        private readonly string _queue;
        private readonly int _userId;
        private readonly string _time;
        private readonly string _batchName;
        private readonly DateTime _modificationTime;

        #endregion
    }
}
