using System.Collections.Generic;
using System.Linq;

namespace Torlatix.WelleLia.WebStations.Verification {
    /// <summary>
    /// Per-field validation flags fixed at construction; only the text conversions can be replaced
    /// afterwards.
    /// </summary>
    public class TemplateFieldRuleSettings {
        private bool _canBeEmpty;
        private bool _treatErrorsAsWarnings;
        private bool _takesPartInRules;
        private bool _hasServerFormatChecks;
        /// <summary>
        /// Starts as an empty array, not null, so HasTextConversions is false until conversions are
        /// set.
        /// </summary>
        private TextConversionType[] _textConversions = new TextConversionType[0];

        public TemplateFieldRuleSettings(bool canBeEmpty, bool treatErrorsAsWarnings, bool takesPartInRules, bool hasServerFormatChecks) {
            _canBeEmpty = canBeEmpty;
            _treatErrorsAsWarnings = treatErrorsAsWarnings;
            _takesPartInRules = takesPartInRules;
            _hasServerFormatChecks = hasServerFormatChecks;
        }

        /// <summary>
        /// Returns true if field may have empty value
        /// </summary>
        public bool CanBeEmpty { get { return _canBeEmpty; } }

        /// <summary>
        /// Returns true if field rule errors should be treated as warnings
        /// </summary>
        public bool TreatErrorsAsWarnings { get { return _treatErrorsAsWarnings; } }

        /// <summary>
        /// Returns true if this field rules may affect other parent's elements rules
        /// </summary>
        public bool TakesPartInRules { get { return _takesPartInRules; } }

        /// <summary>
        /// Returns true if this field rules are based on Format attribute of text field node
        /// and its value is properly defined server side only
        /// </summary>
        public bool HasServerFormatChecks { get { return _hasServerFormatChecks; } }

        /// <summary>
        /// Indicates that this field must be converted in the same way as in WelleLia desktop
        /// for right validation result
        /// </summary>
        public bool HasTextConversions { get { return _textConversions.Length > 0; } }

        /// <summary>
        /// Returns conversions this text field must apply
        /// </summary>
        public IEnumerable<TextConversionType> TextConversions {
            get { return _textConversions; }
            // Copies the sequence into an array, so later changes to the caller's collection do
            // not show here; a null value throws.
            set { _textConversions = value.ToArray(); }
        }
    }
}
