namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Processing state bits of a document (Document2.Flags on the application server).
	/// </summary>
	public static class DocumentFlags
	{
		public const int TDF_RECOGNIZED = 0x01;
		public const int TDF_VERIFIED = 0x02;
		public const int TDF_EXPORTED = 0x04;
	}
}
