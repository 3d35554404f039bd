/*
 * Read-only rule settings for template fields, and a document template built from checked
 * arguments. The template constructor copies the sections, links each one back to the template,
 * and marks the template as an invoice when any section is one. Localization strings are loaded
 * afterwards through SetLocalization, which replaces the whole key-to-text map each time it is
 * called.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.Verification
{
    /// <summary>
    /// Rule flags fixed when the object is built, plus a list of text conversions that can be
    /// replaced.
    /// </summary>
    public class TemplateFieldRuleSettings
    {
        bool _canBeEmpty, _treatErrorsAsWarnings, _takesPartInRules, _hasServerFormatChecks;
        /// <summary>
        /// Starts empty, so TextConversions and HasTextConversions work before any value is set.
        /// </summary>
        TextConversionType[] _textConversions = new TextConversionType[] { };
        
        public TemplateFieldRuleSettings(bool canBeEmpty, bool treatErrorsAsWarnings, bool takesPartInRules, bool hasServerFormatChecks)
        {
            _canBeEmpty = canBeEmpty;
            _treatErrorsAsWarnings = treatErrorsAsWarnings;
            _takesPartInRules = takesPartInRules;
            _hasServerFormatChecks = hasServerFormatChecks;
        }

        public bool CanBeEmpty
        {
            get { return _canBeEmpty; }
        }
        public bool TreatErrorsAsWarnings
        {
            get { return _treatErrorsAsWarnings; }
        }
        public bool TakesPartInRules
        {
            get { return _takesPartInRules; }
        }
        public bool HasServerFormatChecks
        {
            get { return _hasServerFormatChecks; }
        }
        public bool HasTextConversions
        {
            get { return (_textConversions.Length > 0); }
        }
        public IEnumerable<TextConversionType> TextConversions
        {
            get { return _textConversions; }
            // ToArray takes a snapshot of the given sequence; a null value throws
            // ArgumentNullException, so the field never becomes null.
            set { _textConversions = value.ToArray(); }
        }
    }

	/// <summary>
	/// Document template
	/// </summary>
	public class DocumentTemplate
	{
		private int _id;
        private int _version;
		private string _name;
		private int _minAnnexCount;
		private int _maxAnnexCount;
		private TemplateSection[] _sections;
        public readonly ControlFontDesc ControlFont;
        public readonly ControlFontDesc StaticFont;
        /// <summary>
        /// Both default to 0 when they are not passed to the constructor.
        /// </summary>
        public readonly int IdForDBCaches, VersionForDBCaches;

        public int Id
		{
			get { return _id; }
		}

        public int Version
        {
            get { return _version; }
        }

		public string Name
		{
			get { return _name; }
		}

		public int MinAnnexCount
		{
			get { return _minAnnexCount; }
		}

		public int MaxAnnexCount
		{
			get { return _maxAnnexCount; }
		}

		public IEnumerable<TemplateSection> Sections
		{
			get { return _sections; }
		}

        bool isInvoice;
        public bool IsInvoice
        {
            get { return isInvoice; }
        }

        public System.Xml.Linq.XDocument FormLayoutXml { get; set; }
        public System.Xml.Linq.XDocument InvoiceSettings { get; set; }

        Dictionary<string, string> localization = new Dictionary<string, string>();

        public DocumentTemplate(int id, int version, string name, int minAnnexCount, int maxAnnexCount, IEnumerable<TemplateSection> sections, ControlFontDesc controlFont, ControlFontDesc staticFont, int idForDBCaches = 0, int versionForDBCaches = 0)
		{
			Assertions.ArgumentValid(id >= 0);
			_id = id;
            Assertions.ArgumentValid(version >= 0);
            _version = version;
            Assertions.ArgumentValid(!string.IsNullOrEmpty(name));
			_name = name;
			Assertions.ArgumentNotNull(sections != null);
			// The sections are copied to an array, so later changes to the caller's sequence are
			// not seen.
			_sections = sections.ToArray();
			// Equal bounds are allowed; for example, 2 and 2 fix the annex count at two.
			Assertions.ArgumentValid(minAnnexCount <= maxAnnexCount);
			_minAnnexCount = minAnnexCount;
			_maxAnnexCount = maxAnnexCount;

            isInvoice = false;
            // Each section gets a back-link to this template, and one invoice section is enough to
            // make the whole template an invoice.
            foreach (TemplateSection sec in this.Sections)
            {
                sec.DocumentTemplate = this;
                if (sec.IsInvoice)
                    isInvoice = true;
            }

            FormLayoutXml = null;
            InvoiceSettings = null;

            ControlFont = controlFont;
            StaticFont = staticFont;
            IdForDBCaches = idForDBCaches;
            VersionForDBCaches = versionForDBCaches;
		}

        public void SetLocalization(System.Xml.Linq.XDocument xml)
        {
            // Clearing first makes each call replace the map, and a root not named Localization
            // leaves the map empty.
            localization.Clear();
            System.Xml.Linq.XElement root = xml.Root;
            // Only the local name is compared, so the root's namespace does not matter; a null xml
            // or a document without a root throws NullReferenceException.
            if (root.Name.LocalName == "Localization")
            {
                foreach (var el in root.SafeChildren())
                {
                    if (el.Name.LocalName == "String")
                    {
                        // A missing Key or LocalizedValue attribute becomes an empty string. A
                        // repeated key makes Dictionary.Add throw ArgumentException, and the
                        // entries added before it stay in the map.
                        localization.Add(el.SafeKeyValue("Key"), el.SafeKeyValue("LocalizedValue"));
                    }
                }
            }
        }

        /// <summary>
        /// Returns the live dictionary, so changes made by callers affect this template.
        /// </summary>
        public System.Collections.Generic.Dictionary<string, string> Localization
        {
            get { return localization; }
        }
	}
}
