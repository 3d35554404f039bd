namespace Torlatix.WelleLia.WebStations.DataVerification
{
	/// <summary>
	/// Tracks the state of a verification object.
	/// </summary>
	public enum VerificationObjectState
	{
		Initial,
		Confirmed,
		Postponed,
		Corrected,
		Deleted,
		Rejected,
		// Not verified yet: the state of an object as the task XML first gives it.
		None = Initial,
		NotVerified = Initial
	}
}
