using System;
using System.Xml.Linq;
using System.Collections.Generic;

namespace Torlatix.WelleLia.WebStations.Verification
{
    /// <summary>
    /// Date Time field in a document
    /// </summary>
    /// <remarks>
    /// <para>Class <b>DocumentDateTimeField</b> contains information about date time field in a document.</para>
    /// <para><b>DocumentDateTimeField</b> contains reference to TemplateDateTimeField containing information 
    /// on the mask the text of field has been recognized in.</para>
    /// </remarks>
    /// <seealso cref="TemplateNumericField"/>
    /// <seealso cref="DocumentDataField"/>
    /// <seealso cref="TemplateDateTimeField"/>
    /// <seealso cref="DocumentField"/> 
    public class DocumentDateTimeField : DocumentTextField
    {
        /// <summary>
        /// Stored as given and may be null; the base constructor already checked text and flags.
        /// </summary>
        private string _typedValue;

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="id">Field identifier</param>
        /// <param name="name">Field name</param>
        /// <param name="isVisible">Flag whether this field is visible to operator</param>
        /// <param name="regions">Collection of regions containing this field</param>
        /// <param name="isVerified">Flag whether field value is verified by operator</param>
        /// <param name="needVerification">Flag whether field value is considered as uncertain</param>
        /// <param name="needDoubleVerification">Whether this field requires double verification or not</param>
        /// <param name="isMerged">It indicated if the field is merged or not</param>
        /// <param name="suggests">Collection of strings suggested for this field</param>
        /// <param name="text">Text of for this field</param>        
        /// <param name="symbolUncertainties">List of flags for symbol uncertainties</param>
        /// <param name="typedValue">Typed value of this field</param>
        /// <param name="textRegions">Collection of regions this field is recognized in</param>
        /// <param name="templateField">Reference to field in document definition</param>
        public DocumentDateTimeField(int id, string name, bool isVisible,
            IEnumerable<FieldRegion> regions, bool isVerified, 
            bool needVerification, bool needDoubleVerification, bool isMerged, IEnumerable<string> suggests,
            bool containsBinaryData, string text,
            IEnumerable<bool> symbolUncertainties, string typedValue, IEnumerable<FieldRegion> textRegions, 
            TemplateFieldBase templateField)
            : base(id, name, isVisible, regions, isVerified, needVerification, needDoubleVerification, isMerged, suggests, 
                containsBinaryData,  text, symbolUncertainties, textRegions, templateField)
        {
            // Stricter than the base check: only date-time template fields are accepted. The base
            // constructor has already run by this point, so its checks come first.
            Assertions.ArgumentValid(templateField.Type == TemplateFieldType.DateTime);
            _typedValue = typedValue;
        }

        /// <summary>
        /// Serialization goes through the date-time writer instead of the plain text one,
        /// presumably so the typed value is included.
        /// </summary>
        public override XElement CreateFieldValueElement()
        {
            return DocumentXmlSaver.CreateDateTimeValue(this);
        }
    }
}
