/*
 * Exposes the current user's role permissions as static yes/no checks and gives access to the
 * recent comments store. Each check masks GeneralInformation.CurrentPermissions with one
 * RolePermissions flag and is true when that bit is set, so a user holding several flags passes
 * several checks.
 */
using Torlatix.WelleLia.WebStations.TaskView;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public partial class App
	{
		public static bool CanModifyBatch
		{
			get
			{
				return (GeneralInformation.CurrentPermissions & RolePermissions.BatchModification) != 0;
			}
		}

		public static bool CanModifyDocumentLayout
		{
			get
			{
				return (GeneralInformation.CurrentPermissions & RolePermissions.DocumentLayoutModification) != 0;
			}
		}

		public static bool CanModifyDocumentData
		{
			get
			{
				return (GeneralInformation.CurrentPermissions & RolePermissions.DocumentDataModification) != 0;
			}
		}

		public static bool CanCreateTasks
		{
			get
			{
				return (GeneralInformation.CurrentPermissions & RolePermissions.TaskCreation) != 0;
			}
		}

		public static bool CanPostponeTasks
		{
			get
			{
				return (GeneralInformation.CurrentPermissions & RolePermissions.TaskPostponement) != 0;
			}
		}

		public static bool CanIgnoreRouting
		{
			get
			{
				return (GeneralInformation.CurrentPermissions & RolePermissions.RoutingIgnoring) != 0;
			}
		}

		public static bool CanChangePriority
		{
			get
			{
				return (GeneralInformation.CurrentPermissions & RolePermissions.PriorityChange) != 0;
			}
		}

		public static bool CanCreateBatch
		{
			get
			{
				return (GeneralInformation.CurrentPermissions & RolePermissions.BatchCreation) != 0;
			}
		}

		public static RecentComments RecentComments
		{
			get
			{
				// Null until applicationStarted creates it, which happens only after a user token
				// has been found.
				return currentApplication._recentComments;
			}
		}
	}
}
