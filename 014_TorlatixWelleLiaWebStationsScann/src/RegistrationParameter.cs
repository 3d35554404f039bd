/*
 * Stores one named parameter with a default value, a list of values and three flags: required,
 * read-only and selected. The flags start false and the strings start empty unless the constructor
 * or a setter changes them.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Documents;
using System.Windows.Ink;
using System.Windows.Media.Animation;
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Scanning
{
    public class RegistrationParameter
    {
        private bool readOnly = false;
        private bool required = false;
        private bool selected = false;
        private string name = "";
        private string defValue = "";

        /// <summary>
        /// Public mutable list, so callers add values directly; it starts empty.
        /// </summary>
        public List<string> ValueList = new List<string>();

        /// <summary>
        /// Only the name and required flag are set here; read-only, selected and the default value
        /// keep their initial values.
        /// </summary>
        public RegistrationParameter(string _name, bool _required)
        {
            name = _name;
            required = _required;
        }

        /// <summary>
        /// Setters pass values straight to the fields with no validation, so null is accepted.
        /// </summary>
        public string Name
        {
            get { return name; }
            set { name = value; }
        }

        public string DefValue
        {
            get { return defValue; }
            set { defValue = value; }
        }

        public bool Required
        {
            get { return required; }
            set { required = value; }
        }

        public bool ReadOnly
        {
            get { return readOnly; }
            set { readOnly = value; }
        }

        public bool Selected
        {
            get { return selected; }
            set { selected = value; }
        }
    }
}
