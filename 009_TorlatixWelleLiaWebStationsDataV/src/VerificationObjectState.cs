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
		Deleted
	}
}
