/*
 * Holds serializable display data for pages and documents, a comparer that orders documents, and a
 * named registration value. PageProperties and DocumentProperties are filled through their
 * constructors and then only read, except that a document's Index can be reassigned.
 * DocumentProperties also derives display values: a hidden id, a stage name with a localized
 * fallback, a priority icon and its visibility, and an open-task caption. DocumentComparer sorts
 * documents by the property named in its sort expression, in either direction, and breaks ties by
 * document Id.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Torlatix.WelleLia.WebStations.Verification
{
    [Serializable()]
    public class PageProperties
    {
        public PageProperties(int id, string fileName, int attachmentCount)
        {
            _id = id;
            _fileName = fileName;
            _attachmentCount = attachmentCount;
        }

        public int Id { get { return _id; } }
        public string FileName { get { return _fileName; } }
        public int AttachmentCount { get { return _attachmentCount; } }

        private int _id;
        private string _fileName;
        private int _attachmentCount;
    }

    [Serializable()]
    public class DocumentProperties
    {
        public DocumentProperties(int id, int index, int taskId, bool canOpen, TaskPriority priority, int externalStageId, string stageName, int pageCount, bool hasAttachments, bool hasErrors, int characters, int uncertainCharacters, int charactersForVerification)
        {
            _id = id;
            _index = index;
            _taskId = taskId;
            _canOpen = canOpen;
            _priority = priority;
            _externalStageId = externalStageId;
            _stageName = stageName;
            _pageCount = pageCount;
            _hasAttachments = hasAttachments;
            _hasErrors = hasErrors;
            _characters = characters;
            _uncertainCharacters = uncertainCharacters;
            _charactersForVerification = charactersForVerification;
        }

        public int Id { get { return _id; } }
        /// <summary>
        /// Appends an underscore to the id; for example, id 42 gives "42_".
        /// </summary>
        public string HiddenId { get { return _id.ToString() + "_"; } }
        public int TaskId { get { return _taskId; } }
        /// <summary>
        /// Only a positive task id counts as a task; 0 or a negative value means none.
        /// </summary>
        public bool HasTask { get { return _taskId > 0; } }
        public bool CanOpenTask { get { return _canOpen; } }
        public TaskPriority Priority { get { return _priority; } }
        public int ExternalStageId { get { return _externalStageId; } }
        public string StageName
        {
            get
            {
                // A null or empty stage name shows the localized OutOfWorkflow text instead.
                return string.IsNullOrEmpty(_stageName) ? Resources.GlobalResources.OutOfWorkflow : _stageName;
            }
        }
        public int PageCount { get { return _pageCount; } }
        public bool HasAttachments { get { return _hasAttachments; } }
        /// <summary>
        /// This is the only writable property, so the index can change after construction.
        /// </summary>
        public int Index
        {
            set { _index = value; }
            get { return _index; }
        }

        public string PriorityIconUrl
        {
            get
            {
                // Only the four named priority levels get an icon. Any other value gives an empty
                // URL, which matches PriorityIconVisible returning false.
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
            get { return (_priority == TaskPriority.Lowest) ||
                         (_priority == TaskPriority.Low)    ||
                         (_priority == TaskPriority.High)   ||
                         (_priority == TaskPriority.Highest); }
        }

        public string OpenIdString
        {
            // Fills the localized OpenTaskFormat with the task id as text.
            get { return string.Format(Resources.GlobalResources.OpenTaskFormat, _taskId.ToString()); }
        }

        public bool HasErrors { get { return _hasErrors; } }
        public int Characters { get { return _characters; } }
        public int UncertainCharacters { get { return _uncertainCharacters; } }
        public int CharactersForVerification { get { return _charactersForVerification; } }

        private int _id;
        private int _index;
        private int _taskId;
        private bool _canOpen;
        private TaskPriority _priority;
        private int _externalStageId;
        private string _stageName;
        private int _pageCount;
        private bool _hasAttachments;
        private bool _hasErrors;
        private int _characters;
        private int _uncertainCharacters;
        private int _charactersForVerification;
    }

    public class DocumentComparer : IComparer<DocumentProperties>
    {
        public DocumentComparer(string sortExpression, bool isAscending)
        {
            _sortExpression = sortExpression;
            _isAscending    = isAscending;
        }

        /// <summary>
        /// Ties on the chosen property fall back to Id in the same direction, so equal values still
        /// sort in a fixed order.
        /// </summary>
        public int Compare(DocumentProperties document1, DocumentProperties document2)
        {
            int comparisonResult = compareOneProperty(document1, document2);
            if (comparisonResult == 0)
                return ((_isAscending) ? 1 : -1)*(document1.Id.CompareTo(document2.Id));

            return comparisonResult;
        }

        /// <summary>
        /// Matches the sort expression with Tools.AreNoCaseEqual against a fixed set of property
        /// names and negates the result for descending order. Booleans order false before true,
        /// StageName uses string.CompareTo after its fallback text is applied, and Priority uses
        /// the enum's underlying order. An unknown name fails Tools.ArgumentAssert and then returns
        /// 0, which leaves Id as the only sort key.
        /// </summary>
        private int compareOneProperty(DocumentProperties document1, DocumentProperties document2)
        {
            int ascendingMultiplier = _isAscending ? 1 : -1;
            if (Tools.AreNoCaseEqual(_sortExpression, "Id"))
                return ascendingMultiplier * (document1.Id.CompareTo(document2.Id));

            if (Tools.AreNoCaseEqual(_sortExpression, "Index"))
                return ascendingMultiplier * (document1.Index.CompareTo(document2.Index));

            if (Tools.AreNoCaseEqual(_sortExpression, "PageCount"))
                return ascendingMultiplier * (document1.PageCount.CompareTo(document2.PageCount));

            if (Tools.AreNoCaseEqual(_sortExpression, "HasAttachments"))
                return ascendingMultiplier * (document1.HasAttachments.CompareTo(document2.HasAttachments));

            if (Tools.AreNoCaseEqual(_sortExpression, "TaskId"))
                return ascendingMultiplier * (document1.TaskId.CompareTo(document2.TaskId));

            if (Tools.AreNoCaseEqual(_sortExpression, "StageName"))
                return ascendingMultiplier * (document1.StageName.CompareTo(document2.StageName));

            if (Tools.AreNoCaseEqual(_sortExpression, "Priority"))
                return ascendingMultiplier * (document1.Priority.CompareTo(document2.Priority));

            if (Tools.AreNoCaseEqual(_sortExpression, "HasErrors"))
                return ascendingMultiplier * (document1.HasErrors.CompareTo(document2.HasErrors));

            if (Tools.AreNoCaseEqual(_sortExpression, "Characters"))
                return ascendingMultiplier * (document1.Characters.CompareTo(document2.Characters));

            if (Tools.AreNoCaseEqual(_sortExpression, "UncertainCharacters"))
                return ascendingMultiplier * (document1.UncertainCharacters.CompareTo(document2.UncertainCharacters));

            if (Tools.AreNoCaseEqual(_sortExpression, "CharactersForVerification"))
                return ascendingMultiplier * (document1.CharactersForVerification.CompareTo(document2.CharactersForVerification));

            Tools.ArgumentAssert(false);
            return 0;
        }

        private string _sortExpression;
        private bool   _isAscending;
    }

    [Serializable()]
    public class RegistrationParameter
    {
        public RegistrationParameter(string name, string value, bool isRequired)
        {
            Name = name;
            Value = value;
            IsRequired = isRequired;
        }

        public string Name { get; set; }
        public string Value { get; set; }
        public bool IsRequired { get; set; }
    }
}
