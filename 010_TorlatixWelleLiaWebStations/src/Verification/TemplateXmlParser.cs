/*
 * Builds the verification template model from a document template XML. The constructor locates the
 * root template element once, and every reader starts from it. The simple getters read
 * template-level attributes. CreateTemplateSections walks section elements recursively into
 * sections, groups, tables, checkmark groups and typed value fields, together with their database
 * check rules. Elements are dispatched on their type attribute, and leaf fields again on the type
 * of their template value base element. Unrecognised type strings go through
 * Assertions.ArgumentValid( false ).
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using Torlatix.WelleLia.WebStations.Verification.TemplateValues;
using System.Xml.Linq;


namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// Class for parsing document template XML file.
	/// </summary>
	public class TemplateXmlParser
	{
		/// <summary>
		/// The parsed template document passed to the constructor.
		/// </summary>
		private readonly XDocument _templateXml;
		/// <summary>
		/// The template root element, resolved in the constructor and read by every public and
		/// private reader.
		/// </summary>
		private readonly XElement _rootElement;


		public TemplateXmlParser( XDocument templateXml )
		{
			Assertions.ArgumentNotNull( templateXml != null );

			_templateXml = templateXml;
			// Element only looks at the document's direct children, so a root with another name or
			// namespace yields null here and fails the assertion that follows.
			_rootElement = _templateXml.Element( XElementExtensions.DocumentTemplateNamespace + DocumentXmlSchema.DocumentTemplateNode );
			Assertions.ArgumentNotNull( _rootElement != null );
		}


		/// <summary>
		/// Returns name of the template.
		/// </summary>
		public string GetTemplateName()
		{
			// The name is read with KeyValue, the reader this class uses for attributes a template
			// is expected to carry, not with a Safe* reader.
			return _rootElement.KeyValue( DocumentXmlSchema.NameKey );
		}

		/// <summary>
		/// Returns ID used for identifying template in DB field mapping cache.
		/// </summary>
		public int GetIdForDBCaches()
		{
			// Read under a literal key name rather than a DocumentXmlSchema constant.
			return _rootElement.SafeKeyIntValue( "TemplateIdForDBCaches" );
		}

		/// <summary>
		/// Returns version used for identifying version of template in DB field mapping cache.
		/// </summary>
		public int GetVersionForDBCaches()
		{
			return _rootElement.SafeKeyIntValue( "TemplateVersionForDBCaches" );
		}

		/// <summary>
		/// Returns minimum number of annexes.
		/// </summary>
		public int GetMinAnnexCount()
		{
			// Both annex limits are read from the same annex child element of the root.
			return _rootElement.TemplateChild( DocumentXmlSchema.AnnexNode ).SafeKeyIntValue( DocumentXmlSchema.MinAnnexCountKey );
		}

		/// <summary>
		/// Returns maximum number of annexes.
		/// </summary>
		public int GetMaxAnnexCount()
		{
			return _rootElement.TemplateChild( DocumentXmlSchema.AnnexNode ).SafeKeyIntValue( DocumentXmlSchema.MaxAnnexCountKey );
		}


		/// <summary>
		/// Returns list of template sections (and, consequently, list of arbitrary fields).
		/// </summary>
		public IEnumerable<TemplateSection> CreateTemplateSections()
		{
			// Select is deferred, so each enumeration of the result re-parses the section elements
			// and builds new TemplateSection objects. Enumerating twice gives two separate sets.
			return _rootElement.SafeTemplateChildren( DocumentXmlSchema.SectionNode )
				.Select( sectionElement => createSectionForElement( sectionElement ) );
		}

		/// <summary>
		/// Returns font description for all document controls.
		/// </summary>
		/// <param name="forStatic">
		/// True to create font for static controls, false to create font for fields.
		/// </param>
		public ControlFontDesc CreateTemplateFont( bool forStatic )
		{
			// Reads the font from the root element with localizations allowed. forStatic is passed
			// through unchanged.
			return new ControlFontDesc( _rootElement, canContainLocalizations: true, forStatic: forStatic );
		}


		private TemplateSection createSectionForElement( XElement sectionElement )
		{
			// A top-level section element must have the section type, compared without case; any
			// other type fails the assertion.
			string sectionType = sectionElement.KeyValue( DocumentXmlSchema.TypeKey );
			Assertions.ArgumentValid( sectionType.NoCaseEquals( DocumentXmlSchema.SectionValue ) );

			// Id and name use the Key* readers, while the repetitive and invoice flags use the
			// Safe* readers. Fields and check rules are both built from children of the same
			// section element.
			return new TemplateSection
				(
				sectionElement.KeyIntValue( DocumentXmlSchema.IdKey ), sectionElement.KeyValue( DocumentXmlSchema.NameKey ),
				sectionElement.SafeKeyBoolValue( DocumentXmlSchema.IsRepetetiveKey ), sectionElement.SafeKeyBoolValue( DocumentXmlSchema.IsInvoiceKey ),
				createFieldsForElement( sectionElement ), createRulesForGroup( sectionElement )
				)
			{
				// The localization key is not a constructor argument, so it is set through the
				// initializer after construction.
				LocalizationKey = sectionElement.SafeKeyValue( DocumentXmlSchema.LocalizationKey ),
			};
		}

		/// <summary>
		/// Builds one DatabaseCheckRule per check-rule child of the given section or group element,
		/// in document order.
		/// </summary>
		private IEnumerable<DatabaseCheckRule> createRulesForGroup( XElement parentElement )
		{
			var rules = new List<DatabaseCheckRule>();
			foreach( XElement node in parentElement.SafeTemplateChildren( DocumentXmlSchema.DatabaseCheckRuleNode ) )
			{
				string name = node.SafeKeyValue( DocumentXmlSchema.RuleNameKey );
				string srcName = node.SafeKeyValue( DocumentXmlSchema.DataSourceNameKey );
				var hasPrimary = false;
				rules.Add( new DatabaseCheckRule( name, srcName, createFieldsForRule( node, out hasPrimary ) ) );
				// HasPrimary is not passed to the constructor, so it is set on the rule just added
				// from the out value of createFieldsForRule.
				rules.Last().HasPrimary = hasPrimary;
			}

			return rules;
		}

		/// <summary>
		/// Primary field children are added before ordinary field children, so primary fields
		/// always come first in the list. For example, two primary children and one ordinary child
		/// give [p1, p2, f1] with hasPrimary true. With no primary children, hasPrimary stays false
		/// even when ordinary fields exist.
		/// </summary>
		private IEnumerable<DatabaseCheckRuleField> createFieldsForRule( XElement parentElement, out bool hasPrimary )
		{
			var fields = new List<DatabaseCheckRuleField>();
			// Reset before the loop so an element without primary field children reports false.
			hasPrimary = false;
			foreach( XElement node in parentElement.SafeTemplateChildren( DocumentXmlSchema.DatabaseCheckRulePrimaryFieldNode ) )
			{
				string alias = node.KeyValue( DocumentXmlSchema.DatabaseAliasKey );
				string templateName = node.KeyValue( DocumentXmlSchema.DocumentDefinitionFieldKey );
				fields.Add( new DatabaseCheckRuleField( alias, templateName ) );
				hasPrimary = true;
			}

			foreach( XElement node in parentElement.SafeTemplateChildren( DocumentXmlSchema.DatabaseCheckRuleFieldNode ) )
			{
				string alias = node.KeyValue( DocumentXmlSchema.DatabaseAliasKey );
				string templateName = node.KeyValue( DocumentXmlSchema.DocumentDefinitionFieldKey );
				fields.Add( new DatabaseCheckRuleField( alias, templateName ) );
			}

			return fields;
		}

		/// <summary>
		/// Builds the child items of a section or group in document order. Section, table and group
		/// types recurse through createGroupForElement, which calls back into this method, so
		/// nesting depth follows the XML. A checkmark group type goes to createCheckmarkGroup, and
		/// any other type goes to createFieldForElement.
		/// </summary>
		private IEnumerable<TemplateFieldBase> createFieldsForElement( XElement parentElement )
		{
			var fields = new List<TemplateFieldBase>();
			foreach( XElement fieldElement in parentElement.SafeTemplateChildren( DocumentXmlSchema.FieldNode ) )
			{
				string fieldType = fieldElement.KeyValue( DocumentXmlSchema.TypeKey );
				if( fieldType.NoCaseEquals( DocumentXmlSchema.SectionValue ) )
				{
					fields.Add( createGroupForElement( fieldElement, TemplateFieldType.Section ) );
				}
				else if( fieldType.NoCaseEquals( DocumentXmlSchema.TableValue ) )
				{
					fields.Add( createGroupForElement( fieldElement, TemplateFieldType.Table ) );
				}
				else if( fieldType.NoCaseEquals( DocumentXmlSchema.GroupValue ) )
				{
					fields.Add( createGroupForElement( fieldElement, TemplateFieldType.Group ) );
				}
				else if( fieldType.NoCaseEquals( DocumentXmlSchema.CheckmarkGroupValue ) )
				{
					fields.Add( createCheckmarkGroup( fieldElement ) );
				}
				else
				{
					fields.Add( createFieldForElement( fieldElement ) );
				}

				// Applies to whichever item the branches above just added, so every child gets its
				// localization key here rather than in the individual builders.
				fields.Last().LocalizationKey = fieldElement.SafeKeyValue( DocumentXmlSchema.LocalizationKey );
			}

			return fields;
		}

		/// <summary>
		/// Reads every group attribute for all three group types, although a section uses neither
		/// the caption, the table flag nor the visibility. IsVisible defaults to true when missing,
		/// and the other flags are read with SafeKeyBoolValue. Child fields are parsed before the
		/// switch.
		/// </summary>
		private TemplateFieldBase createGroupForElement( XElement groupElement, TemplateFieldType groupType )
		{
			int id = groupElement.KeyIntValue( DocumentXmlSchema.IdKey );
			string name = groupElement.KeyValue( DocumentXmlSchema.NameKey );
			string caption = groupElement.SafeKeyValue( DocumentXmlSchema.CaptionKey );
			bool isRepetetive = groupElement.SafeKeyBoolValue( DocumentXmlSchema.IsRepetetiveKey );
			bool showAsTable = groupElement.SafeKeyBoolValue( DocumentXmlSchema.ShowAsTableKey );
			bool isInvoice = groupElement.SafeKeyBoolValue( DocumentXmlSchema.IsInvoiceKey );
			bool isReadOnly = groupElement.SafeKeyBoolValue( DocumentXmlSchema.IsReadOnlyKey );
			int maxRegionsCount = groupElement.SafeKeyIntValue( DocumentXmlSchema.MaxRegionsKey );
			bool isVisible = groupElement.SafeKeyBoolValue( DocumentXmlSchema.IsVisibleKey, defaultValue: true );
			IEnumerable<TemplateFieldBase> fields = createFieldsForElement( groupElement );

			switch( groupType )
			{
				case TemplateFieldType.Section:
					// Nested sections and plain groups also receive their own database check
					// rules. Tables receive none.
					return new TemplateSection( id, name, isRepetetive, isInvoice, fields, createRulesForGroup( groupElement ) );

				case TemplateFieldType.Table:
					return new TemplateTable( id, name, caption, isRepetetive, isReadOnly, isVisible, maxRegionsCount, fields );

				case TemplateFieldType.Group:
					return new TemplateGroup( id, name, caption, isRepetetive, showAsTable, isReadOnly, isVisible, maxRegionsCount, fields, createRulesForGroup( groupElement ) );

				default:
					// Only reached for a group type other than the three handled above. If the
					// assertion returns, the caller adds null to its list.
					Assertions.ArgumentValid( false );
					return null;
			}
		}

		/// <summary>
		/// A checkmark group mixes group-style children with field-style rule settings taken from
		/// its required template value element.
		/// </summary>
		private TemplateCheckmarkGroup createCheckmarkGroup( XElement groupElement )
		{
			int id = groupElement.KeyIntValue( DocumentXmlSchema.IdKey );
			string name = groupElement.KeyValue( DocumentXmlSchema.NameKey );
			string caption = groupElement.SafeKeyValue( DocumentXmlSchema.CaptionKey );
			bool isRepetetive = groupElement.SafeKeyBoolValue( DocumentXmlSchema.IsRepetetiveKey );
			bool isReadOnly = groupElement.SafeKeyBoolValue( DocumentXmlSchema.IsReadOnlyKey );
			bool isSummary = groupElement.SafeKeyBoolValue( DocumentXmlSchema.IsSummaryKey );
			int maxRegionsCount = groupElement.SafeKeyIntValue( DocumentXmlSchema.MaxRegionsKey );
			IEnumerable<TemplateFieldBase> fields = createFieldsForElement( groupElement );
			bool isVisible = groupElement.SafeKeyBoolValue( DocumentXmlSchema.IsVisibleKey, defaultValue: true );

			XElement templateValueElement = groupElement.TemplateChild( DocumentXmlSchema.TemplateValueNode );
			// The template value element is required. Its base child supplies the rule flags
			// below, and its choice child supplies the selection limits.
			Assertions.ArgumentValid( templateValueElement != null );

			XElement templateBaseElement = templateValueElement.TemplateChild( DocumentXmlSchema.TemplateValueBaseNode );
			// CanBeEmpty and TreatErrorsAsWarnings come from the template value base element,
			// while the two server flags come from the group element itself.
			var ruleSettings = new TemplateFieldRuleSettings
			(
				templateBaseElement.SafeKeyBoolValue( DocumentXmlSchema.CanBeEmptyKey ),
				templateBaseElement.SafeKeyBoolValue( DocumentXmlSchema.TreatErrorsAsWarningsKey ),
				groupElement.SafeKeyBoolValue( DocumentXmlSchema.HasServerRulesKey ),
				groupElement.SafeKeyBoolValue( DocumentXmlSchema.HasServerFormatChecksKey )
			);

			XElement choiceElement = templateValueElement.TemplateChild( DocumentXmlSchema.TemplateChoiceNode );
			// The minimum and maximum selection counts are read with KeyIntValue from the choice
			// element.
			return new TemplateCheckmarkGroup
				(
				id, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount,
				choiceElement.KeyIntValue( DocumentXmlSchema.TemplateMinSelectedKey ),
				choiceElement.KeyIntValue( DocumentXmlSchema.TemplateMaxSelectedKey ),
				ruleSettings, fields
				);
		}

		/// <summary>
		/// Reads the attributes common to all value fields, then dispatches on the type key of the
		/// template value base element. Boolean gives a checkmark; number, text, currency and
		/// date-time go to their builders; picture gives a picture field.
		/// </summary>
		private static TemplateFieldBase createFieldForElement( XElement fieldElement )
		{
			int id = fieldElement.KeyIntValue( DocumentXmlSchema.IdKey );
			string name = fieldElement.KeyValue( DocumentXmlSchema.NameKey );
			string caption = fieldElement.SafeKeyValue( DocumentXmlSchema.CaptionKey );
			bool isRepetetive = fieldElement.SafeKeyBoolValue( DocumentXmlSchema.IsRepetetiveKey );
			bool isReadOnly = fieldElement.SafeKeyBoolValue( DocumentXmlSchema.IsReadOnlyKey );
			bool isSummary = fieldElement.SafeKeyBoolValue( DocumentXmlSchema.IsSummaryKey );
			int maxRegionsCount = fieldElement.SafeKeyIntValue( DocumentXmlSchema.MaxRegionsKey );
			bool isVisible = fieldElement.SafeKeyBoolValue( DocumentXmlSchema.IsVisibleKey, defaultValue: true );

			XElement templateValueElement = fieldElement.TemplateChild( DocumentXmlSchema.TemplateValueNode );
			Assertions.ArgumentValid( templateValueElement != null );

			XElement templateBaseElement = templateValueElement.TemplateChild( DocumentXmlSchema.TemplateValueBaseNode );
			// Built once and handed to the chosen builder. The number, text, currency and
			// date-time builders also set TextConversions on it before constructing the field.
			var ruleSettings = new TemplateFieldRuleSettings
			(
				templateBaseElement.SafeKeyBoolValue( DocumentXmlSchema.CanBeEmptyKey ),
				templateBaseElement.SafeKeyBoolValue( DocumentXmlSchema.TreatErrorsAsWarningsKey ),
				fieldElement.SafeKeyBoolValue( DocumentXmlSchema.HasServerRulesKey ),
				fieldElement.SafeKeyBoolValue( DocumentXmlSchema.HasServerFormatChecksKey )
			);

			string templateType = templateBaseElement.KeyValue( DocumentXmlSchema.TypeKey );
			if( templateType.NoCaseEquals( DocumentXmlSchema.BooleanValue ) )
			{
				return new TemplateCheckmark( id, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount, ruleSettings );
			}

			if( templateType.NoCaseEquals( DocumentXmlSchema.NumberValue ) )
			{
				return createNumericField( templateValueElement, id, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount, ruleSettings );
			}

			if( templateType.NoCaseEquals( DocumentXmlSchema.TextValue ) )
			{
				return createTextField( templateValueElement, id, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount, ruleSettings );
			}

			if( templateType.NoCaseEquals( DocumentXmlSchema.CurrencyValue ) )
			{
				return createCurrencyField( templateValueElement, id, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount, ruleSettings );
			}

			if( templateType.NoCaseEquals( DocumentXmlSchema.DateTimeValue ) )
			{
				return createDateTimeField( templateValueElement, id, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount, ruleSettings );
			}

			if( templateType.NoCaseEquals( DocumentXmlSchema.PictureValue ) )
			{
				// The picture field is built without the rule settings constructed above.
				return new TemplatePictureField( id, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount );
			}

			// Reached for any base type not matched above. If the assertion returns, null is
			// returned and added by the caller.
			Assertions.ArgumentValid( false );
			return null;
		}

		private static TemplateNumericField createNumericField( XElement valueElement, int id, string name, string caption,
			bool isRepetetive, bool isReadOnly, bool isVisible, bool isSummary, int maxRegionsCount, TemplateFieldRuleSettings ruleSettings )
		{
			// Mutates the settings object built by createFieldForElement, so the conversions must
			// be set before it is passed into the field constructor.
			ruleSettings.TextConversions = getTextConversions( valueElement );
			XElement numericElement = valueElement.TemplateChild( DocumentXmlSchema.TemplateNumericNode );

			// IsInteger is read with KeyBoolValue, while both limits are optional and turn into
			// null when missing or unparsable.
			return new TemplateNumericField
				(
				id, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount,
				numericElement.KeyBoolValue( DocumentXmlSchema.IsIntegerKey ),
				getDoubleValue( numericElement.SafeKeyValue( DocumentXmlSchema.MinValueKey ) ),
				getDoubleValue( numericElement.SafeKeyValue( DocumentXmlSchema.MaxValueKey ) ), ruleSettings
				);
		}

		/// <summary>
		/// Returns null for a missing, empty or unparsable value, so a bad limit means no limit
		/// rather than an error. Parsing uses the invariant culture, so a point is the decimal separator.
		/// </summary>
		private static double? getDoubleValue( string valueString )
		{
			if( string.IsNullOrEmpty( valueString ) )
			{
				return null;
			}

			double value;
			// NumberStyles.Float with AllowThousands accepts signs, exponents and comma group
			// separators. For example, "1,234.5" gives 1234.5, "1e3" gives 1000, and "abc" gives
			// null.
			return double.TryParse( valueString, NumberStyles.Float | NumberStyles.AllowThousands, CultureInfo.InvariantCulture, out value ) ? value : (double?)null;
		}

		/// <summary>
		/// Returns an empty array when the value element has no text-conversions child. Otherwise
		/// each flag set on that child adds its conversion, in the fixed order upper case, lower
		/// case, superfluous spaces. Both case flags can be set at once, and both are then added.
		/// </summary>
		private static IEnumerable<TextConversionType> getTextConversions( XElement valueElement )
		{
			XElement conversions = valueElement.TemplateChild( DocumentXmlSchema.TextConversionsNode );
			if( conversions == null )
			{
				return new TextConversionType[0];
			}

			var textConversions = new List<TextConversionType>();
			if( conversions.SafeKeyBoolValue( DocumentXmlSchema.ToUpperCaseValue ) )
			{
				textConversions.Add( TextConversionType.ToUpperCase );
			}

			if( conversions.SafeKeyBoolValue( DocumentXmlSchema.ToLowerCaseValue ) )
			{
				textConversions.Add( TextConversionType.ToLowerCase );
			}

			if( conversions.SafeKeyBoolValue( DocumentXmlSchema.RemoveSuperfluousSpacesValue ) )
			{
				textConversions.Add( TextConversionType.RemoveSuperfluousSpaces );
			}

			return textConversions;
		}

		private static TemplateTextField createTextField( XElement valueElement, int id, string name, string caption,
			bool isRepetetive, bool isReadOnly, bool isVisible, bool isSummary, int maxRegionsCount, TemplateFieldRuleSettings ruleSettings )
		{
			ruleSettings.TextConversions = getTextConversions( valueElement );
			XElement textElement = valueElement.TemplateChild( DocumentXmlSchema.TemplateTextNode );
			// The maximum length is read with SafeKeyIntValue from the text child of the value
			// element.
			return new TemplateTextField( id, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount,
				textElement.SafeKeyIntValue( DocumentXmlSchema.MaxLengthKey ), ruleSettings );
		}

		private static TemplateCurrencyField createCurrencyField( XElement valueElement, int id, string name, string caption,
			bool isRepetetive, bool isReadOnly, bool isVisible, bool isSummary, int maxRegionsCount, TemplateFieldRuleSettings ruleSettings )
		{
			ruleSettings.TextConversions = getTextConversions( valueElement );
			XElement currencyElement = valueElement.TemplateChild( DocumentXmlSchema.TemplateCurrencyNode );
			return new TemplateCurrencyField( id, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount,
				getDoubleValue( currencyElement.SafeKeyValue( DocumentXmlSchema.MinValueKey ) ),
				getDoubleValue( currencyElement.SafeKeyValue( DocumentXmlSchema.MaxValueKey ) ), ruleSettings );
		}

		private static TemplateDateTimeField createDateTimeField( XElement valueElement, int id, string name, string caption,
			bool isRepetetive, bool isReadOnly, bool isVisible, bool isSummary, int maxRegionsCount, TemplateFieldRuleSettings ruleSettings )
		{
			ruleSettings.TextConversions = getTextConversions( valueElement );
			XElement dateTimeElement = valueElement.TemplateChild( DocumentXmlSchema.TemplateDateTimeNode );
			// The date-time formats are a deferred Select over the format children, so each
			// enumeration re-parses them in document order.
			return new TemplateDateTimeField
				(
				id, name, caption, isRepetetive, isReadOnly, isVisible, isSummary, maxRegionsCount,
				dateTimeElement.SafeTemplateChildren( DocumentXmlSchema.TemplateDateTimeFormatNode )
					.Select( formatElement => createDateTimeFormat( formatElement ) ),
				getDateTimeValue( dateTimeElement.SafeKeyValue( DocumentXmlSchema.MinValueKey ) ),
				getDateTimeValue( dateTimeElement.SafeKeyValue( DocumentXmlSchema.MaxValueKey ) ), ruleSettings
				);
		}

		/// <summary>
		/// Returns null for a missing, empty or non-matching value, so a bad limit means no limit.
		/// </summary>
		private static DateTime? getDateTimeValue( string valueString )
		{
			if( string.IsNullOrEmpty( valueString ) )
			{
				return null;
			}

			DateTime value;
			// Exact parsing against DocumentXmlSchema.XmlDateTimeFormat uses the current UI
			// culture, unlike getDoubleValue, which uses the invariant culture for numbers.
			return DateTime.TryParseExact( valueString, DocumentXmlSchema.XmlDateTimeFormat, CultureInfo.CurrentUICulture, DateTimeStyles.None, out value ) ? value : (DateTime?)null;
		}

		private static DateTimeFormat createDateTimeFormat( XElement formatElement )
		{
			// Every format attribute is read with the Key* readers; none of them go through a
			// Safe* reader.
			return new DateTimeFormat
				(
				formatElement.KeyBoolValue( DocumentXmlSchema.IncludeDateKey ),
				stringToDateComponentOrder( formatElement.KeyValue( DocumentXmlSchema.DateComponentOrderKey ) ),
				formatElement.KeyValue( DocumentXmlSchema.DateSeparatorKey ),
				formatElement.KeyBoolValue( DocumentXmlSchema.IncludeTimeKey ),
				formatElement.KeyValue( DocumentXmlSchema.TimeSeparatorKey )
				);
		}

		/// <summary>
		/// Maps the order string to a DateComponentOrder, comparing without case. An unrecognised
		/// string fails the assertion and, if that returns, falls back to DayMonthYear.
		/// </summary>
		private static DateComponentOrder stringToDateComponentOrder( string orderString )
		{
			if( orderString.NoCaseEquals( DocumentXmlSchema.DayMonthYearValue ) )
			{
				return DateComponentOrder.DayMonthYear;
			}

			if( orderString.NoCaseEquals( DocumentXmlSchema.MonthDayYearValue ) )
			{
				return DateComponentOrder.MonthDayYear;
			}

			if( orderString.NoCaseEquals( DocumentXmlSchema.YearMonthDayValue ) )
			{
				return DateComponentOrder.YearMonthDay;
			}

			if( orderString.NoCaseEquals( DocumentXmlSchema.YearDayMonthValue ) )
			{
				return DateComponentOrder.YearDayMonth;
			}

			Assertions.ArgumentValid( false );
			return DateComponentOrder.DayMonthYear;
		}
	}
}
