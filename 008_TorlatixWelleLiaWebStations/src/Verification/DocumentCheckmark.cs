using System.Collections.Generic;
using System.Xml.Linq;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Checkmark field in document.
	/// </summary>
	public class DocumentCheckmark : DocumentDataField
	{
		/// <summary>
		/// templateField must be a checkmark template field; it is dereferenced here without a null
		/// check.
		/// </summary>
		public DocumentCheckmark( int id, string name, bool isVisible, IEnumerable<FieldRegion> regions,
			bool value, bool isVerified, bool needVerification, bool needDoubleVerification, bool isMerged,
			IEnumerable<string> suggests, TemplateFieldBase templateField )
			: base( id, name, isVisible, regions, isVerified, needVerification, needDoubleVerification, isMerged, suggests, templateField )
		{
			Assertions.ArgumentValid( templateField.Type == TemplateFieldType.Checkmark );
			_value = value;
		}

		/// <summary>
		/// Gets or sets state of field.
		/// </summary>
		/// <value>
		/// <c>true</c> if field is checked; otherwise, <c>false</c>.
		/// </value>
		public bool Value
		{
			get { return _value; }
			set { _value = value; }
		}

		/// <summary>
		/// Creates value element of field xml.
		/// </summary>
		/// <returns>XML element with checkamrk value.</returns>
		public override XElement CreateFieldValueElement()
		{
			return DocumentXmlSaver.CreateBoolValue( this );
		}

		private bool _value;
	}
}
