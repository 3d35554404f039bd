using System;
using System.Collections.Generic;
using System.Xml.Linq;

namespace Torlatix.WelleLia.WebStations.Verification {
    /// <summary>
    /// Document checkmarks group's control
    /// </summary>
    public class DocumentCheckmarkGroup : DocumentDataField {
        /// <summary>
        /// Set only in the constructor, which asserts 0 &lt;= min &lt;= max, so the pair is always
        /// a valid range.
        /// </summary>
        private int _minSelectedCount;
        private int _maxSelectedCount;

        /// <summary>
        /// Returns true if group or any of its descendants are unconfirmed
        /// </summary>
        public override bool IsUncertain { get { return base.IsUncertain || this.HasUnconfirmedCheckmarks; } }

        /// <summary>
        /// Returns true if group has any unconfirmed checkmarkss
        /// </summary>
        public bool HasUnconfirmedCheckmarks {
            get {
                // Every descendant of a checkmark group is cast to DocumentCheckmark; any other
                // descendant type throws InvalidCastException here.
                foreach (var descendant in Descendants) {
                    var checkmark = (DocumentCheckmark)descendant;
                    if (checkmark.NeedVerification)
                        return true;
                }
                // A group with no descendants has no unconfirmed checkmarks, so it is uncertain
                // only if the base field is.
                return false;
            }
        }

        /// <summary>
        /// Returns groups's MinSelectedCount value
        /// </summary>
        public int MinSelectedCount { get { return _minSelectedCount; } }

        /// <summary>
        /// Returns groups's MaxSelectedCount value
        /// </summary>
        public int MaxSelectedCount { get { return _maxSelectedCount; } }

        /// <summary>
        /// Constructs instance of DocumentCheckmarkGroup class
        /// </summary>
        /// <param name="id">Field's Id</param>
        /// <param name="name">Field's name</param>
        /// <param name="isVisible">Is this field visible in FieldView</param>
        /// <param name="descendants">Field's descendants fields</param>
        /// <param name="regions">Field's regions</param>
        /// <param name="isVerified">Verified status</param>
        /// <param name="needVerification">Do this field is uncertain</param>
        /// <param name="needDoubleVerification">Do this field may have double floating error</param>
        /// <param name="isMerged">Do this field is FieldValue merged from other</param>
        /// <param name="suggests">Field's suggests</param>
        /// <param name="minSelectedCount">Field's MinSelectedCount</param>
        /// <param name="maxSelectedCount">Field's MaxSelectedCount</param>
        /// <param name="templateField">Field's template, TemplateCheckmarkGroup object</param>
        public DocumentCheckmarkGroup(int id, string name, bool isVisible, IEnumerable<DocumentField> descendants, IEnumerable<FieldRegion> regions, bool isVerified,
            bool needVerification, bool needDoubleVerification, bool isMerged, IEnumerable<string> suggests, int minSelectedCount, int maxSelectedCount,
            TemplateFieldBase templateField)
            : base(id, name, isVisible, descendants, regions, isVerified, needVerification, needDoubleVerification, isMerged, suggests, templateField) {

            // The template checks use this.TemplateField because the base constructor has already
            // stored it.
            Assertions.ArgumentValid(this.TemplateField.Type == TemplateFieldType.CheckmarkGroup);
            Assertions.ArgumentValid(minSelectedCount >= 0);
            Assertions.ArgumentValid(maxSelectedCount >= 0);
            // Equal bounds are allowed, e.g. min = max = 1 demands exactly one selected checkmark.
            Assertions.ArgumentValid(minSelectedCount <= maxSelectedCount);

            _minSelectedCount = minSelectedCount;
            _maxSelectedCount = maxSelectedCount;
        }

        /// <summary>
        /// Returns checkmarks group xml node to save after verification
        /// </summary>
        public override XElement CreateFieldValueElement() {
            // A group saves as a choice value rather than as separate checkmark values.
            return DocumentXmlSaver.CreateChoiceValue(this);
        }
    }
}
