/*
 * Currency-typed variant of DocumentTextField: the constructor passes all recognition data to the
 * base, requires a Currency template field and keeps the typed value, and the value's XML element
 * is built by DocumentXmlSaver's currency writer.
 */
using System;
using System.Xml.Linq;
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class DocumentCurrencyField : DocumentTextField
    {
        private string _typedValue;

        public DocumentCurrencyField(int id, string name, bool isVisible, 
            IEnumerable<FieldRegion> regions, bool isVerified, 
            bool needVerification, bool needDoubleVerification, bool isMerged, IEnumerable<string> suggests,
            bool containsBinaryData, string text,
            IEnumerable<bool> symbolUncertainties, string typedValue, IEnumerable<FieldRegion> textRegions,
            TemplateFieldBase templateField)
            : base(id, name, isVisible, regions, isVerified, needVerification, needDoubleVerification, isMerged,
                suggests, containsBinaryData, text, symbolUncertainties, textRegions, templateField)
        {
            // Any template field type other than Currency fails this check, even though the base
            // class also accepts other types.
            Assertions.ArgumentValid( templateField.Type == TemplateFieldType.Currency );
            _typedValue = typedValue;
        }

        public override XElement CreateFieldValueElement()
        {
            // Overrides the base text writer so the saved value goes through the currency-specific
            // path.
            return DocumentXmlSaver.CreateCurrencyValue(this);
        }
    }
}
