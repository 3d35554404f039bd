/*
 * Holds one named string value and a flag for whether it is required. The constructor sets all
 * three properties, and they remain settable afterwards.
 */
namespace Torlatix.WelleLia.WebStations.Verification
{
    public class RegistrationParameter
    {
        public RegistrationParameter(string name,string value,bool isRequired)
        {
            Name = name;
            Value = value;
            IsRequired = isRequired;
        }

        public string Name
        {
            get; set;
        }
        
        public string Value
        {
            get; set;
        }

        public bool IsRequired
        {
            get; set;
        }
    }
}
