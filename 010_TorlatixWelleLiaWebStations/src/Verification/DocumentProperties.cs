/*
 * A read-only map from property names to values, filled by the XML parser. GetValue returns null
 * for a name that is absent rather than throwing.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
	using System.Collections.Generic;

	public class DocumentProperties {
		private Dictionary<string, string> _properties = new Dictionary<string, string>();

		public DocumentProperties(DocumentXmlParser parser) {
			_properties = parser.CreateProperties();
		}

		public IEnumerable<string> Names { get { return _properties.Keys; } }

		public string GetValue(string name) {
			string value;
			if (_properties.TryGetValue(name, out value))
				return value;

			return null;
		}
	}
}
