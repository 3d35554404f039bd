using System;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
	/// The enum represents flags of symbol
	[Flags]
	public enum SymbolProperties
	{
		None = 0,
		Uncertain = 1
	}
}
