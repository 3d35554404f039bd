using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;

namespace Torlatix.WelleLia.WebStations.Verification
{
	/// <summary>
	/// A loaded document: its header, pages, properties, actions, assembling and server errors, the field tree
	/// built against its template, and the rules checked on it (the client format rules of the data fields and
	/// the errors the server wrote, as ServerRule). A document without a template is unprocessed: it has pages
	/// but no fields.
	/// </summary>
	public class VerificationDocument
	{
		private readonly DocumentInformation _information;
		private readonly DocumentTemplate _template;
		private readonly XDocument _initialXml;
		private readonly DocumentHeader _header;
		private readonly Dictionary<int, PageInformation> _pageInformations;
		private readonly DocumentProperties _properties;
		private readonly List<ActionInformation> _actionInformations = new List<ActionInformation>();
		private readonly AssemblingErrors _assemblingErrors;
		private readonly Errors _errors;
		private readonly DocumentRoot _root;
		private readonly List<RuleBase> _rules = new List<RuleBase>();

		public VerificationDocument(DocumentInformation information, DocumentTemplate template, DocumentXmlParser parser, XDocument initialXml)
		{
			Assertions.ArgumentNotNull(information != null);
			Assertions.ArgumentNotNull(parser != null);
			_information = information;
			_template = template;
			_initialXml = initialXml;

			_header = parser.CreateHeader();
			_pageInformations = parser.CreatePageInformations();
			_properties = new DocumentProperties(parser);
			for (DocumentAction action = DocumentAction.Creation; action < DocumentAction.Count; action++)
			{
				ActionInformation actionInformation = parser.CreateActionInformation(action);
				if (actionInformation != null)
					_actionInformations.Add(actionInformation);
			}
			_assemblingErrors = new AssemblingErrors(parser);
			_errors = new Errors(parser);

			if (_template != null)
			{
				_root = parser.CreateDocumentFields(_template);
				_root.Document = this;
				createClientRules(_root);
				createServerRules();
				foreach (RuleBase rule in _rules)
					rule.Check();
				updateRuleErrors(_rules);
			}
		}

		public DocumentInformation Information
		{
			get { return _information; }
		}

		public DocumentTemplate Template
		{
			get { return _template; }
		}

		public DocumentHeader Header
		{
			get { return _header; }
		}

		/// <summary>
		/// The field tree; null for an unprocessed document.
		/// </summary>
		public DocumentRoot Root
		{
			get { return _root; }
		}

		/// <summary>
		/// The document XML as loaded, used to discard the operator's changes.
		/// </summary>
		public XDocument InitialXml
		{
			get { return _initialXml; }
		}

		public ICollection<PageInformation> PageInformations
		{
			get { return _pageInformations.Values; }
		}

		public int PageCount
		{
			get { return _pageInformations.Count; }
		}

		public DocumentProperties Properties
		{
			get { return _properties; }
		}

		public IEnumerable<ActionInformation> ActionInformations
		{
			get { return _actionInformations; }
		}

		public AssemblingErrors AssemblingErrors
		{
			get { return _assemblingErrors; }
		}

		public Errors Errors
		{
			get { return _errors; }
		}

		public IEnumerable<RuleBase> Rules
		{
			get { return _rules; }
		}

		/// <summary>
		/// A document without a template has not been recognized yet and opens in the unprocessed page.
		/// </summary>
		public bool IsUnprocessed
		{
			get { return _template == null; }
		}

		/// <summary>
		/// Set while the document's layout was changed on the thumbnail page and not yet applied: the editor
		/// must not open it.
		/// </summary>
		public bool IsDocumentEditorForbidden { get; set; }

		/// <summary>
		/// True when the operator still has something to do: a field that needs verification or a rule error.
		/// </summary>
		public bool DocumentXmlNeedsVerification
		{
			get
			{
				if (IsUnprocessed)
					return false;
				return _rules.Any(rule => rule.HasError) || dataFields(_root).Any(dataField => dataField.NeedVerification);
			}
		}

		public PageInformation GetPageInformation(int pageId)
		{
			PageInformation pageInformation;
			return _pageInformations.TryGetValue(pageId, out pageInformation) ? pageInformation : null;
		}

