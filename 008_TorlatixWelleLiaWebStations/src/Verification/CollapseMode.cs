namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// How a group of the form layout starts (the layout item's CollapseMode attribute).
	/// </summary>
	public enum CollapseMode
	{
		CollapseAlways,
		CollapseIfNoError,
		ExpandAlways,
		ExpandIfHasText,
	}
}
