namespace Torlatix.WelleLia.WebStations.Verification
{
	using System;

	/// <summary>
	/// Provides tools for logging verification station messages.
	/// </summary>
	public static class ApplicationLogger
	{
		/// <summary>
		/// Message logging method.
		/// </summary>
		/// <param name="error">Exception to log.</param>
		public static void WriteExceptionToLog(Exception error)
		{
		}
	}
}
