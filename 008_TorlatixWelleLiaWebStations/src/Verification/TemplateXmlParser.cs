/*
 * Builds an in-memory model of a document template from its XML: the template name, cache id and
 * version, annex count limits, a font description, and a tree of sections, groups, tables,
 * checkmark groups and typed fields with their database check rules. The constructor locates the
 * template root once, and every public method reads from that root. CreateTemplateSections walks
 * the top-level section elements, and createFieldsForElement recurses through nested field
 * elements, dispatching on each element's type attribute. Leaf fields are dispatched again on the
 * type of their TemplateValueBase child. Unknown types and missing required children are passed to
 * Assertions.ArgumentValid(false).
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.Verification
{
    /// <summary>
    /// Keeps only the document and its root element, so every call re-reads the XML and builds new
    /// objects rather than returning cached ones.
    /// </summary>
    public class TemplateXmlParser
    {
        XDocument _templateXml;
        /// <summary>
        /// Template root element found by the constructor; every getter and builder below starts
        /// its lookups here.
        /// </summary>
        XElement _rootElement;

        /// <summary>
        /// The document and its template root are both checked through Assertions, so the getters
        /// can use _rootElement without their own null checks.
        /// </summary>
        public TemplateXmlParser(XDocument templateXml)
        {
            Assertions.ArgumentNotNull(templateXml != null);

            _templateXml = templateXml;
            // XDocument.Element only looks at the document's root element, so the template node
            // must be the root itself and must carry the DocumentTemplateNamespace; a matching
            // node nested deeper, or one in another namespace, yields null here.
            _rootElement = _templateXml.Element(XElementExtensions.DocumentTemplateNamespace + Resources.DocumentXmlSchema.DocumentTemplateNode);

            Assertions.ArgumentNotNull(_rootElement != null);
        }

        public string GetTemplateName()
        {
            // Read with the non-Safe KeyValue reader, unlike the optional attributes, because the
            // name attribute is required on the root.
            return _rootElement.KeyValue(Resources.DocumentXmlSchema.NameKey);
        }

        public int GetIdForDBCaches()
        {
            // The attribute names for the cache id and version are given as literal strings here,
            // not through Resources.DocumentXmlSchema.
            return _rootElement.SafeKeyIntValue("TemplateIdForDBCaches");
        }
        
        public int GetVersionForDBCaches()
        {
            return _rootElement.SafeKeyIntValue("TemplateVersionForDBCaches");
        }
        
        public int GetMinAnnexCount()
        {
            // Each call looks up the annex child of the root again, then reads the minimum count
            // attribute from it; the maximum below follows the same path.
            return _rootElement
                .TemplateChild(Resources.DocumentXmlSchema.AnnexNode)
                .SafeKeyIntValue(Resources.DocumentXmlSchema.MinAnnexCountKey);
        }

        public int GetMaxAnnexCount()
        {
            return _rootElement
                .TemplateChild(Resources.DocumentXmlSchema.AnnexNode)
                .SafeKeyIntValue(Resources.DocumentXmlSchema.MaxAnnexCountKey);
        }

        public IEnumerable<TemplateSection> CreateTemplateSections()
        {
            // Select is deferred, so sections are only built when the result is enumerated, and
            // each new enumeration builds a fresh set of TemplateSection objects from the XML.
            return _rootElement
                .SafeTemplateChildren(Resources.DocumentXmlSchema.SectionNode)
                .Select((sectionElement) => createSectionForElement(sectionElement));
        }

        public ControlFontDesc CreateTemplateFont(bool forStatic)
        {
            // The root element is passed along with a fixed true and the caller's forStatic flag;
            // ControlFontDesc decides how these are read.
            return new ControlFontDesc(_rootElement, true, forStatic);
        }

        TemplateSection createSectionForElement(XElement sectionElement)
        {
            // make sure there was no error in XML transform
            string elementType = sectionElement.KeyValue(Resources.DocumentXmlSchema.TypeKey);
            Assertions.ArgumentValid(elementType.NoCaseEquals(Resources.DocumentXmlSchema.SectionValue));

            // Top-level sections get their LocalizationKey through this initializer, while
            // sections nested as fields get theirs in createFieldsForElement after
            // createGroupForElement returns.
            return new TemplateSection(sectionElement.KeyIntValue(Resources.DocumentXmlSchema.IdKey),
                sectionElement.KeyValue(Resources.DocumentXmlSchema.NameKey),
                sectionElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.IsRepetetiveKey),
                sectionElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.IsInvoiceKey),
                createFieldsForElement(sectionElement),
                createRulesForGroup(sectionElement)) { LocalizationKey = sectionElement.SafeKeyValue(Resources.DocumentXmlSchema.LocalizationKey) };
        }

        /// <summary>
        /// Builds one DatabaseCheckRule per check-rule child of the given element, in document
        /// order; an element with no such children gives an empty list.
        /// </summary>
        IEnumerable<DatabaseCheckRule> createRulesForGroup(XElement parentElement)
        {
            List<DatabaseCheckRule> result = new List<DatabaseCheckRule>();

            foreach (var ruleElement in parentElement.SafeTemplateChildren(Resources.DocumentXmlSchema.DatabaseCheckRuleNode))
            {
                string ruleName = ruleElement.SafeKeyValue(Resources.DocumentXmlSchema.RuleNameKey);
                string dataSourceName = ruleElement.SafeKeyValue(Resources.DocumentXmlSchema.DataSourceNameKey);
                bool hasPrimary = false;

                // The out argument is filled while createFieldsForRule runs as part of argument
                // evaluation, before the constructor call, so hasPrimary already holds that rule's
                // value when the next line reads it.
                result.Add(new DatabaseCheckRule(ruleName, dataSourceName, createFieldsForRule(ruleElement, out hasPrimary)));
                // Last() is the rule added on the line above, so the flag lands on the rule it was
                // computed for.
                result.Last().HasPrimary = hasPrimary;
            }

            return result;
        }

        /// <summary>
        /// Returns primary fields first, then ordinary fields, each group in document order. For
        /// example, two primary elements and one ordinary element give a list of three with the
        /// primaries at indices 0 and 1, and hasPrimary true; with no primary elements hasPrimary
        /// stays false.
        /// </summary>
        IEnumerable<DatabaseCheckRuleField> createFieldsForRule(XElement parentElement, out bool hasPrimary)
        {
            List<DatabaseCheckRuleField> result = new List<DatabaseCheckRuleField>();
          
            hasPrimary = false;

            foreach (var fieldElement in parentElement.SafeTemplateChildren(Resources.DocumentXmlSchema.DatabaseCheckRulePrimaryFieldNode))
            {
                string databaseAlias = fieldElement.KeyValue(Resources.DocumentXmlSchema.DatabaseAliasKey);
                string documentDefinitionField = fieldElement.KeyValue(Resources.DocumentXmlSchema.DocumentDefinitionFieldKey);

                result.Add(new DatabaseCheckRuleField(databaseAlias, documentDefinitionField));
                hasPrimary = true;
            }

            foreach (var fieldElement in parentElement.SafeTemplateChildren(Resources.DocumentXmlSchema.DatabaseCheckRuleFieldNode))
            {
                string databaseAlias = fieldElement.KeyValue(Resources.DocumentXmlSchema.DatabaseAliasKey);
                string documentDefinitionField = fieldElement.KeyValue(Resources.DocumentXmlSchema.DocumentDefinitionFieldKey);

                result.Add(new DatabaseCheckRuleField(databaseAlias, documentDefinitionField));
            }

            return result;
        }

        /// <summary>
        /// Recurses through the tree: section, table and group elements go to
        /// createGroupForElement, which calls back into this method for their own children, so
        /// nesting depth follows the XML.
        /// </summary>
        IEnumerable<TemplateFieldBase> createFieldsForElement(XElement parentElement)
        {
            List<TemplateFieldBase> result = new List<TemplateFieldBase>();

            foreach (var fieldElement in parentElement.SafeTemplateChildren(Resources.DocumentXmlSchema.FieldNode))
            {
                var elementType = fieldElement.KeyValue(Resources.DocumentXmlSchema.TypeKey);

                // The type attribute is compared through NoCaseEquals against the schema values;
                // any type not matched here is treated as a leaf field and goes to
                // createFieldForElement.
                if (elementType.NoCaseEquals(Resources.DocumentXmlSchema.SectionValue))
                    result.Add(createGroupForElement(fieldElement, TemplateFieldType.Section));
                else if (elementType.NoCaseEquals(Resources.DocumentXmlSchema.TableValue))
                    result.Add(createGroupForElement(fieldElement, TemplateFieldType.Table));
                else if (elementType.NoCaseEquals(Resources.DocumentXmlSchema.GroupValue))
                    result.Add(createGroupForElement(fieldElement, TemplateFieldType.Group));
                else if (elementType.NoCaseEquals(Resources.DocumentXmlSchema.CheckmarkGroupValue))
                    result.Add(createCheckmarkGroup(fieldElement));
                else
                    result.Add(createFieldForElement(fieldElement));

                // Every branch above adds exactly one entry, so Last() is the element just built;
                // this is where nested sections, groups, tables, checkmark groups and leaf fields
                // receive their LocalizationKey.
                result.Last().LocalizationKey = fieldElement.SafeKeyValue(Resources.DocumentXmlSchema.LocalizationKey);
            }

            return result;
        }

        /// <summary>
        /// Reads the attributes shared by section, table and group elements, builds their child
        /// fields recursively, then constructs the object that matches groupType.
        /// </summary>
        TemplateFieldBase createGroupForElement(XElement groupElement, TemplateFieldType groupType)
        {
            int groupId = groupElement.KeyIntValue(Resources.DocumentXmlSchema.IdKey);
            string groupName = groupElement.KeyValue(Resources.DocumentXmlSchema.NameKey);
            string groupCaption = groupElement.SafeKeyValue(Resources.DocumentXmlSchema.CaptionKey);
            bool isRepetitive = groupElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.IsRepetetiveKey);
            bool isShowAsTable = groupElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.ShowAsTableKey);
            bool isInvoice = groupElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.IsInvoiceKey);
            bool isReadOnly = groupElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.IsReadOnlyKey);
            int maxRegionsCount = groupElement.SafeKeyIntValue(Resources.DocumentXmlSchema.MaxRegionsKey);
            // The explicit true passed here is used in place of false when IsVisible is not read
            // from the element, so groups count as visible unless the attribute says otherwise.
            bool isVisible = groupElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.IsVisibleKey, true);

            IEnumerable<TemplateFieldBase> fields = createFieldsForElement(groupElement);
            // Section and Group also receive the check rules found among their own children; Table
            // is built without rules.
            switch (groupType)
            {
                case TemplateFieldType.Section:
                    return new TemplateSection(groupId, groupName, isRepetitive, isInvoice, fields, createRulesForGroup(groupElement));
                case TemplateFieldType.Table:
                    return new TemplateTable(groupId, groupName, groupCaption, isRepetitive, isReadOnly, isVisible, maxRegionsCount, fields);
                case TemplateFieldType.Group:
                    return new TemplateGroup(groupId, groupName, groupCaption, isRepetitive, 
                        isShowAsTable, isReadOnly, isVisible, maxRegionsCount, fields, createRulesForGroup(groupElement));
                default:
                    // The only caller passes Section, Table or Group, so this branch is not
                    // reached from createFieldsForElement.
                    Assertions.ArgumentValid(false);
                    return null;
            }
        }
        
        /// <summary>
        /// A checkmark group is read like a group for its attributes and child fields, and like a
        /// field for its rule settings and its TemplateValue child.
        /// </summary>
        TemplateCheckmarkGroup createCheckmarkGroup(XElement groupElement)
        {
            int groupId = groupElement.KeyIntValue(Resources.DocumentXmlSchema.IdKey);
            string groupName = groupElement.KeyValue(Resources.DocumentXmlSchema.NameKey);
            string groupCaption = groupElement.SafeKeyValue(Resources.DocumentXmlSchema.CaptionKey);
            bool isRepetitive = groupElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.IsRepetetiveKey);
            bool isReadOnly = groupElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.IsReadOnlyKey);
            bool isSummary = groupElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.IsSummaryKey);
            int maxRegionsCount = groupElement.SafeKeyIntValue(Resources.DocumentXmlSchema.MaxRegionsKey);

            IEnumerable<TemplateFieldBase> fields = createFieldsForElement(groupElement);
            bool isVisible = groupElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.IsVisibleKey, true);

            //template value
            XElement templateValueElement = groupElement.TemplateChild(Resources.DocumentXmlSchema.TemplateValueNode);
            // TemplateValue is required for checkmark groups; its TemplateValueBase child supplies
            // the rule settings and its Choice child the selection limits.
            Assertions.ArgumentValid(templateValueElement != null);
            
            XElement templateValueBaseElement = templateValueElement.TemplateChild(Resources.DocumentXmlSchema.TemplateValueBaseNode);
            // CanBeEmpty and TreatErrorsAsWarnings come from TemplateValueBase, while the two
            // server flags come from the group element itself.
            TemplateFieldRuleSettings ruleSettings = 
                new TemplateFieldRuleSettings(templateValueBaseElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.CanBeEmptyKey),
                    templateValueBaseElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.TreatErrorsAsWarningsKey),
                    groupElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.HasServerRulesKey),
                    groupElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.HasServerFormatChecksKey));

            //Choice
            XElement choiceElement = templateValueElement.TemplateChild(Resources.DocumentXmlSchema.TemplateChoiceNode);
            
            // The minimum and maximum selected counts are read from the Choice child with the
            // non-Safe KeyIntValue reader.
            return new TemplateCheckmarkGroup(groupId, groupName, groupCaption, isRepetitive, isReadOnly, isVisible, isSummary,
                maxRegionsCount, choiceElement.KeyIntValue(Resources.DocumentXmlSchema.TemplateMinSelectedKey),
                choiceElement.KeyIntValue(Resources.DocumentXmlSchema.TemplateMaxSelectedKey),
                ruleSettings, fields);
        }

        /// <summary>
        /// Reads the common field attributes, builds rule settings from the TemplateValue and
        /// TemplateValueBase children, then picks the field class from the TemplateValueBase type
        /// attribute.
        /// </summary>
        TemplateFieldBase createFieldForElement(XElement fieldElement)
        {
            int id = fieldElement.KeyIntValue(Resources.DocumentXmlSchema.IdKey);
            string name = fieldElement.KeyValue(Resources.DocumentXmlSchema.NameKey);
            string caption = fieldElement.SafeKeyValue(Resources.DocumentXmlSchema.CaptionKey);
            bool isRepetetive = fieldElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.IsRepetetiveKey);
            bool isReadOnly = fieldElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.IsReadOnlyKey);
            bool isSummary = fieldElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.IsSummaryKey);
            int maxRegionsCount = fieldElement.SafeKeyIntValue(Resources.DocumentXmlSchema.MaxRegionsKey);
            bool isVisible = fieldElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.IsVisibleKey, true);

            XElement templateValueElement = fieldElement.TemplateChild(Resources.DocumentXmlSchema.TemplateValueNode);
            Assertions.ArgumentValid(templateValueElement != null);

            XElement templateValueBaseElement = templateValueElement.TemplateChild(Resources.DocumentXmlSchema.TemplateValueBaseNode);
            // Built once here and handed to the typed builders, which add TextConversions to the
            // same settings before constructing the field.
            TemplateFieldRuleSettings ruleSettings =
                new TemplateFieldRuleSettings(templateValueBaseElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.CanBeEmptyKey),
                    templateValueBaseElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.TreatErrorsAsWarningsKey),
                    fieldElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.HasServerRulesKey),
                    fieldElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.HasServerFormatChecksKey));

            // The leaf type comes from TemplateValueBase, not from the type attribute on the field
            // element that createFieldsForElement already examined.
            string elementType = templateValueBaseElement.KeyValue(Resources.DocumentXmlSchema.TypeKey);

            if (elementType.NoCaseEquals(Resources.DocumentXmlSchema.BooleanValue))
                return new TemplateCheckmark(id, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount, ruleSettings);
            else if (elementType.NoCaseEquals(Resources.DocumentXmlSchema.NumberValue))
                return createNumericField(templateValueElement, id, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount, ruleSettings);
            else if (elementType.NoCaseEquals(Resources.DocumentXmlSchema.TextValue))
                return createTextField(templateValueElement, id, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount, ruleSettings);
            else if (elementType.NoCaseEquals(Resources.DocumentXmlSchema.CurrencyValue))
                return createCurrencyField(templateValueElement, id, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount, ruleSettings);
            else if (elementType.NoCaseEquals(Resources.DocumentXmlSchema.DateTimeValue))
                return createDateTimeField(templateValueElement, id, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount, ruleSettings);
            else if (elementType.NoCaseEquals(Resources.DocumentXmlSchema.PictureValue))
                return new TemplatePictureField(id, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount);

            // Reached only when the TemplateValueBase type matches none of the six handled values.
            Assertions.ArgumentValid(false);
            return null;
        }

        /// <summary>
        /// Builds a numeric field whose limits come from the TemplateNumeric child of
        /// TemplateValue; either limit may end up null.
        /// </summary>
        TemplateNumericField createNumericField(XElement valueElement,
            int id, string name, string caption, bool isRepetetive, bool isReadOnly, bool isVisible, bool isSummary, int maxRegionsCount,
            TemplateFieldRuleSettings ruleSettings)
        {
            // Text conversions are read from the TemplateValue element, not from the numeric
            // child, and are assigned before the settings are passed to the constructor.
            ruleSettings.TextConversions = getTextConversions(valueElement);

            XElement numericValueElement = valueElement.TemplateChild(Resources.DocumentXmlSchema.TemplateNumericNode);

            // IsInteger uses the non-Safe KeyBoolValue reader, while the limits go through
            // SafeKeyValue and getDoubleValue.
            return new TemplateNumericField(id, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount,
                numericValueElement.KeyBoolValue(Resources.DocumentXmlSchema.IsIntegerKey),
                getDoubleValue(numericValueElement.SafeKeyValue(Resources.DocumentXmlSchema.MinValueKey)),
                getDoubleValue(numericValueElement.SafeKeyValue(Resources.DocumentXmlSchema.MaxValueKey)),
                ruleSettings);
        }

        /// <summary>
        /// Turns an optional limit attribute into a nullable double. With the flags below,
        /// "1,234.5" parses to 1234.5 because thousands separators are allowed, and " -2.5e3 "
        /// parses to -2500 because Float permits surrounding whitespace, a sign and an exponent.
        /// </summary>
        double? getDoubleValue(string valueString)
        {
            if (String.IsNullOrEmpty(valueString))
                return null;
            else
            {
                double value;
                // Double.TryParse here uses the invariant culture, so a point is always the
                // decimal separator. Text that does not parse makes the limit null.
                // Null also results from an absent or empty attribute, so an unusable
                // limit and a missing one look the same to the field.
                if (Double.TryParse(valueString, System.Globalization.NumberStyles.Float | System.Globalization.NumberStyles.AllowThousands, System.Globalization.CultureInfo.InvariantCulture, out value))
                    return value;
                else
                    return null;
            }
        }

        /// <summary>
        /// Maps boolean attributes on the TextConversions child into a list of conversions; the
        /// attribute names are the ToUpperCase, ToLowerCase and RemoveSuperfluousSpaces schema
        /// values.
        /// </summary>
        IEnumerable<TextConversionType> getTextConversions(XElement valueElement)
        {
            XElement textConversionsElement = valueElement.TemplateChild(Resources.DocumentXmlSchema.TextConversionsNode);

            // With no TextConversions child the field gets an empty sequence.
            if (textConversionsElement == null) 
                return new TextConversionType[0];
            
            // Entries follow this fixed order regardless of attribute order: with upper case and
            // space removal both set the result is ToUpperCase, then RemoveSuperfluousSpaces; both
            // case conversions can be present together.
            List<TextConversionType> result = new List<TextConversionType>();
            if (textConversionsElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.ToUpperCaseValue))
                result.Add(TextConversionType.ToUpperCase);
            if (textConversionsElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.ToLowerCaseValue))
                result.Add(TextConversionType.ToLowerCase);
            if (textConversionsElement.SafeKeyBoolValue(Resources.DocumentXmlSchema.RemoveSuperfluousSpacesValue))
                result.Add(TextConversionType.RemoveSuperfluousSpaces);

            return result;
        }

        /// <summary>
        /// Builds a text field whose maximum length is read from the TemplateText child of
        /// TemplateValue.
        /// </summary>
        TemplateTextField createTextField(XElement valueElement,
            int id, string name, string caption, bool isRepetetive, bool isReadOnly, bool isVisible, bool isSummary, int maxRegionsCount,
            TemplateFieldRuleSettings ruleSettings)
        {
            ruleSettings.TextConversions = getTextConversions(valueElement);
            XElement textValueElement = valueElement.TemplateChild(Resources.DocumentXmlSchema.TemplateTextNode);

            // The explicit 0 is passed as the value to use when the maximum length is not read
            // from the attribute.
            return new TemplateTextField(id, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount,
                textValueElement.SafeKeyIntValue(Resources.DocumentXmlSchema.MaxLengthKey, 0),
                ruleSettings);
        }

        /// <summary>
        /// Builds a currency field whose limits come from the TemplateCurrency child and are parsed
        /// the same way as numeric limits.
        /// </summary>
        TemplateCurrencyField createCurrencyField(XElement valueElement,
            int id, string name, string caption, bool isRepetetive, bool isReadOnly, bool isVisible, bool isSummary, int maxRegionsCount,
            TemplateFieldRuleSettings ruleSettings)
        {
            ruleSettings.TextConversions = getTextConversions(valueElement);

            XElement numericValueElement = valueElement.TemplateChild(Resources.DocumentXmlSchema.TemplateCurrencyNode);

            Double? min = getDoubleValue(numericValueElement.SafeKeyValue(Resources.DocumentXmlSchema.MinValueKey));
            Double? max = getDoubleValue(numericValueElement.SafeKeyValue(Resources.DocumentXmlSchema.MaxValueKey));

            return new TemplateCurrencyField(id, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount,
                 min, max,
                ruleSettings);
        }

        /// <summary>
        /// Builds a date-time field from the TemplateDateTime child: its list of accepted formats
        /// plus optional minimum and maximum dates.
        /// </summary>
        TemplateDateTimeField createDateTimeField(XElement valueElement,
            int id, string name, string caption, bool isRepetetive, bool isReadOnly, bool isVisible, bool isSummary, int maxRegionsCount,
            TemplateFieldRuleSettings ruleSettings)
        {
            ruleSettings.TextConversions = getTextConversions(valueElement);
            XElement dateTimeValueElement = valueElement.TemplateChild(Resources.DocumentXmlSchema.TemplateDateTimeNode);

            // The formats are passed as a deferred Select over the format children, so
            // createDateTimeFormat runs for them only when that sequence is enumerated.
            return new TemplateDateTimeField(id, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount,
                dateTimeValueElement.SafeTemplateChildren(Resources.DocumentXmlSchema.TemplateDateTimeFormatNode).Select((formatElement) => createDateTimeFormat(formatElement)),
                getDateTimeValue(dateTimeValueElement.SafeKeyValue(Resources.DocumentXmlSchema.MinValueKey)),
                getDateTimeValue(dateTimeValueElement.SafeKeyValue(Resources.DocumentXmlSchema.MaxValueKey)),
                ruleSettings);
        }

        /// <summary>
        /// Turns an optional date limit attribute into a nullable DateTime; an absent or empty
        /// attribute, or text that does not match the exact format, gives null.
        /// </summary>
        DateTime? getDateTimeValue(string valueString)
        {
            if (String.IsNullOrEmpty(valueString))
                return null;
            else
            {
                DateTime result;
                // The text must match Resources.DocumentXmlSchema.XmlDateTimeFormat exactly, and
                // the parse takes its format info from the current UI culture.
                if (DateTime.TryParseExact(valueString, Resources.DocumentXmlSchema.XmlDateTimeFormat, System.Globalization.CultureInfo.CurrentUICulture, System.Globalization.DateTimeStyles.None, out result))
                    return result;
                else
                    return null;
            }
        }

        /// <summary>
        /// All five format attributes use the non-Safe readers; the date order text is mapped to
        /// the enum by stringToDateComponentOrder.
        /// </summary>
        DateTimeFormat createDateTimeFormat(XElement formatElement)
        {
            bool includeDate = formatElement.KeyBoolValue(Resources.DocumentXmlSchema.IncludeDateKey);
            DateComponentOrder dateComponentOrder = stringToDateComponentOrder(formatElement.KeyValue(Resources.DocumentXmlSchema.DateComponentOrderKey));
            string dateSeparator = formatElement.KeyValue(Resources.DocumentXmlSchema.DateSeparatorKey);
            bool includeTime = formatElement.KeyBoolValue(Resources.DocumentXmlSchema.IncludeTimeKey);
            string timeSeparator = formatElement.KeyValue(Resources.DocumentXmlSchema.TimeSeparatorKey);

            return new DateTimeFormat(includeDate, dateComponentOrder, dateSeparator, includeTime, timeSeparator);
        }

        /// <summary>
        /// Accepts exactly four orders, compared through NoCaseEquals against the schema values.
        /// </summary>
        DateComponentOrder stringToDateComponentOrder(string orderString)
        {
            if (orderString.NoCaseEquals(Resources.DocumentXmlSchema.DayMonthYearValue))
                return DateComponentOrder.DayMonthYear;
            if (orderString.NoCaseEquals(Resources.DocumentXmlSchema.MonthDayYearValue))
                return DateComponentOrder.MonthDayYear;
            if (orderString.NoCaseEquals(Resources.DocumentXmlSchema.YearMonthDayValue))
                return DateComponentOrder.YearMonthDay;
            if (orderString.NoCaseEquals(Resources.DocumentXmlSchema.YearDayMonthValue))
                return DateComponentOrder.YearDayMonth;

            // For any other text, DayMonthYear is returned after the assertion call.
            Assertions.ArgumentValid(false);
            return DateComponentOrder.DayMonthYear;
        }
    }
}
