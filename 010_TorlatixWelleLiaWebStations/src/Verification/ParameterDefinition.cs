/*
 * Holds a parameter's name and whether it is required; both can be changed after construction.
 */
namespace Torlatix.WelleLia.WebStations.Verification
{
	public class ParameterDefinition
	{
		public ParameterDefinition(string name, bool isRequired)
		{
			Name = name;
			IsRequired = isRequired;
		}

		public string Name { get; set; }
		public bool IsRequired { get; set; }
	}
}
