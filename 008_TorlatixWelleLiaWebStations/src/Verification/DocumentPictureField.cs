/*
 * A data field whose template must be a picture field. It carries no suggestions and hands the
 * building of its XML value element to the document saver.
 */
using System.Collections.Generic;
using System.Xml.Linq;

namespace Torlatix.WelleLia.WebStations.Verification {
	public class DocumentPictureField : DocumentDataField {
		public DocumentPictureField(int id, string name, bool isVisible, IEnumerable<FieldRegion> regions,
		bool isVerified, bool needVerification, bool needDoubleVerification, bool isMerged, TemplateFieldBase templateField) :
			base(id, name, isVisible, regions, isVerified, needVerification, needDoubleVerification, isMerged,
		new string[] { }, templateField) {
			// This check runs after the base constructor, against the template the base stored.
			Assertions.ArgumentValid(TemplateField.Type == TemplateFieldType.Picture);
		}

		public override XElement CreateFieldValueElement() {
			return DocumentXmlSaver.CreatePictureValue(this);
		}
	}
}
