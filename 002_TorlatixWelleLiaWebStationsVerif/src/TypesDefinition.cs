namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Priority of the task. Task with low priority will be processed only when task with high priority was already processed.
	/// </summary>
	public enum TaskPriority
	{
		/// <summary>
		/// Larger values mean higher priority, so sorting on the integer value orders tasks from
		/// Lowest (-2) to Highest (2); Invalid lies below every real level.
		/// </summary>
		Highest = 2,
		High = 1,
		Normal = 0,
		Low = -1,
		Lowest = -2,
		Invalid = -3
	}

	/// <summary>
	/// Processing stage type code.
	/// </summary>
	public enum ProcessingStageType
	{
		/// <summary>
		/// Stage codes are spaced apart and roughly follow processing order, leaving room for pre-
		/// and post-processing stages next to their main stage, e.g. 490, 500, 510.
		/// </summary>
		Invalid			            = -1,
		Any				            =  0,
		Import			            =  100,
		Rescanning                  =  150,
		Recognition		            = 200,
		Unattended		            = 250,
		Script			            = 260,
		DocumentAssembly            = 300,
		DataVerificationPreProcessing   = 390,
		DataVerification                = 400,
		ManualDataEntry                 = DataVerification,
		DataVerificationPostProcessing  = 410,
		VerificationPreProcessing   = 490,
		Verification                = 500,
		Manual                      = Verification,
		VerificationPostProcessing  = 510,
		DoubleVerificationMerge     = 520,
		BatchIntegrity              = 600,
		ExportConfirmation	        = 700,
		ExportPreProcessing         = 780,
		Export			            = 800,
		Processed		            = 900,
		Exceptions                  = 1000,
		UserDefined		            = 2000,
	}

	/// <summary>
	/// Type of a attachment.
	/// </summary>
	public enum AttachmentType
	{
		None				=  0,
		Document			=  9,
		Page				= 10,
		Batch				= 11,
	}

	/// <summary>
	/// Rotation of a page.
	/// </summary>
	public enum PageRotation
	{
		None				= 0,
		Degree90			= 1,
		Degree180			= 2,
		Degree270			= 3,
	}

	/// <summary>
	/// A filter type for batches requesting.
	/// </summary>
	public enum BatchFilterType
	{
		None				= 0,
		StageType			= 1,
		Name				= 2,
		BatchTypeName		= 3,
		BatchId				= 4,
		DocumentId			= 5,
		AllExceptProcessed	= 6,
        CreationDate        = 7
	}

	/// <summary>
	/// Status of a task.
	/// </summary>
	public enum TaskStatus
	{
		BeingCreated		= 0,
		AwaitsProcessing	= 1,
		BeingProcessed		= 2,
		ProcessingComplete	= 3,
		Postponed			= 4
	}

	/// <summary>
	/// The user's role permissions.
	/// </summary>
	[System.Flags]
	public enum RolePermissions
	{
		None						= 0,
		IsHidden					= 1,
		IsDisabled					= 2,
		AccessToOwnBatchesOnly		= 16,
		BatchListBrowsing			= 256,
		OpenBatches					= BatchListBrowsing,
		BatchCreation				= 512, 
		BatchModification			= 1024, 
		DocumentLayoutModification	= 2048, 
		DocumentDataModification	= 4096, 
		TaskCreation				= 65536,
		TaskPostponement			= 131072,
		TaskQueueBrowsing			= 262144,
		ExploreQueues				= TaskQueueBrowsing,
		TaskOwnershipChange			= 524288,
		RoutingIgnoring				= 1048576,
		PriorityChange				= 2097152,
	}

	/// <summary>
	/// Column in a list of tasks.
	/// </summary>
	public enum TaskListColumn
	{
		Id				= 0,
		Priority		= 1,
		Comment			= 2,
		Time			= 3,
		BatchId			= 4,
		Queue			= 5,
		UserId			= 6,
        BatchName       = 7,
        ModificationTime = 8
	}
}
