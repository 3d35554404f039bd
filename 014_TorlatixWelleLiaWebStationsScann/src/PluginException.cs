using System;


namespace Torlatix.WelleLia.WebStations.Scanning
{
	/// <summary>
	/// An exception carrying a scan-plugin message.
	/// </summary>
	public class PluginException : Exception
	{
		public PluginException(string text) : base(text)
		{
		}
	}
}
