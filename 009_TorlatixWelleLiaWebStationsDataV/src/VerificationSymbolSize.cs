namespace Torlatix.WelleLia.WebStations.DataVerification
{
	/// The enum represents width of the small scalable image viewer of the current symbol
	public enum VerificationSymbolSize
	{
		TheSmallest,
		Smaller,
		Normal,
		Larger,
		TheLargest
	}
}
