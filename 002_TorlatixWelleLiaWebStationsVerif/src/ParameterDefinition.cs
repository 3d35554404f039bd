using System;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// A registration parameter that a batch type defines: its name and whether it is required.
	/// Kept in the page's view state, so it is serializable.
	/// </summary>
	[Serializable]
	public class ParameterDefinition
	{
		public ParameterDefinition(string name, bool isRequired)
		{
			Name = name;
			IsRequired = isRequired;
		}

		public string Name { get; private set; }
		public bool IsRequired { get; private set; }
	}

	/// <summary>
	/// Bits of Document2.Flags.
	/// </summary>
	[Flags]
	public enum DocumentFlag
	{
		DF_Recognized = 1,
		DF_Verified = 2,
		DF_Exported = 4,
	}
}
