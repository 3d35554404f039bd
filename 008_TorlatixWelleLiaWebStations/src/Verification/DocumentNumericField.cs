/*
 * Text field whose template is of Numeric type. It also keeps the typed value given at
 * construction, and it writes its value to XML through the numeric form of DocumentXmlSaver.
 */
using System.Collections.Generic;
using System.Xml.Linq;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class DocumentNumericField : DocumentTextField
	{
		public DocumentNumericField(
			int id, string name, bool isVisible, IEnumerable<FieldRegion> region,
			bool isVerified, bool needVerification, bool needDoubleVerification, bool isMerged,
			IEnumerable<string> suggests, bool containsBinaryData, string text, IEnumerable<bool> symbolUncertainties,
			string typedValue, IEnumerable<FieldRegion> textRegions, TemplateFieldBase templateField)
			: base(id, name, isVisible, region, isVerified, needVerification, needDoubleVerification, 
			isMerged, suggests, containsBinaryData, text, symbolUncertainties, textRegions, templateField)
		{
			// The check runs after the base constructor, so the field is already built when a
			// template of another type is rejected.
			Assertions.ArgumentValid(TemplateField.Type == TemplateFieldType.Numeric);
			_typedValue = typedValue;
		}

		private string _typedValue;

		public override XElement CreateFieldValueElement()
		{
			return DocumentXmlSaver.CreateNumericValue(this);
		}
	}
}
