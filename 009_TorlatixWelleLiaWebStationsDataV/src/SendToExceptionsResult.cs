/*
 * Three outcomes: save changes, don't save changes, or cancel.
 */
namespace Torlatix.WelleLia.WebStations.DataVerification
{
	public enum SendToExceptionsResult
	{
		SaveChanges,
		DoNotSaveChanges,

		Cancel
	}
}
