/*
 * A numeric document field: a text field whose template field must be numeric and which also keeps
 * a typed value. Its XML value element is built by the saver's numeric-value routine.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
	using System.Collections.Generic;
	using System.Xml.Linq;

	public class DocumentNumericField : DocumentTextField {
		private string _typedValue;

		public DocumentNumericField(int id, string name, bool isVisible,
			IEnumerable<FieldRegion> region, bool isVerified, bool needVerification
			, bool needDoubleVerification, bool isMerged, IEnumerable<string> suggests
			, bool containsBinaryData, string text
			, IEnumerable<bool> symbolUncertainties, string typedValue
			, IEnumerable<FieldRegion> textRegions, TemplateFieldBase templateField)
			: base(id, name, isVisible, region, isVerified, needVerification
			, needDoubleVerification, isMerged, suggests, containsBinaryData, text
			, symbolUncertainties, textRegions, templateField) {
			// TemplateField is read after the base constructor has stored it, so this asserts the
			// type of the template passed in.
			Assertions.ArgumentValid(TemplateField.Type == TemplateFieldType.Numeric);
			
			_typedValue = typedValue;
		}

		public override XElement CreateFieldValueElement() {
			return DocumentXmlSaver.CreateNumericValue(this);
		}
	}
}
