namespace Torlatix.WelleLia.WebStations.Verification
{
	using System;
	using System.Web;
	
	/// <summary>
	/// Contains batch properties.
	/// </summary>
	[Serializable]
	public class BatchProperties
	{
		/// <summary>
		/// All fields are set only in the constructor. The class exposes them through read-only
		/// properties.
		/// </summary>
		private int _id;
		private string _name;
		private int _batchTypeId;
		private string _batchTypeName;
		private DateTime _creationTime;
		private TaskPriority _priority;
		private int _externalStageId;
		private int _stageType;
		private string _stageName;
		private int _documentCount;
		private int _pageCount;
		private bool _hasAttachments;

		/// <summary>
		/// Initializes a new instance of the <see cref="BatchProperties"/> class.
		/// </summary>
		/// <param name="id">The identifier.</param>
		/// <param name="name">The name.</param>
		/// <param name="batchTypeId">The batchTypeName identifier.</param>
		/// <param name="batchTypeName">The batchTypeName name.</param>
		/// <param name="creationTime">The creation time.</param>
		/// <param name="priority">The priority.</param>
		/// <param name="externalStageId">The external stage identifier.</param>
		/// <param name="stageType">The stage type.</param>
		/// <param name="stageName">The stage name.</param>
		/// <param name="documentCount">The document count.</param>
		/// <param name="pageCount">The page count.</param>
		/// <param name="hasAttachments">if set to <c>true</c> the batch has attachments.</param>
		public BatchProperties(int id, string name, int batchTypeId, string batchTypeName, DateTime creationTime, TaskPriority priority, int externalStageId, int stageType, string stageName, int documentCount, int pageCount, bool hasAttachments)
		{
			_id = id;
			_name = name;
			_batchTypeId = batchTypeId;
			_batchTypeName = batchTypeName;
			_creationTime = creationTime;
			_priority = priority;
			_externalStageId = externalStageId;
			_stageType = stageType;
			_stageName = stageName;
			_documentCount = documentCount;
			_pageCount = pageCount;
			_hasAttachments = hasAttachments;
		}

		/// <summary>
		/// Gets the identifier.
		/// </summary>
		/// <value>The identifier.</value>
		public int Id
		{
			get
			{
				return _id;
			}
		}

		/// <summary>
		/// Gets the name.
		/// </summary>
		/// <value>The name.</value>
		public string Name
		{
			get
			{
				return _name;
			}
		}

		/// <summary>
		/// Gets the batchTypeName identifier.
		/// </summary>
		/// <value>The batchTypeName identifier.</value>
		public int BatchTypeId
		{
			get
			{
				return _batchTypeId;
			}
		}

		/// <summary>
		/// Gets the batchTypeName name.
		/// </summary>
		/// <value>The batchTypeName name.</value>
		public string BatchTypeName
		{
			get
			{
				return _batchTypeName;
			}
		}

		/// <summary>
		/// Gets the creation time.
		/// </summary>
		/// <value>The creation time.</value>
		public DateTime CreationTime
		{
			get
			{
				return _creationTime;
			}
		}

		/// <summary>
		/// Gets the creation time as formatted string.
		/// </summary>
		/// <value>The creation time as formatted string.</value>
		public string CreationTimeString
		{
			get
			{
				// Both parts follow the current thread culture. The date and time are joined by a
				// single space.
				return _creationTime.ToShortDateString() + " " + _creationTime.ToShortTimeString();
			}
		}

		/// <summary>
		/// Gets the priority.
		/// </summary>
		/// <value>The priority.</value>
		public TaskPriority Priority
		{
			get
			{
				return _priority;
			}
		}

		/// <summary>
		/// Gets the external stage identifier.
		/// </summary>
		/// <value>The external stage identifier.</value>
		public int ExternalStageId
		{
			get
			{
				return _externalStageId;
			}
		}

		/// <summary>
		/// Gets the stage type.
		/// </summary>
		/// <value>The stage type.</value>
		public int StageType
		{
			get
			{
				return _stageType;
			}
		}

		/// <summary>
		/// Gets the stage name.
		/// </summary>
		/// <value>The stage name.</value>
		public string StageName
		{
			get
			{
				// A null or empty stage name is shown as the localized out-of-workflow text, so
				// this property never returns an empty name.
				if (string.IsNullOrEmpty(_stageName))
				{
					return Resources.GlobalResources.OutOfWorkflow;
				}

				return _stageName;
			}
		}

		/// <summary>
		/// Gets the document count.
		/// </summary>
		/// <value>The document count.</value>
		public int DocumentCount
		{
			get
			{
				return _documentCount;
			}
		}

		/// <summary>
		/// Gets the page count.
		/// </summary>
		/// <value>The page count.</value>
		public int PageCount
		{
			get
			{
				return _pageCount;
			}
		}

		/// <summary>
		/// Gets a value indicating whether [has attachments].
		/// </summary>
		/// <value><c>true</c> if [has attachments]; otherwise, <c>false</c>.</value>
		public bool HasAttachments
		{
			get
			{
				return _hasAttachments;
			}
		}

		/// <summary>
		/// Gets the URL for image of attachments.
		/// </summary>
		/// <value>The batch URL for image of attachments.</value>
		public string HasAttachmentsImageUrl
		{
			get
			{
				// Only the image path is chosen here. The flag itself is exposed separately by
				// HasAttachments.
				if (_hasAttachments)
				{
					return Resources.NonLocalizedResources.HasAttachmentsImagePath;
				}

				return Resources.NonLocalizedResources.NoAttachmentsImagePath;
			}
		}

		/// <summary>
		/// Gets the batchTypeName.
		/// </summary>
		/// <value>The batchTypeName.</value>
		public string BatchType
		{
			// This returns the same value as BatchTypeName.
			get
			{
				return _batchTypeName;
			}
		}

		/// <summary>
		/// Gets the document count and page count as formatted string.
		/// </summary>
		/// <value>The document count and page count as formatted string.</value>
		public string DocPage
		{
			get
			{
				// DocPageFormat receives the document count as argument 0 and the page count as
				// argument 1.
				return string.Format(Resources.GlobalResources.DocPageFormat, _documentCount, _pageCount);
			}
		}

		/// <summary>
		/// Gets URL for the priority icon.
		/// </summary>
		/// <value>The URL for the priority icon.</value>
		public string PriorityIconUrl
		{
			get
			{
				// Normal, and any value not listed, has no icon and yields an empty URL.
				// PriorityIconVisible must list the same four values so that an icon is never
				// shown with an empty URL.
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

		/// <summary>
		/// Gets a value indicating whether [priority icon visible].
		/// </summary>
		/// <value><c>true</c> if [priority icon visible]; otherwise, <c>false</c>.</value>
		public bool PriorityIconVisible
		{
			get
			{
				// Keep this list in step with the cases in PriorityIconUrl.
				return _priority == TaskPriority.Lowest || _priority == TaskPriority.Low || _priority == TaskPriority.High || _priority == TaskPriority.Highest;
			}
		}
	}
}
