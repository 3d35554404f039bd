/*
 * Builds the in-memory model of a verification document from its XML. The model covers the header,
 * per-action records, page data, assembling errors, properties, errors and the tree of document
 * fields. The constructor finds the root element once, and each public Create method reads from
 * that root on its own and returns newly built objects, so the methods can be called in any order.
 * CreateDocumentFields walks the XML alongside a DocumentTemplate: each XML element's id selects a
 * template field, and that field's Type decides which private creator builds it. The creators
 * recurse through sections, groups, tables, rows and instance lists down to data fields and their
 * regions. Static helpers turn schema strings into enum values and rectangle strings into Rect
 * values.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Xml.Linq;

using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.Verification
{
    /// <summary>
    /// Holds no state besides the parsed document and its root, so one parser can serve every
    /// Create call for the same XML.
    /// </summary>
    public class DocumentXmlParser
    {
        #region Class members

        /// <summary>
        /// Split treats each character of this array as its own delimiter, so any character from
        /// the schema's delimiter string separates rectangle components.
        /// </summary>
        public static readonly char[] RectangleStringDelimiters = DocumentXmlSchema.RectangleStringDelimiters.ToCharArray();
        
        /// <summary>
        /// createTextField compares each character of a field's flags string with this one
        /// character; a match marks that symbol as uncertain.
        /// </summary>
        public static readonly char UncertainSymbol = DocumentXmlSchema.UncertainSymbolValue[0];
        public static readonly char CertainSymbol = DocumentXmlSchema.CertainSymbolValue[0];

		/// <summary>
		/// Gets xml node name from DocumentAction enum
		/// </summary>
		public static string GetNodeNameForDocumentAction(DocumentAction actionType)
		{
			// Maps each action kind to the child node name under the document root;
			// CreateActionInformation uses the result to find that node.
			switch (actionType)
			{
					case DocumentAction.Creation:
					return DocumentXmlSchema.CreationActionNode;
					case DocumentAction.Export:
					return DocumentXmlSchema.ExportActionNode;
					case DocumentAction.Modification:
					return DocumentXmlSchema.ModificationActionNode;
					case DocumentAction.Recognition:
					return DocumentXmlSchema.RecognitionActionNode;
					case DocumentAction.Verification:
					return DocumentXmlSchema.VerificationActionNode;

				// An enum value outside the five cases fails the argument assertion; if the
				// assertion returns, an empty node name comes back.
				default:
						Assertions.ArgumentValid(false);
						return string.Empty;
			}
		}

        #endregion

        #region Class implementation

        private XDocument _document;
        private XElement _rootElement;

        /// <summary>
        /// Both the document and a root element with the expected qualified name are asserted
        /// present, so every later method may use _rootElement directly.
        /// </summary>
        public DocumentXmlParser(XDocument document)
        {
            Assertions.ArgumentNotNull(document != null);

            _document = document;
            // Adding a string to the namespace forms a qualified XName; only this root lookup is
            // namespace-qualified here, and child lookups go through the Child extension.
            _rootElement = _document.Element(Extensions.XElementExtensions.VerificationDocumentNamespace + 
				DocumentXmlSchema.DocumentNode);

            Assertions.ArgumentNotNull(_rootElement != null);
        }

        // public data accessors

		/// <summary>
		/// Create document header
		/// </summary>
        public DocumentHeader CreateHeader()
        {
            // All arguments are positional and many are strings, so their order must follow the
            // DocumentHeader constructor exactly; a swapped pair would still compile. Only the id
            // uses the non-Safe int accessor.
            return new DocumentHeader(
                _rootElement.KeyIntValue(DocumentXmlSchema.IdKey),
                _rootElement.SafeKeyIntValue(DocumentXmlSchema.IndexKey),
                _rootElement.SafeKeyValue(DocumentXmlSchema.ExternalIdKey),
                _rootElement.SafeKeyIntValue(DocumentXmlSchema.TemplateIdKey),
                _rootElement.SafeKeyIntValue(DocumentXmlSchema.TemplateVersionKey),
                _rootElement.SafeKeyValue(DocumentXmlSchema.TemplateNameKey),
                _rootElement.SafeKeyValue(DocumentXmlSchema.ProcessingErrorsKey),
                _rootElement.SafeKeyValue(DocumentXmlSchema.ProcessingWarningsKey),
                _rootElement.SafeKeyValue(DocumentXmlSchema.RecognizedSymbolsCountKey),
                _rootElement.SafeKeyValue(DocumentXmlSchema.UncertainSymbolsCountKey),
                _rootElement.SafeKeyValue(DocumentXmlSchema.TotalSymbolsCountKey),
                _rootElement.SafeKeyValue(DocumentXmlSchema.SymbolsForVerificationKey),
                _rootElement.SafeKeyValue(DocumentXmlSchema.TitleKey),
                _rootElement.SafeKeyValue(DocumentXmlSchema.CommentKey),
                _rootElement.SafeKeyBoolValue(DocumentXmlSchema.UseForTrainingKey)
            );
        }

		/// <summary>
		/// Create action information
		/// </summary>
		/// <param name="actionType">Action type (created, exported, modified, recognized, verified)</param>
        public ActionInformation CreateActionInformation(DocumentAction actionType)
        {
            // When the node for this action is absent, null is returned instead of an empty
            // record, so callers must check the result for each action type.
            XElement actionInformation = _rootElement.Child(GetNodeNameForDocumentAction(actionType));
            if (actionInformation == null)
            {
                return null;
            }
            return new ActionInformation(actionType,
                actionInformation.SafeKeyValue(DocumentXmlSchema.ComputerNameKey),
                actionInformation.SafeKeyValue(DocumentXmlSchema.TimeKey),
                actionInformation.SafeKeyValue(DocumentXmlSchema.UserNameKey));
        }

		/// <summary>
		/// Create page information (page modification numbers and section instances)
		/// </summary>
        public Dictionary<int, PageInformation> CreatePageInformations()
        {
            // Runs two passes over the same page elements. The first pass numbers the distinct
            // flexible-instance ids of each section template in order of first appearance. The
            // second pass builds one PageInformation per page, keyed by page id. Example: three
            // pages of template 7 with flexible ids 3, 3 and 5 give the map {3→0, 5→1} and a count
            // of 2, so those pages get instance numbers 1, 1 and 2. If only id 3 had appeared, the
            // count would be 1 and every page would get 0.
            XElement pages = _rootElement.Child(DocumentXmlSchema.PagesNode);
            Dictionary<int, PageInformation> pageInformationDictionary = new Dictionary<int, PageInformation>();
            // The attribute key is written here as a literal rather than taken from
            // DocumentXmlSchema; both passes read it with a default of -1.
            string flexibleInstanceId = "FlexibleInstanceId";
            // for handle situations with a few instances calculate for each section instance id
            Dictionary<int, int> sectionTemplateInstance = new Dictionary<int, int>();
            // instance number for each flexible instance id of a section
            Dictionary<int, Dictionary<int, int>> sectionPageInformations = new Dictionary<int, Dictionary<int, int>>();
            // The first pass only fills the two counting dictionaries; no PageInformation is
            // created yet, because the final numbering depends on how many distinct instances a
            // section has.
            foreach (XElement pageElement in pages.SafeChildren(DocumentXmlSchema.PageNode))
            {
                int pageSectionTemplateId = pageElement.SafeKeyIntValue(DocumentXmlSchema.SectionTemplateId);
                // A result of -1 marks a page without a flexible-instance id; such pages never
                // receive a number.
                int pageFlexiInstanceId = pageElement.SafeKeyIntValue(flexibleInstanceId, -1);
                // A template id of zero or less means the page belongs to no section template, so
                // it takes no part in the numbering.
                if (pageSectionTemplateId <= 0)
                {
                    continue;
                }
                // The first page seen for a template starts that template's counter at 0 and
                // creates its empty id-to-number map.
                if (!sectionTemplateInstance.ContainsKey(pageSectionTemplateId))
                {
                    sectionTemplateInstance.Add(pageSectionTemplateId, 0);
                    sectionPageInformations.Add(pageSectionTemplateId, new Dictionary<int, int>());
                }
                int instance = sectionTemplateInstance[pageSectionTemplateId];
                // Only a non-negative id not yet seen takes the next number and advances the
                // counter; repeated ids keep the number from their first appearance.
                if (pageFlexiInstanceId >= 0 && !sectionPageInformations[pageSectionTemplateId].ContainsKey(pageFlexiInstanceId))
                {
                    sectionPageInformations[pageSectionTemplateId].Add(pageFlexiInstanceId, instance);
                    sectionTemplateInstance[pageSectionTemplateId] = instance + 1;
                }
            }
            // The second pass can now tell, from the finished counts, whether a section template
            // really has more than one instance.
            foreach (XElement pageElement in pages.SafeChildren(DocumentXmlSchema.PageNode))
            {
                int pageId = pageElement.KeyIntValue(DocumentXmlSchema.IdKey);
                int pageSectionTemplateId = pageElement.SafeKeyIntValue(DocumentXmlSchema.SectionTemplateId);
                int pageFlexiInstanceId = pageElement.SafeKeyIntValue(flexibleInstanceId, -1);
                // Zero is kept for pages outside a section, for sections with a single distinct
                // instance, and for pages whose id (including -1) was never numbered.
                int instanceNum = 0;
                // The count must exceed 1, so a lone instance is not numbered. A page with id -1
                // fails the final ContainsKey check and keeps 0.
                if (pageSectionTemplateId > 0 && sectionTemplateInstance.ContainsKey(pageSectionTemplateId) &&
                    sectionTemplateInstance[pageSectionTemplateId] > 1 && sectionPageInformations[pageSectionTemplateId].ContainsKey(pageFlexiInstanceId))
                {
                    // Stored numbers are 0-based; adding 1 makes the reported instance numbers
                    // start at 1.
                    instanceNum = sectionPageInformations[pageSectionTemplateId][pageFlexiInstanceId] + 1;
                }
                // Dictionary.Add throws ArgumentException when two page elements carry the same
                // id.
                pageInformationDictionary.Add(pageId, new PageInformation(
                    pageId,
                    pageElement.KeyIntValue(DocumentXmlSchema.ModificationKey),
                    pageElement.KeyIntValue(DocumentXmlSchema.PageImageResolutionKey),
                    pageElement.KeyBoolValue(DocumentXmlSchema.HasColorImageKey),
                    pageElement.SafeKeyValue(DocumentXmlSchema.PageKeyFieldValueKey),
                    pageSectionTemplateId,
                    pageElement.SafeKeyValue(DocumentXmlSchema.SectionTemplateName),
                    instanceNum,
                    pageElement.SafeKeyValue(DocumentXmlSchema.CommentKey)));
            }
            return pageInformationDictionary;
        }

		/// <summary>
		/// Create asseblingErrors list
		/// </summary>
        public List<AssemblingError> CreateAssemblingErrors()
        {
            // Creates one AssemblingError per assembling-error element. The type attribute is read
            // with the non-Safe accessor and must match one of the four known values in
            // stringToAssemblingErrorType.
            XElement assemblingErrors = _rootElement.Child(DocumentXmlSchema.AssemblingErrorsNode);
            List<AssemblingError> assemblingErrorsList = new List<AssemblingError>();
            foreach (XElement pageElement in assemblingErrors.SafeChildren(DocumentXmlSchema.AssemblingErrorNode))
            {
                // Select is deferred, so this sequence builds new DocumentFieldPath objects from
                // the FieldPath children each time it is enumerated, not once here.
                IEnumerable<DocumentFieldPath> fieldPathList = pageElement.SafeChildren(DocumentXmlSchema.FieldPathNode).Select(pathElement =>
                {
                    return new DocumentFieldPath(pathElement.Value);
                });

                // The source XElement itself is handed to the AssemblingError as its last
                // argument, alongside the parsed values.
                assemblingErrorsList.Add(new AssemblingError(
                    stringToAssemblingErrorType(pageElement.KeyValue(DocumentXmlSchema.TypeKey)),
                    pageElement.SafeKeyValue(DocumentXmlSchema.DescriptionKey),
                    pageElement.SafeKeyIntValue(DocumentXmlSchema.WeightKey),
                    pageElement.SafeKeyIntValue(DocumentXmlSchema.PositionKey),
                    pageElement.SafeKeyValue(DocumentXmlSchema.SectionNameKey),
                    fieldPathList, pageElement));
            }
            return assemblingErrorsList;
        }

		/// <summary>
		/// Create document properties list
		/// </summary>
        public Dictionary<string, string> CreateProperties()
        {
            // Reads name/value pairs into a dictionary; the name attribute is read with the
            // non-Safe accessor and the value with the Safe one.
            XElement properties = _rootElement.Child(DocumentXmlSchema.PropertiesNode);
            Dictionary<string, string> propertiesList = new Dictionary<string, string>();
            foreach (XElement pageElement in properties.SafeChildren(DocumentXmlSchema.PropertyNode))
            {
                // Uses the indexer rather than Add, so a repeated property name does not throw;
                // the last value in document order wins.
                propertiesList[pageElement.KeyValue(DocumentXmlSchema.NameKey)] =
                                                pageElement.SafeKeyValue(DocumentXmlSchema.ValueKey);
            }
            return propertiesList;
        }

		/// <summary>
		/// Create document error list
		/// </summary>
        public List<Error> CreateErrors()
        {
            // Creates one Error per error element. Severity and type are read with the non-Safe
            // accessor and mapped through the converters, which accept only the known schema
            // values.
            XElement errors = _rootElement.Child(DocumentXmlSchema.ErrorsNode);
            List<Error> errorList = new List<Error>();
            foreach (XElement errorElement in errors.SafeChildren(DocumentXmlSchema.ErrorNode))
            {
                // Severity maps only to Warning or Error; any other text fails the assertion in
                // stringToErrorCriticality.
                string criticalityString = errorElement.KeyValue(DocumentXmlSchema.SeverityKey);
                string errorTypeString = errorElement.KeyValue(DocumentXmlSchema.TypeKey);
                string message = errorElement.SafeKeyValue(DocumentXmlSchema.MessageKey);
                string contextFieldPath = errorElement.SafeKeyValue(DocumentXmlSchema.ContextFieldPathKey);
                string focusedFieldPath = errorElement.SafeKeyValue(DocumentXmlSchema.FocusedFieldPathKey);

                // Deferred like the assembling-error paths: each enumeration builds fresh
                // DocumentFieldPath objects from the FieldPath children.
                IEnumerable<DocumentFieldPath> affectedFieldPaths = errorElement.SafeChildren(DocumentXmlSchema.FieldPathNode).Select(affectedFieldPathElement =>
                {
                    return new DocumentFieldPath(affectedFieldPathElement.Value);
                });

                // The context and focused paths are always wrapped in DocumentFieldPath objects,
                // whatever the attribute lookup returned.
                errorList.Add(new Error(
                    stringToErrorCriticality(criticalityString),
                    stringToErrorType(errorTypeString),
                    message,
                    new DocumentFieldPath(contextFieldPath),
                    new DocumentFieldPath(focusedFieldPath),
                    affectedFieldPaths));
            }
            return errorList;
        }

        /// <summary>
        /// Builds the field tree under the Sections node, matching each top-level XML element to a
        /// template section by id. Every element needs a template counterpart.
        /// </summary>
        public DocumentRoot CreateDocumentFields(DocumentTemplate template)
        {
            Assertions.ArgumentNotNull(template != null);

            // Top-level sections go through createChildrenForElement as non-instances, so a
            // repetitive section becomes an instance group here and its instances are built one
            // level down.
            DocumentRoot documentRoot = new DocumentRoot(createChildrenForElement(_rootElement.Child(
                DocumentXmlSchema.SectionsNode), 
                template.Sections.Cast<TemplateFieldBase>()));

            // Runs only after the whole tree is built, so it operates on the complete set of
            // fields rather than a partly built one.
            documentRoot.UpdatePreviousAndNextFields();
            return documentRoot;
        }

        /// <summary>
        /// Parses a rectangle given as left, top, right and bottom integers into a Rect of position
        /// and size. Example: components 10, 20, 110 and 70 give a Rect at (10, 20) with width 100
        /// and height 50.
        /// </summary>
        public static Rect ParseRectangleString(string rectangleString)
        {
            // RemoveEmptyEntries lets repeated or leading delimiters pass without creating empty
            // components.
            string[] components = rectangleString.Split(RectangleStringDelimiters, StringSplitOptions.RemoveEmptyEntries);
            // Exactly four components are required; the int.Parse calls below throw
            // FormatException on any non-integer part.
            Assertions.ArgumentValid(components.Length == 4);

            int left = int.Parse(components[0]);
            int top = int.Parse(components[1]);
            int right = int.Parse(components[2]);
            int bottom = int.Parse(components[3]);

            // Width and height are differences, so right below left or bottom below top gives a
            // negative size, which the Rect constructor rejects with ArgumentException.
            return new Rect(left, top, right - left, bottom - top);
        }

        // converting helper functions

        private static AssemblingErrorType stringToAssemblingErrorType(string typeString)
        {
            // Each converter tests the input with NoCaseEquals against each schema value in turn
            // and returns the first match.
            if (typeString.NoCaseEquals(DocumentXmlSchema.KeyFieldMismatchValue))
            {
                return AssemblingErrorType.KeyFieldMismatch;
            }
            if (typeString.NoCaseEquals(DocumentXmlSchema.RequiredItemNotFoundValue))
            {
                return AssemblingErrorType.RequiredItemNotFound;
            }
            if (typeString.NoCaseEquals(DocumentXmlSchema.RubbishItemFoundValue))
            {
                return AssemblingErrorType.RubbishItemFound;
            }
            if (typeString.NoCaseEquals(DocumentXmlSchema.AssemblingRuleErrorValue))
            {
                return AssemblingErrorType.RuleError;
            }
            // Unknown type text fails the assertion; if the assertion returns, KeyFieldMismatch is
            // the fallback.
            Assertions.ArgumentValid(false);
            return AssemblingErrorType.KeyFieldMismatch;
        }

        /// <summary>
        /// Knows only Warning and Error; any other severity fails the assertion and falls back to
        /// Warning.
        /// </summary>
        private static RuleErrorCriticality stringToErrorCriticality(string criticalityString)
        {
            if (criticalityString.NoCaseEquals(DocumentXmlSchema.WarningValue))
            {
                return RuleErrorCriticality.Warning;
            }
            if (criticalityString.NoCaseEquals(DocumentXmlSchema.ErrorValue))
            {
                return RuleErrorCriticality.Error;
            }
            Assertions.ArgumentValid(false);
            return RuleErrorCriticality.Warning;
        }

        /// <summary>
        /// The rule-error value maps to CommonRule, and format, merge and unmatched-region values
        /// map to their own rule types; unknown text falls back to UnmatchedRegionRule after the
        /// assertion.
        /// </summary>
        private static RuleType stringToErrorType(string typeString)
        {
            if (typeString.NoCaseEquals(DocumentXmlSchema.RuleErrorValue))
            {
                return RuleType.CommonRule;
            }
            if (typeString.NoCaseEquals(DocumentXmlSchema.FormatErrorValue))
            {
                return RuleType.FormatRule;
            }
            if (typeString.NoCaseEquals(DocumentXmlSchema.MergeErrorValue))
            {
                return RuleType.MergeChangesRule;
            }
            if (typeString.NoCaseEquals(DocumentXmlSchema.UnmatchedRegionErrorValue))
            {
                return RuleType.UnmatchedRegionRule;
            }
            Assertions.ArgumentValid(false);
            return RuleType.UnmatchedRegionRule;
        }

        /// <summary>
        /// Used by createRegion, which passes the unmatched value as its default, so a region
        /// without a status attribute reaches this method as Unmatched.
        /// </summary>
        private static FieldRegionStatus stringToRegionStatus(string statusString)
        {
            if (statusString.NoCaseEquals(DocumentXmlSchema.MatchedStatusValue))
            {
                return FieldRegionStatus.Matched;
            }
            if (statusString.NoCaseEquals(DocumentXmlSchema.UnmatchedStatusValue))
            {
                return FieldRegionStatus.Unmatched;
            }
            if (statusString.NoCaseEquals(DocumentXmlSchema.UnrecognizedStatusValue))
            {
                return FieldRegionStatus.Unrecognized;
            }
            // Unknown status text fails the assertion and falls back to Matched.
            Assertions.ArgumentValid(false);
            return FieldRegionStatus.Matched;
        }
        
        // helper functions

        private static IEnumerable<int> getSectionPages(XElement sectionElement)
        {
            // Returns the ids of the section's own page children, in document order, as a deferred
            // sequence.
            XElement pagesElement = sectionElement.Child(DocumentXmlSchema.PagesNode);
            return pagesElement.SafeChildren(DocumentXmlSchema.PageNode).Select(pageElement =>
            {
                return pageElement.KeyIntValue(DocumentXmlSchema.IdKey);
            });
        }

        /// <summary>
        /// Builds every child element, whatever its name, as a non-instance field whose template is
        /// found by id among templateFields. The children's order follows the XML.
        /// </summary>
        private IEnumerable<DocumentField> createChildrenForElement(XElement parentElement, IEnumerable<TemplateFieldBase> templateFields)
        {
            List<DocumentField> children = new List<DocumentField>();

            foreach (XElement fieldElement in parentElement.SafeChildren())
            {
                int id = fieldElement.KeyIntValue(DocumentXmlSchema.IdKey);
                // First throws InvalidOperationException when no template field has this id, so
                // the XML and template must agree on ids at this level.
                TemplateFieldBase templateField = templateFields.First(childField => childField.Id == id);

                DocumentField documentField = createFieldForElement(fieldElement, templateField, false);
                // Cell status comes only from the element's local name; createFieldForElement
                // knows nothing of cells.
                documentField.IsCell = fieldElement.Name.LocalName == DocumentXmlSchema.CellNode;

                children.Add(documentField);
            }

            return children;
        }

        /// <summary>
        /// A null parent gives an empty list, so a missing Instances node means zero instances.
        /// </summary>
        private IEnumerable<DocumentField> createInstancesForElement(XElement parentElement, TemplateFieldBase templateField)
        {
            List<DocumentField> instances = new List<DocumentField>();

            if (parentElement != null)
            {
                // && binds tighter than ||, so this reads as: the element is a Table, or the
                // template exists and is of Table type.
                bool groupIsTable = parentElement.Name.LocalName == DocumentXmlSchema.TableNode || 
                    templateField != null && templateField.Type == TemplateFieldType.Table;
                // Table instances are Row elements and all other instances are Field elements;
                // children with other names are not read.
                string childrenNodeName = groupIsTable ? DocumentXmlSchema.RowNode : DocumentXmlSchema.FieldNode;

                foreach (XElement instanceElement in parentElement.SafeChildren(childrenNodeName))
                {
                    // Passing true marks the element as an instance, so createFieldForElement
                    // builds the plain field instead of wrapping it in another instance group.
                    DocumentField documentInstance = createFieldForElement(instanceElement, templateField, true);
                    instances.Add(documentInstance);
                }
            }

            return instances;
        }

        /// <summary>
        /// Chooses the creator from the template field's type, not from the XML element name. The
        /// casts below throw InvalidCastException if the template object's class does not match its
        /// Type.
        /// </summary>
        private DocumentField createFieldForElement(XElement fieldElement, TemplateFieldBase templateField, bool fieldIsInstance)
        {
            switch (templateField.Type)
            {
            // Instance groups are made by this parser and are not expected as template entries;
            // meeting one fails the assertion.
            case TemplateFieldType.InstanceGroup:
                Assertions.ArgumentValid(false);
                return null;
            case TemplateFieldType.Section:
                return createSectionForElement(fieldElement, (TemplateSection)templateField, fieldIsInstance);
            case TemplateFieldType.Group:
            case TemplateFieldType.Table:
                return createGroupForElement(fieldElement, (TemplateGroup)templateField, fieldIsInstance);
            // A repetitive checkmark group outside an instance becomes an instance group; each
            // instance then comes back here with fieldIsInstance true and is built as a normal
            // checkmark group.
            case TemplateFieldType.CheckmarkGroup:
                return (templateField.IsRepetetive && !fieldIsInstance)
                    ? createInstanceGroup(fieldElement, templateField)
                    : createCheckmarkGroupForElement(fieldElement, (TemplateCheckmarkGroup)templateField);
            // The same wrapping applies to every data-field type, so a repetitive text field, for
            // example, becomes a group of text-field instances.
            default:
                return (templateField.IsRepetetive && !fieldIsInstance)
                    ? createInstanceGroup(fieldElement, templateField)
                    : createDataFieldForElement(fieldElement, templateField);
            }
        }

        /// <summary>
        /// Wraps a repetitive non-section, non-group field: the header and regions come from the
        /// element, the instances from its Instances child, and the template is wrapped in a
        /// TemplateInstanceGroup.
        /// </summary>
        private DocumentGroup createInstanceGroup(XElement fieldElement, TemplateFieldBase templateField)
        {
            // header
            int id = fieldElement.KeyIntValue(DocumentXmlSchema.IdKey);
            string name = fieldElement.SafeKeyValue(DocumentXmlSchema.NameKey);
            // The XML stores a hidden flag, so visibility is its negation; an element without that
            // flag is treated as visible by the Safe accessor's result.
            bool isVisible = !fieldElement.SafeKeyBoolValue(DocumentXmlSchema.IsHiddenKey);
            
            // instances
            IEnumerable<DocumentField> instances = createInstancesForElement(
                fieldElement.Child(DocumentXmlSchema.InstancesNode), templateField);

            // instance group template field
            TemplateInstanceGroup instanceGroupField = new TemplateInstanceGroup(templateField);

            // HasInstancesInXml is set to true for groups whose members came from an Instances
            // list.
            return new DocumentGroup(id, name, isVisible, 
                createFieldRegions(fieldElement, templateField != null ? templateField.Type : TemplateFieldType.Group),
                instances, instanceGroupField) { HasInstancesInXml = true };
        }

        /// <summary>
        /// Builds a section as an instance group when it is repetitive and not already an instance;
        /// otherwise it is built as a plain section with its own children. Sections carry page ids
        /// but no field regions.
        /// </summary>
        private DocumentSection createSectionForElement(XElement sectionElement, TemplateSection templateSection, bool sectionIsInstance)
        {
            // header
            int id = sectionElement.KeyIntValue(DocumentXmlSchema.IdKey);
            string name = sectionElement.SafeKeyValue(DocumentXmlSchema.NameKey);
            bool isVisible = !sectionElement.SafeKeyBoolValue(DocumentXmlSchema.IsHiddenKey);
            // The page list is read in both branches, so the instance-group wrapper and a single
            // instance each keep the page ids found on their own element.
            IEnumerable<int> pages = getSectionPages(sectionElement);

            // children
            IEnumerable<DocumentField> children;
            DocumentSection documentSection = null;
            // A single instance of a repetitive section arrives with sectionIsInstance true and
            // takes the else branch, reading its Children against the same template.
            if (!sectionIsInstance && templateSection.IsRepetetive)
            {
                // instances
                children = createInstancesForElement(sectionElement.Child(DocumentXmlSchema.InstancesNode), templateSection);

                // instance group template field
                TemplateInstanceGroup instanceGroupField = new TemplateInstanceGroup(templateSection);

                // Instances come from the Instances child; a missing child yields an empty
                // section, not an error.
                documentSection = new DocumentSection(id, name, isVisible, children, pages, instanceGroupField);
                documentSection.HasInstancesInXml = true;
            }
            else
            {
                // children
                children = createChildrenForElement(sectionElement.Child(DocumentXmlSchema.ChildrenNode), templateSection.Children);
                // Child elements are matched to templateSection.Children by id, which throws when
                // an id is unknown.
                documentSection = new DocumentSection(id, name, isVisible, children, pages, templateSection);
                documentSection.HasInstancesInXml = false;
            }

            return documentSection;
        }

        /// <summary>
        /// Branches on the XML element name first. A Table element becomes a DocumentTable whose
        /// rows are read straight from the element. A Row element becomes a DocumentTableRow whose
        /// fields sit directly inside it. Any other element becomes a group, which is an instance
        /// group when it is repetitive or has a Table template.
        /// </summary>
        private DocumentGroup createGroupForElement(XElement groupElement, TemplateGroup templateGroup, bool groupIsInstance)
        {
            // header
            int id = groupElement.KeyIntValue(DocumentXmlSchema.IdKey);
            string name = groupElement.SafeKeyValue(DocumentXmlSchema.NameKey);
            bool isVisible = !groupElement.SafeKeyBoolValue(DocumentXmlSchema.IsHiddenKey);
            // Instances get regions built with the TableRow type and everything else with the
            // Group type.
            IEnumerable<FieldRegion> fieldRegions = createFieldRegions(groupElement,
                (groupIsInstance ? TemplateFieldType.TableRow : TemplateFieldType.Group));
            string groupType = groupElement.Name.LocalName;

            // children
            IEnumerable<DocumentField> children;
            DocumentGroup documentField = null;
            // The element name decides the branch here, unlike createFieldForElement, which
            // switches on the template type.
            if (groupType == DocumentXmlSchema.TableNode)
            {
                // instances
                children = createInstancesForElement(groupElement, templateGroup);
                
                // instance group template field
                TemplateInstanceGroup templateField = new TemplateInstanceGroup(templateGroup);

                documentField = new DocumentTable(id, name, isVisible, fieldRegions, children, templateField);
                documentField.HasInstancesInXml = true;
            }
            else if (groupType == DocumentXmlSchema.RowNode)
            {
                // A row takes its name from the enclosing table element, not from its own name
                // attribute, so every row of a table shares the table's name.
                string tableBlockName = groupElement.Parent.SafeKeyValue(DocumentXmlSchema.NameKey);
                int rowNum = groupElement.SafeKeyIntValue(DocumentXmlSchema.RowNumberKey);
                string tableBlockId = groupElement.SafeKeyValue(DocumentXmlSchema.TableBlockIdKey);
                // children
                children = createChildrenForElement(groupElement, templateGroup.Children);
                documentField = new DocumentTableRow(id, tableBlockName, isVisible,
                    fieldRegions, children, templateGroup, tableBlockId, rowNum);
                documentField.HasInstancesInXml = false;
            }
            else
            {
                // Table-type templates whose XML element is not named Table are still read as
                // instance groups from an Instances child.
                if (!groupIsInstance && (templateGroup.IsRepetetive || templateGroup.Type == TemplateFieldType.Table))
                {
                    // instances
                    children = createInstancesForElement(groupElement.Child(DocumentXmlSchema.InstancesNode), templateGroup);

                    // instance group template field
                    TemplateInstanceGroup templateField = new TemplateInstanceGroup(templateGroup);

                    documentField = new DocumentGroup(id, name, isVisible, fieldRegions, children, templateField);
                    documentField.HasInstancesInXml = true;
                }
                else
                {
                    // children
                    children = createChildrenForElement(groupElement.Child(DocumentXmlSchema.ChildrenNode), templateGroup.Children);
                    documentField = new DocumentGroup(id, name, isVisible, fieldRegions, children, templateGroup);
                    documentField.HasInstancesInXml = false;
                }
            }
            
            return documentField;
        }

        /// <summary>
        /// Children are read only as Field elements under the Children node and built directly as
        /// data fields, so repetitive checkmarks inside a checkmark group are not wrapped.
        /// Verification flags come from the ChoiceValue child, the merge flag from the group
        /// element, and the selection limits from the template.
        /// </summary>
        private static DocumentCheckmarkGroup createCheckmarkGroupForElement(XElement groupElement, TemplateCheckmarkGroup templateGroup)
        {
            // children
            List<DocumentField> children = new List<DocumentField>();
            // Each child must have a template entry with its id, because First throws otherwise.
            foreach (XElement childElement in groupElement.Child(DocumentXmlSchema.ChildrenNode).SafeChildren(DocumentXmlSchema.FieldNode))
            {
                int id = childElement.KeyIntValue(DocumentXmlSchema.IdKey);
                // The cast is needed because createDataFieldForElement returns the
                // DocumentDataField type and the list holds DocumentField.
                TemplateFieldBase templateField = templateGroup.Children.First(childField => childField.Id == id);
                children.Add((DocumentField)createDataFieldForElement(childElement, templateField));
            }

            // suggests
            var suggests = from suggestElement in groupElement.Child(DocumentXmlSchema.SuggestsNode).SafeChildren(DocumentXmlSchema.SuggestNode)
                            select suggestElement.Value;

            // value
            XElement value = groupElement.Child(DocumentXmlSchema.ChoiceValueNode);

            // The suggest values are passed as a deferred query that reads the Suggest elements
            // whenever it is enumerated.
            return new DocumentCheckmarkGroup(
                groupElement.KeyIntValue(DocumentXmlSchema.IdKey),
                groupElement.SafeKeyValue(DocumentXmlSchema.NameKey),
                !groupElement.SafeKeyBoolValue(DocumentXmlSchema.IsHiddenKey),
                children,
                createFieldRegions(groupElement, TemplateFieldType.CheckmarkGroup),
                value.SafeKeyBoolValue(DocumentXmlSchema.IsVerifiedKey),
                value.SafeKeyBoolValue(DocumentXmlSchema.NeedVerificationKey),
                value.SafeKeyBoolValue(DocumentXmlSchema.NeedDoubleVerificationKey),
                groupElement.SafeKeyBoolValue(DocumentXmlSchema.IsMergedKey),
                suggests,
                templateGroup.MinSelectedCount,
                templateGroup.MaxSelectedCount,
                templateGroup);
        }

        /// <summary>
        /// Reads the attributes shared by all data fields, then picks the value child by field
        /// type: BoolValue for checkmarks, PictureValue for pictures and TextValue for the four
        /// text-like types.
        /// </summary>
        private static DocumentDataField createDataFieldForElement(XElement fieldElement, TemplateFieldBase templateField)
        {
            int id = fieldElement.KeyIntValue(DocumentXmlSchema.IdKey);
            string name = fieldElement.SafeKeyValue(DocumentXmlSchema.NameKey);
            bool isVisible = !fieldElement.SafeKeyBoolValue(DocumentXmlSchema.IsHiddenKey);
            // Regions are built from the element's Regions child before the type switch, so every
            // data-field kind gets them.
            IEnumerable<FieldRegion> regions = createFieldRegions(fieldElement, templateField.Type);
            bool isMerged = fieldElement.SafeKeyBoolValue(DocumentXmlSchema.IsMergedKey);

            // Suggest values stay a deferred Select over the Suggest children; the picture branch
            // does not use them.
            IEnumerable<string> suggests = fieldElement.Child(DocumentXmlSchema.SuggestsNode).SafeChildren(DocumentXmlSchema.SuggestNode).Select(suggestElement =>
            {
                return suggestElement.Value;
            });

            // The template type chosen by the caller decides the field class; only the listed
            // types are supported.
            switch (templateField.Type)
            {
            case TemplateFieldType.Checkmark:
                // The checked state is the Value attribute of the BoolValue child, read with the
                // same Safe accessor as the three verification flags.
                XElement checkmarkElement = fieldElement.Child(DocumentXmlSchema.BoolValueNode);
                return new DocumentCheckmark(id, name, isVisible, regions, 
                    checkmarkElement.SafeKeyBoolValue(DocumentXmlSchema.ValueKey),
                    checkmarkElement.SafeKeyBoolValue(DocumentXmlSchema.IsVerifiedKey),
                    checkmarkElement.SafeKeyBoolValue(DocumentXmlSchema.NeedVerificationKey),
                    checkmarkElement.SafeKeyBoolValue(DocumentXmlSchema.NeedDoubleVerificationKey),
                    isMerged, suggests, templateField);
            // Picture fields keep only their verification flags and merge flag; they have no
            // value, suggests or text regions.
            case TemplateFieldType.Picture:
                XElement pictureElement = fieldElement.Child(DocumentXmlSchema.PictureValueNode);
                return new DocumentPictureField(id, name, isVisible, regions,
                    pictureElement.SafeKeyBoolValue(DocumentXmlSchema.IsVerifiedKey),
                    pictureElement.SafeKeyBoolValue(DocumentXmlSchema.NeedVerificationKey),
                    pictureElement.SafeKeyBoolValue(DocumentXmlSchema.NeedDoubleVerificationKey),
                    isMerged, templateField);
            // Text, numeric, currency and date-time fields share one reader, which extracts text
            // and flags and then switches again on the type.
            case TemplateFieldType.Text:
            case TemplateFieldType.Numeric:
            case TemplateFieldType.Currency:
            case TemplateFieldType.DateTime:
                return createTextField(id, name, isVisible, regions, isMerged,
                    fieldElement.Child(DocumentXmlSchema.TextValueNode), templateField, suggests);
            // Any other template type fails the operation assertion and yields null.
            default:
                Assertions.OperationValid(false);
                return null;
            }
        }

        /// <summary>
        /// Builds one FieldRegion per Region element under the field's Regions child, in document
        /// order.
        /// </summary>
        private static IEnumerable<FieldRegion> createFieldRegions(XElement fieldElement, TemplateFieldType fieldType)
        {
            List<FieldRegion> regions = new List<FieldRegion>();
            // An element without Region children contributes an empty region list.
            foreach (XElement regionElement in fieldElement.Child(DocumentXmlSchema.RegionsNode).SafeChildren(DocumentXmlSchema.RegionNode))
            {
                regions.Add(createRegion(regionElement, fieldType));
            }
            return regions;
        }

        /// <summary>
        /// Builds one region from its element. Unmatched regions have their rectangles dropped and
        /// are marked not calculated. Table regions also carry columns and horizontal separators.
        /// Other regions have their rectangles normalized, and a null normalization result
        /// downgrades the region to Unmatched.
        /// </summary>
        private static FieldRegion createRegion(XElement regionElement, TemplateFieldType fieldType)
        {
            // A missing id attribute becomes an empty string through ?? whenever KeyValue returns
            // null.
            string id = regionElement.KeyValue(DocumentXmlSchema.IdKey) ?? string.Empty;
            int pageId = regionElement.KeyIntValue(DocumentXmlSchema.PageIdKey);

            // The unmatched value is passed as the default, so a region without a status attribute
            // is read as Unmatched.
            FieldRegionStatus regionStatus = stringToRegionStatus(regionElement.SafeKeyValue(DocumentXmlSchema.StatusKey,
                DocumentXmlSchema.UnmatchedStatusValue));
            List<Rect> rectangles = new List<Rect>();
            rectangles.AddRange(regionElement.SafeChildren(DocumentXmlSchema.RectNode).Select(
                element => ParseRectangleString(element.Value)));

            // Rectangles are parsed before this check, so a malformed rectangle throws even in a
            // region that is then cleared.
            if (regionStatus == FieldRegionStatus.Unmatched)
            {
                rectangles.Clear();
            }

            // Regions are calculated unless unmatched; the non-table branch can still clear this
            // flag after normalization.
            bool isCalculated = regionStatus != FieldRegionStatus.Unmatched;

            // The grandparent is the owning field element, above the Regions node, so only regions
            // written directly on a Table element are read as table blocks.
            bool isTableBlock = regionElement.Parent.Parent.Name.LocalName == DocumentXmlSchema.TableNode;

            // Table-block rectangles are kept exactly as parsed, without normalization.
            if (isTableBlock)
            {
                // Columns and separators are deferred Select queries; their int.Parse calls run
                // only when the TableFieldRegion enumerates them.
                IEnumerable<TableColumn> columns = regionElement.SafeChildren(DocumentXmlSchema.ColumnNode).Select(element =>
                {
                    return createColumn(element);
                });

                // Each separator element's text must be a plain integer, because int.Parse throws
                // FormatException otherwise.
                IEnumerable<int> horizontalSeparatorValues = regionElement.SafeChildren(DocumentXmlSchema.HorizontalSeparatorNode).Select(element =>
                {
                    return int.Parse(element.Value);
                });

                return new TableFieldRegion(id, pageId, regionStatus, isCalculated, rectangles, columns, horizontalSeparatorValues);
            }
            else
            {
                // An unmatched region reaches here with an empty list; whatever
                // NormalizeRectangles returns for that list is what the region keeps.
                IEnumerable<Rect> normalized = FieldRegionHelper.NormalizeRectangles(rectangles);
                // A null result marks the rectangles unusable, so the region is recorded as
                // unmatched and not calculated and carries the null sequence.
                if (normalized == null)
                {
                    regionStatus = FieldRegionStatus.Unmatched;
                    isCalculated = false;
                }
                return new FieldRegion(id, pageId, regionStatus, isCalculated, normalized);
            }
        }

        /// <summary>
        /// All three column attributes are read with the non-Safe int accessor; the left and right
        /// positions are passed unchanged.
        /// </summary>
        private static TableColumn createColumn(XElement element)
        {
            int id = element.KeyIntValue(DocumentXmlSchema.IdKey);
            int leftPosition = element.KeyIntValue(DocumentXmlSchema.LeftPosKey);
            int rightPosition = element.KeyIntValue(DocumentXmlSchema.RightPosKey);

            return new TableColumn(id, leftPosition, rightPosition);
        }

        /// <summary>
        /// Reads the text, flags, verification flags, binary-data flag and text regions from the
        /// TextValue element, then builds the field class for the template type. Only Currency,
        /// DateTime and Numeric read an extra typed value attribute.
        /// </summary>
        private static DocumentTextField createTextField(int id, string name, bool isVisible, IEnumerable<FieldRegion> regions,
            bool isMerged, XElement valueElement, TemplateFieldBase templateField, IEnumerable<string> suggests)
        {
            string text = valueElement.SafeKeyValue(DocumentXmlSchema.TextKey);
            string flagsString = valueElement.SafeKeyValue(DocumentXmlSchema.FlagsKey);
            // Produces one flag per character of the flags string, true only where the character
            // equals UncertainSymbol. For example, a three-character string whose second character
            // is that symbol gives false, true, false. The sequence is deferred.
            IEnumerable<bool> flags = flagsString.Select(c => c == UncertainSymbol);

            bool isVerified = valueElement.SafeKeyBoolValue(DocumentXmlSchema.IsVerifiedKey);
            bool needVerification = valueElement.SafeKeyBoolValue(DocumentXmlSchema.NeedVerificationKey);
            bool needDoubleVerification = valueElement.SafeKeyBoolValue(DocumentXmlSchema.NeedDoubleVerificationKey);
            bool containsBinaryData = valueElement.SafeKeyBoolValue(DocumentXmlSchema.ContainsBinaryDataKey);

            IEnumerable<FieldRegion> textRegions = createTextRegions(valueElement);

            // The same type check as in createDataFieldForElement, so only the four text-like
            // types reach this switch.
            switch (templateField.Type)
            {
            case TemplateFieldType.Currency:
                return new DocumentCurrencyField(id, name, isVisible, regions, isVerified, needVerification,
                    needDoubleVerification, isMerged, suggests, containsBinaryData, text, flags, 
                    valueElement.SafeKeyValue(DocumentXmlSchema.CurrencyKey),
                    textRegions, templateField);
            case TemplateFieldType.DateTime:
                return new DocumentDateTimeField(id, name, isVisible, regions, isVerified, needVerification,
                    needDoubleVerification, isMerged, suggests, containsBinaryData, text, flags, 
                    valueElement.SafeKeyValue(DocumentXmlSchema.DateTimeKey), textRegions,
                    templateField);
            case TemplateFieldType.Numeric:
                return new DocumentNumericField(id, name, isVisible, regions, isVerified, needVerification, needDoubleVerification,
                    isMerged, suggests, containsBinaryData, text, flags, valueElement.SafeKeyValue(DocumentXmlSchema.NumericKey),
                    textRegions, templateField);
            case TemplateFieldType.Text:
                return new DocumentTextField(id, name, isVisible, regions, isVerified, needVerification, needDoubleVerification,
                    isMerged, suggests, containsBinaryData, text, flags, textRegions, templateField);
            // Any other type fails the operation assertion and returns null.
            default:
                Assertions.OperationValid(false);
                return null;
            }
        }

        /// <summary>
        /// Text regions sit directly under the value element, not under a Regions node, and each
        /// becomes its own FieldRegion.
        /// </summary>
        private static IEnumerable<FieldRegion> createTextRegions(XElement valueElement)
        {
            List<FieldRegion> regions = new List<FieldRegion>();
            foreach (XElement textRegionElement in valueElement.SafeChildren(DocumentXmlSchema.TextRegionNode))
            {
                regions.Add(createTextRegion(textRegionElement));
            }
            return regions;
        }
        
        /// <summary>
        /// Text regions have an empty id and are always Matched and calculated. Their rectangles
        /// are neither normalized nor cleared, unlike field regions in createRegion.
        /// </summary>
        private static FieldRegion createTextRegion(XElement textRegionElement)
        {
            // The page id is optional here and uses the Safe accessor, unlike field regions, which
            // require it.
            int pageId = textRegionElement.SafeKeyIntValue(DocumentXmlSchema.PageIdKey);
            List<Rect> rectangles = new List<Rect>();
            rectangles.AddRange(textRegionElement.SafeChildren(DocumentXmlSchema.RectNode).Select(
                element => ParseRectangleString(element.Value)));
            // The rectangle list is passed unchanged, so an element without Rect children gives a
            // matched region with no rectangles.
            return new FieldRegion(string.Empty, pageId, FieldRegionStatus.Matched, true, rectangles);
        }

        #endregion
    }
}