		/// <summary>
		/// Checks again the client rules that involve trigger (all client rules when trigger is null) and updates
		/// the rule-error flags of their fields. Server rules are checked only by the server.
		/// </summary>
		public void CheckRules(DocumentDataField trigger)
		{
			List<RuleBase> checkedRules = _rules
				.Where(rule => !(rule is ServerRule) && (trigger == null || rule.Fields.Contains(trigger)))
				.ToList();
			foreach (RuleBase rule in checkedRules)
				rule.Check();
			updateRuleErrors(checkedRules);
		}

		public DocumentErrorCount CalculateErrorCount()
		{
			DocumentErrorCount count = new DocumentErrorCount();
			if (_assemblingErrors != null)
				count.AssemblingErrorCount = _assemblingErrors.Count();
			foreach (RuleBase rule in _rules.Where(rule => rule.HasError))
			{
				bool isError = rule.ErrorCriticality == RuleErrorCriticality.Error;
				switch (rule.Type)
				{
					case RuleType.UnmatchedRegionRule:
						count.UnmatchedErrorCount++;
						break;
					case RuleType.FormatRule:
						if (isError)
							count.FormatErrorCount++;
						else
							count.FormatWarningCount++;
						break;
					default:
						if (isError)
							count.RuleErrorCount++;
						else
							count.RuleWarningCount++;
						break;
				}
			}
			foreach (DocumentDataField field in dataFields(_root).Where(field => field.NeedVerification))
			{
				DocumentTextField textField = field as DocumentTextField;
				int uncertainSymbols = textField != null && textField.SymbolUncertainties != null
					? textField.SymbolUncertainties.Count(isUncertain => isUncertain)
					: 0;
				if (uncertainSymbols > 0)
					count.UncertainCharacterCount += uncertainSymbols;
				else
					count.UncertainFieldCount++;
			}
			return count;
		}

		private static IEnumerable<DocumentDataField> dataFields(DocumentField field)
		{
			if (field == null)
				yield break;
			DocumentDataField dataField = field as DocumentDataField;
			if (dataField != null)
				yield return dataField;
			foreach (DocumentField descendant in field.Descendants)
				foreach (DocumentDataField descendantField in dataFields(descendant))
					yield return descendantField;
		}

		/// <summary>
		/// One format rule for each data field whose type has one; the template's rule settings decide whether
		/// a violation is an error or a warning.
		/// </summary>
		private void createClientRules(DocumentField field)
		{
			foreach (DocumentDataField dataField in dataFields(field))
			{
				RuleErrorCriticality criticality = dataField.TemplateField.RuleSettings != null
					&& dataField.TemplateField.RuleSettings.TreatErrorsAsWarnings
					? RuleErrorCriticality.Warning
					: RuleErrorCriticality.Error;
				RuleBase rule = null;
				if (dataField is DocumentNumericField)
					rule = new NumericFormatRule((DocumentNumericField)dataField, criticality);
				else if (dataField is DocumentCurrencyField)
					rule = new CurrencyFormatRule((DocumentCurrencyField)dataField, criticality);
				else if (dataField is DocumentDateTimeField)
					rule = new DateTimeFormatRule((DocumentDateTimeField)dataField, criticality);
				else if (dataField is DocumentTextField)
					rule = new TextFormatRule((DocumentTextField)dataField, criticality);
				else if (dataField is DocumentCheckmarkGroup)
					rule = new CheckmarkGroupFormatRule((DocumentCheckmarkGroup)dataField, criticality);
				if (rule != null)
					addRule(rule);
			}
		}

		/// <summary>
		/// The errors of the document XML become server rules on the fields their paths name.
		/// </summary>
		private void createServerRules()
		{
			foreach (Error error in _errors)
			{
				DocumentField[] fields = error.ErrorFieldPaths
					.Select(path => _root.FindFieldByPath(path))
					.Where(field => field != null)
					.ToArray();
				DocumentField erroneousField = _root.FindFieldByPath(error.FocusedFieldPath);
				addRule(new ServerRule(error, fields, erroneousField));
			}
		}

		private void addRule(RuleBase rule)
		{
			_rules.Add(rule);
			foreach (DocumentDataField field in rule.Fields.OfType<DocumentDataField>())
				field.Rules.Add(rule);
		}

		private static void updateRuleErrors(IEnumerable<RuleBase> rules)
		{
			foreach (DocumentDataField field in rules.SelectMany(rule => rule.Fields).OfType<DocumentDataField>().Distinct())
				field.HasRuleError = field.Rules.Any(rule => rule.HasError);
		}
	}
}
