/*
 * Reads a verification document held as XML and turns it into the program's document objects: a
 * header, per-action information, page information, assembling errors, rule errors, a property map
 * and a tree of fields. The constructor finds the root element once. Each public Create method
 * then reads its own part of that root and keeps no state between calls, so they can be called in
 * any order. CreateDocumentFields pairs every field element with a template field by id and
 * recurses. It goes through createChildrenForElement and createFieldForElement into the section,
 * group, checkmark-group and data-field builders, which call createInstancesForElement for
 * repetitive items. Field geometry comes from region elements whose rectangle strings are parsed
 * by ParseRectangleString.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification {

    public class DocumentXmlParser {
        /// <summary>
        /// The parsed document is kept, but every read below goes through _rootElement.
        /// </summary>
        private readonly XDocument _document;
        /// <summary>
        /// The document's top-level element, taken from the verification namespace in the
        /// constructor. Every Create method starts its lookup here.
        /// </summary>
        private readonly XElement _rootElement;

        /// <summary>
        /// Characters that may separate the four coordinates of a rectangle string; any of them
        /// splits the string in ParseRectangleString.
        /// </summary>
        public static readonly char[] RectangleStringDelimiters = DocumentXmlSchema.RectangleStringDelimiters.ToCharArray();
        /// <summary>
        /// Only the first character of each schema value is used. createTextField marks a symbol as
        /// uncertain only when its flag character equals UncertainSymbol.
        /// </summary>
        public static readonly char UncertainSymbol = DocumentXmlSchema.UncertainSymbolValue[0];
        public static readonly char CertainSymbol = DocumentXmlSchema.CertainSymbolValue[0];

        /// <summary>
        /// Maps an action kind to the name of the child element of the root that holds that
        /// action's details. CreateActionInformation uses it to find the node. An enum value
        /// outside the five handled cases fails the argument assertion; if that assertion returns,
        /// an empty name is returned.
        /// </summary>
        public static string GetNodeNameForDocumentAction(DocumentAction actionType) {
            switch (actionType) {
                case DocumentAction.Creation :
                    return DocumentXmlSchema.CreationActionNode;
                case DocumentAction.Export:
                    return DocumentXmlSchema.ExportActionNode;
                case DocumentAction.Modification :
                    return DocumentXmlSchema.ModificationActionNode;
                case DocumentAction.Recognition :
                    return DocumentXmlSchema.RecognitionActionNode;
                case DocumentAction.Verification :
                    return DocumentXmlSchema.VerificationActionNode;
                default:
                    Assertions.ArgumentValid(false);
                    return string.Empty;
            }
        }

        /// <summary>
        /// The root must be the document node in the verification namespace. An XName with that
        /// namespace does not match an element of the same local name in another namespace, so such
        /// a document fails the second assertion.
        /// </summary>
        public DocumentXmlParser(XDocument document) {
            Assertions.ArgumentNotNull(document != null);
            _document = document;
            _rootElement = _document.Element(XElementExtensions.VerificationDocumentNamespace + DocumentXmlSchema.DocumentNode);
            Assertions.ArgumentNotNull(_rootElement != null);
        }

        /// <summary>
        /// The document id is read with KeyIntValue, while every other header attribute uses a Safe
        /// reader. The id is the one value the header reads differently from the rest.
        /// </summary>
        public DocumentHeader CreateHeader() {
            return new DocumentHeader(_rootElement.KeyIntValue(DocumentXmlSchema.IdKey),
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
        /// Returns null when the root has no node for the given action, so callers must handle a
        /// document that never went through that action.
        /// </summary>
        public ActionInformation CreateActionInformation(DocumentAction actionType) {
            XElement actionElement = _rootElement.Child(GetNodeNameForDocumentAction(actionType));
            if (actionElement == null) {
                return null;
            }
            return new ActionInformation(actionType,
                                       actionElement.SafeKeyValue(DocumentXmlSchema.ComputerNameKey),
                                       actionElement.SafeKeyValue(DocumentXmlSchema.TimeKey),
                                       actionElement.SafeKeyValue(DocumentXmlSchema.UserNameKey)
            );
        }

        /// <summary>
        /// Builds page information keyed by page id, in two passes over the same page elements. The
        /// first pass numbers the distinct flexible instances within each section template in order
        /// of first appearance. The second pass gives each page a one-based position, but only in
        /// sections with more than one instance; otherwise the position is 0.
        /// </summary>
        public Dictionary<int, PageInformation> CreatePageInformations() {
            XElement pagesElement = _rootElement.Child(DocumentXmlSchema.PagesNode);
            Dictionary<int, PageInformation> infos = new Dictionary<int, PageInformation>();
            // The attribute name is written here as a literal rather than taken from
            // DocumentXmlSchema.
            string flexibleInstanceIdKey = "FlexibleInstanceId";

            // Per section template id, the next free zero-based position. After the first pass
            // this equals the number of distinct flexible instances seen in that section.
            Dictionary<int, int> flexibleSectionPositionCurrentValue = new Dictionary<int, int>();
            // Per section template id, a map from flexible instance id to its zero-based position.
            Dictionary<int, Dictionary<int, int>> flexibleInstancePagePositionsBySectionId = new Dictionary<int, Dictionary<int, int>>();
            foreach (XElement pageElement in pagesElement.SafeChildren(DocumentXmlSchema.PageNode)) {
                int sectionTemplateId = pageElement.SafeKeyIntValue(DocumentXmlSchema.SectionTemplateId);
                // -1 is passed as the default, and negative instance ids are skipped below, so
                // pages without the attribute never get a position.
                int flexibleInstanceId = pageElement.SafeKeyIntValue(flexibleInstanceIdKey, -1);
                // Pages without a positive section template id take no part in numbering and keep
                // position 0 in the second pass.
                if (sectionTemplateId <= 0) {
                    continue;
                }
                // The section is registered before the instance check. A section whose pages all
                // lack an instance id still gets a counter of 0.
                if (!flexibleSectionPositionCurrentValue.ContainsKey(sectionTemplateId)) {
                    flexibleSectionPositionCurrentValue.Add(sectionTemplateId, 0);
                    flexibleInstancePagePositionsBySectionId.Add(sectionTemplateId, new Dictionary<int, int>());
                }
                int nextPosition = flexibleSectionPositionCurrentValue[sectionTemplateId];
                // A repeated instance id keeps the position it got on its first page. For example,
                // pages of section 7 with instances 10, 10, 11 map 10 to 0 and 11 to 1, and leave
                // the counter at 2.
                if (flexibleInstanceId < 0 || flexibleInstancePagePositionsBySectionId[sectionTemplateId].ContainsKey(flexibleInstanceId)) {
                    continue;
                }

                flexibleInstancePagePositionsBySectionId[sectionTemplateId].Add(flexibleInstanceId, nextPosition);
                flexibleSectionPositionCurrentValue[sectionTemplateId] = nextPosition + 1;
            }

            foreach (XElement pageElement in pagesElement.SafeChildren(DocumentXmlSchema.PageNode)) {
                int id = pageElement.KeyIntValue(DocumentXmlSchema.IdKey);
                int sectionTemplateId = pageElement.SafeKeyIntValue(DocumentXmlSchema.SectionTemplateId);
                int flexibleInstanceId = pageElement.SafeKeyIntValue(flexibleInstanceIdKey, -1);
                int flexibleSectionPosition = 0;
                // Position numbering applies only when the section has at least two distinct
                // instances. In the example above, the pages get positions 1, 1 and 2. A section
                // whose only instance is 5 has a counter of 1, so its page keeps 0.
                if (sectionTemplateId > 0 && flexibleSectionPositionCurrentValue.ContainsKey(sectionTemplateId)
                    && flexibleSectionPositionCurrentValue[sectionTemplateId] > 1
                    && flexibleInstancePagePositionsBySectionId[sectionTemplateId].ContainsKey(flexibleInstanceId)) {
                    flexibleSectionPosition = flexibleInstancePagePositionsBySectionId[sectionTemplateId][flexibleInstanceId] + 1;
                }
                // Dictionary.Add throws ArgumentException if two page elements carry the same id.
                infos.Add(id,
                          new PageInformation(id,
                                              pageElement.KeyIntValue(DocumentXmlSchema.ModificationKey),
                                              pageElement.KeyIntValue(DocumentXmlSchema.PageImageResolutionKey),
                                              pageElement.KeyBoolValue(DocumentXmlSchema.HasColorImageKey),
                                              pageElement.SafeKeyValue(DocumentXmlSchema.PageKeyFieldValueKey),
                                              sectionTemplateId,
                                              pageElement.SafeKeyValue(DocumentXmlSchema.SectionTemplateName),
                                              flexibleSectionPosition,
                                              pageElement.SafeKeyValue(DocumentXmlSchema.CommentKey)
                              )
                );
            }
            return infos;
        }

        /// <summary>
        /// Reads each assembling-error node under the root's assembling-errors node. Its type
        /// string is mapped to an enum, and the raw element is handed to the error object along
        /// with the parsed values.
        /// </summary>
        public List<AssemblingError> CreateAssemblingErrors() {
            XElement errorsElement = _rootElement.Child(DocumentXmlSchema.AssemblingErrorsNode);
            List<AssemblingError> assemblingErrors = new List<AssemblingError>();
            foreach (XElement errorElement in errorsElement.SafeChildren(DocumentXmlSchema.AssemblingErrorNode)) {
                // Select is deferred. The DocumentFieldPath objects are created whenever the
                // sequence is enumerated, not at this point.
                IEnumerable<DocumentFieldPath> paths = errorElement.SafeChildren(DocumentXmlSchema.FieldPathNode).Select(
                    pathElement => new DocumentFieldPath(pathElement.Value)
                );
                // The type attribute is read with KeyValue and must match one of the four known
                // values; anything else fails the assertion in stringToAssemblingErrorType.
                assemblingErrors.Add(new AssemblingError(stringToAssemblingErrorType(errorElement.KeyValue(DocumentXmlSchema.TypeKey)),
                                                         errorElement.SafeKeyValue(DocumentXmlSchema.DescriptionKey),
                                                         errorElement.SafeKeyIntValue(DocumentXmlSchema.WeightKey),
                                                         errorElement.SafeKeyIntValue(DocumentXmlSchema.PositionKey),
                                                         errorElement.SafeKeyValue(DocumentXmlSchema.SectionNameKey),
                                                         paths,
                                                         errorElement));
            }
            return assemblingErrors;
        }

        /// <summary>
        /// Collects name/value pairs from property nodes. The indexer is used instead of Add, so a
        /// repeated property name does not throw and the last value wins.
        /// </summary>
        public Dictionary<string, string> CreateProperties() {
            XElement propertiesElement = _rootElement.Child(DocumentXmlSchema.PropertiesNode);
            Dictionary<string, string> properties = new Dictionary<string, string>();
            foreach (XElement propertyElement in propertiesElement.SafeChildren(DocumentXmlSchema.PropertyNode)) {
                properties[propertyElement.KeyValue(DocumentXmlSchema.NameKey)] = propertyElement.SafeKeyValue(DocumentXmlSchema.ValueKey);
            }
            return properties;
        }

        /// <summary>
        /// Reads rule errors. Severity and type are read with KeyValue and converted by
        /// stringToErrorCriticality and stringToErrorType, which assert on unknown values. The
        /// other attributes use Safe readers.
        /// </summary>
        public List<Error> CreateErrors() {
            XElement errorsElement = _rootElement.Child(DocumentXmlSchema.ErrorsNode);
            List<Error> reportErrors = new List<Error>();
            foreach (XElement errorElement in errorsElement.SafeChildren(DocumentXmlSchema.ErrorNode)) {
                string severity = errorElement.KeyValue(DocumentXmlSchema.SeverityKey);
                string type = errorElement.KeyValue(DocumentXmlSchema.TypeKey);
                string message = errorElement.SafeKeyValue(DocumentXmlSchema.MessageKey);
                string contextFieldPath = errorElement.SafeKeyValue(DocumentXmlSchema.ContextFieldPathKey);
                string focusedFieldPath = errorElement.SafeKeyValue(DocumentXmlSchema.FocusedFieldPathKey);
                // A deferred query, like the paths in CreateAssemblingErrors; it is evaluated when
                // the Error enumerates it.
                IEnumerable<DocumentFieldPath> instancePaths = errorElement.SafeChildren(DocumentXmlSchema.FieldPathNode).Select(
                    pathElement => new DocumentFieldPath(pathElement.Value)
                );
                // Both field paths are wrapped even when the attribute was absent, so the Error
                // always receives two path objects for whatever value SafeKeyValue returned.
                reportErrors.Add(new Error(stringToErrorCriticality(severity),
                                                          stringToErrorType(type),
                                                          message,
                                                          new DocumentFieldPath(contextFieldPath),
                                                          new DocumentFieldPath(focusedFieldPath),
                                                          instancePaths));
            }
            return reportErrors;
        }

        /// <summary>
        /// Builds the whole field tree. Each direct child of the sections node is paired with the
        /// template section of the same id. The previous/next links are set only after the full
        /// tree exists, because they span the finished structure.
        /// </summary>
        public DocumentRoot CreateDocumentFields(DocumentTemplate template) {
            Assertions.ArgumentNotNull(template != null);
            // Enumerable.First throws InvalidOperationException in createChildrenForElement if a
            // section element's id has no matching template section.
            DocumentRoot result = new DocumentRoot(createChildrenForElement(_rootElement.Child(DocumentXmlSchema.SectionsNode), template.Sections.Cast<TemplateFieldBase>()));
            result.UpdatePreviousAndNextFields();
            return result;
        }

        /// <summary>
        /// Converts a four-number string of left, top, right and bottom into a Rect of position and
        /// size. For example, the tokens 10, 20, 110 and 70 give a Rect at (10, 20) with width 100
        /// and height 50.
        /// </summary>
        public static Rect ParseRectangleString(string rectangleString) {
            // RemoveEmptyEntries lets consecutive delimiters count as one. Any count other than
            // four tokens fails the assertion.
            string[] points = rectangleString.Split(RectangleStringDelimiters, StringSplitOptions.RemoveEmptyEntries);
            Assertions.ArgumentValid(points.Length == 4);
            // int.Parse throws FormatException on a non-integer token.
            int left = int.Parse(points[0]);
            int top = int.Parse(points[1]);
            int right = int.Parse(points[2]);
            int bottom = int.Parse(points[3]);
            // A right below left or a bottom below top gives a negative size, which the WPF Rect
            // constructor rejects with ArgumentException.
            Rect rect = new Rect(left, top, right - left, bottom - top);
            return rect;
        }

        /// <summary>
        /// Compares the type text against the four schema values with NoCaseEquals. Unknown text
        /// fails the assertion; if the assertion returns, KeyFieldMismatch is used.
        /// </summary>
        private static AssemblingErrorType stringToAssemblingErrorType(string typeString) {
            if (typeString.NoCaseEquals(DocumentXmlSchema.KeyFieldMismatchValue)) {
                return AssemblingErrorType.KeyFieldMismatch;
            }
            if (typeString.NoCaseEquals(DocumentXmlSchema.RequiredItemNotFoundValue)) {
                return AssemblingErrorType.RequiredItemNotFound;
            }
            if (typeString.NoCaseEquals(DocumentXmlSchema.RubbishItemFoundValue)) {
                return AssemblingErrorType.RubbishItemFound;
            }
            if (typeString.NoCaseEquals(DocumentXmlSchema.AssemblingRuleErrorValue)) {
                return AssemblingErrorType.RuleError;
            }
            Assertions.ArgumentValid(false);
            return AssemblingErrorType.KeyFieldMismatch;
        }

        /// <summary>
        /// Only the warning and error values are accepted. Anything else fails the assertion and
        /// falls back to Warning if the assertion returns.
        /// </summary>
        private static RuleErrorCriticality stringToErrorCriticality(string criticalityString) {
            if (criticalityString.NoCaseEquals(DocumentXmlSchema.WarningValue)) {
                return RuleErrorCriticality.Warning;
            }
            if (criticalityString.NoCaseEquals(DocumentXmlSchema.ErrorValue)) {
                return RuleErrorCriticality.Error;
            }
            Assertions.ArgumentValid(false);
            return RuleErrorCriticality.Warning;
        }

        /// <summary>
        /// Maps each of the four schema error strings to its rule type. Unknown text fails the
        /// assertion, with UnmatchedRegionRule as the fallback.
        /// </summary>
        private static RuleType stringToErrorType(string typeString) {
            if (typeString.NoCaseEquals(DocumentXmlSchema.RuleErrorValue)) {
                return RuleType.CommonRule;
            }
            if (typeString.NoCaseEquals(DocumentXmlSchema.FormatErrorValue)) {
                return RuleType.FormatRule;
            }
            if (typeString.NoCaseEquals(DocumentXmlSchema.MergeErrorValue)) {
                return RuleType.MergeChangesRule;
            }
            if (typeString.NoCaseEquals(DocumentXmlSchema.UnmatchedRegionErrorValue)) {
                return RuleType.UnmatchedRegionRule;
            }
            Assertions.ArgumentValid(false);
            return RuleType.UnmatchedRegionRule;
        }

        /// <summary>
        /// createRegion passes the unmatched value as the default when the status attribute is
        /// missing, so a missing status becomes Unmatched, not an assertion failure.
        /// </summary>
        private static FieldRegionStatus stringToRegionStatus(string statusString) {
            if (statusString.NoCaseEquals(DocumentXmlSchema.MatchedStatusValue)) {
                return FieldRegionStatus.Matched;
            }
            if (statusString.NoCaseEquals(DocumentXmlSchema.UnmatchedStatusValue)) {
                return FieldRegionStatus.Unmatched;
            }
            if (statusString.NoCaseEquals(DocumentXmlSchema.UnrecognizedStatusValue)) {
                return FieldRegionStatus.Unrecognized;
            }
            Assertions.ArgumentValid(false);
            return FieldRegionStatus.Matched;
        }

        /// <summary>
        /// Returns a deferred sequence of the ids of the page nodes inside the section's pages
        /// node. It is evaluated when the section enumerates it.
        /// </summary>
        private IEnumerable<int> getSectionPages(XElement sectionElement) {
            XElement pagesElement = sectionElement.Child(DocumentXmlSchema.PagesNode);
            return pagesElement.SafeChildren(DocumentXmlSchema.PageNode).Select(pageElement => pageElement.KeyIntValue(DocumentXmlSchema.IdKey));
        }

        /// <summary>
        /// Pairs every child element of parentElement, whatever its name, with the template field
        /// of the same id. Each is built as a non-instance, so a repetitive template field here
        /// becomes an instance group.
        /// </summary>
        private IEnumerable<DocumentField> createChildrenForElement(XElement parentElement, IEnumerable<TemplateFieldBase> templateFields) {
            List<DocumentField> resultFields = new List<DocumentField>();
            foreach (XElement fieldElement in parentElement.SafeChildren()) {
                int id = fieldElement.KeyIntValue(DocumentXmlSchema.IdKey);
                // First throws InvalidOperationException when no template field has this id, which
                // stops the whole parse.
                TemplateFieldBase tfield = templateFields.First(childField => childField.Id == id);
                DocumentField field = createFieldForElement(fieldElement,
                                                            tfield,
                                                            false
                    );
                // The cell flag comes only from the element name, not from the template.
                field.IsCell = fieldElement.Name.LocalName == DocumentXmlSchema.CellNode;
                resultFields.Add(field);
            }
            return resultFields;
        }

        /// <summary>
        /// Builds the instances of a repetitive field or the rows of a table. Every instance is
        /// created with the instance flag set, so createFieldForElement does not wrap it in another
        /// instance group. A missing parent gives an empty list.
        /// </summary>
        private IEnumerable<DocumentField> createInstancesForElement(XElement parentElement, TemplateFieldBase templateField) {
            List<DocumentField> resultInstances = new List<DocumentField>();
            if (parentElement == null) {
                return resultInstances;
            }
            // Table rows are recognised either by a table element name or by a Table template
            // type. The template check covers the case where createSectionForElement or
            // createGroupForElement passes an instances node instead of the table element.
            bool isTable = parentElement.Name.LocalName == DocumentXmlSchema.TableNode || (templateField != null && templateField.Type == TemplateFieldType.Table);
            string instanceNodeName = isTable ? DocumentXmlSchema.RowNode : DocumentXmlSchema.FieldNode;
            foreach (XElement instanceElement in parentElement.SafeChildren(instanceNodeName)) {
                 instanceElement.KeyIntValue(DocumentXmlSchema.IdKey);
                 // All instances share the template field of their owner, because instances of one
                 // repetitive field have the same structure.
                 DocumentField instance = createFieldForElement(instanceElement, templateField, true);
                 resultInstances.Add(instance);
            }
            
            return resultInstances;
        }

        /// <summary>
        /// Chooses the builder from the template field type, not from the element name. The casts
        /// throw InvalidCastException if the template object's class does not match its Type.
        /// </summary>
        private DocumentField createFieldForElement(XElement fieldElement,
                                                    TemplateFieldBase templateField,
                                                    bool fieldIsInstance
            ) {
            switch (templateField.Type) {
                // Instance groups are built only by the code in this class and are never read
                // directly from a template, so this case fails the assertion.
                case TemplateFieldType.InstanceGroup :
                    Assertions.ArgumentValid(false);
                    return null;
                case TemplateFieldType.Section:
                    return createSectionForElement(fieldElement, (TemplateSection)templateField, fieldIsInstance);
                case TemplateFieldType.Group:
                case TemplateFieldType.Table:
                    return createGroupForElement(fieldElement, (TemplateGroup)templateField, fieldIsInstance);
                case TemplateFieldType.CheckmarkGroup:
                    // A repetitive checkmark group first becomes an instance group. Its instances
                    // then come back here with the instance flag set and reach
                    // createCheckmarkGroupForElement.
                    if (templateField.IsRepetetive && !fieldIsInstance) {
                        return createInstanceGroup(fieldElement, templateField);
                    }
                    return createCheckmarkGroupForElement(fieldElement, (TemplateCheckmarkGroup)templateField);
                default :
                    // Data fields follow the same two steps as checkmark groups: a wrapper for the
                    // repetitive field, then a plain data field for each instance.
                    if (templateField.IsRepetetive && !fieldIsInstance) {
                        return createInstanceGroup(fieldElement, templateField);
                    }
                    return createDataFieldForElement(fieldElement, templateField);
            }
        }

        /// <summary>
        /// Wraps a repetitive checkmark group or data field. Its instances come from the element's
        /// instances node, and its template is a TemplateInstanceGroup built around the original
        /// template field. HasInstancesInXml marks that the children came from an instances node.
        /// </summary>
        private DocumentGroup createInstanceGroup(XElement fieldElement, TemplateFieldBase templateField) {
            int fieldId = fieldElement.KeyIntValue(DocumentXmlSchema.IdKey);
            string fieldName = fieldElement.SafeKeyValue(DocumentXmlSchema.NameKey);
            bool visible = !fieldElement.SafeKeyBoolValue(DocumentXmlSchema.IsHiddenKey);
            IEnumerable<DocumentField> instances = createInstancesForElement(fieldElement.Child(DocumentXmlSchema.InstancesNode), templateField);
            TemplateInstanceGroup instanceGroup = new TemplateInstanceGroup(templateField);
            return new DocumentGroup(
                fieldId,
                fieldName,
                visible,
                createFieldRegions(fieldElement, templateField != null ? templateField.Type : TemplateFieldType.Text),
                instances,
                instanceGroup
                )
                {HasInstancesInXml = true};
        }

        /// <summary>
        /// A repetitive section read as a non-instance takes its children from the instances node,
        /// and each child is a section instance. Otherwise, the children come from the children
        /// node and are matched by id against the template's children. Both forms read their page
        /// ids from the section's own pages node.
        /// </summary>
        private DocumentSection createSectionForElement(XElement sectionElement,
                                                        TemplateSection templateSection,
                                                        bool sectionIsInstance) {
            IEnumerable<DocumentField> children;
            DocumentSection result = null;

            int fieldId = sectionElement.KeyIntValue(DocumentXmlSchema.IdKey);
            string fieldName = sectionElement.SafeKeyValue(DocumentXmlSchema.NameKey);
            bool visible = !sectionElement.SafeKeyBoolValue(DocumentXmlSchema.IsHiddenKey);

            if (!sectionIsInstance && templateSection.IsRepetetive) {
                children = createInstancesForElement(sectionElement.Child(DocumentXmlSchema.InstancesNode),
                                                     templateSection);
                TemplateInstanceGroup instanceGroup = new TemplateInstanceGroup(templateSection);
                result = new DocumentSection(
                    fieldId,
                    fieldName,
                    visible,
                    children,
                    getSectionPages(sectionElement),
                    instanceGroup)
                { HasInstancesInXml = true };
            } else {
                children = createChildrenForElement(sectionElement.Child(DocumentXmlSchema.ChildrenNode),
                                                     templateSection.Children);
                result = new DocumentSection(
                    fieldId,
                    fieldName,
                    visible,
                    children,
                    getSectionPages(sectionElement),
                    templateSection)
                    { HasInstancesInXml = false};
            }
            return result;
        }

        private DocumentGroup createGroupForElement(XElement groupElement,
                                                    TemplateGroup templateGroup,
                                                    bool groupIsInstance) {
            IEnumerable<DocumentField> children;
            DocumentGroup result = null;

            // Group geometry is read as TableRow when the element is an instance and as Group
            // otherwise. createRegion looks separately at whether the grandparent of a region is a
            // table.
            int fieldId = groupElement.KeyIntValue(DocumentXmlSchema.IdKey);
            string fieldName = groupElement.SafeKeyValue(DocumentXmlSchema.NameKey);
            bool visible = !groupElement.SafeKeyBoolValue(DocumentXmlSchema.IsHiddenKey);
            IEnumerable<FieldRegion> regions = createFieldRegions(groupElement,
                                                                  groupIsInstance
                                                                      ? TemplateFieldType.TableRow
                                                                      : TemplateFieldType.Group);
            String tagName = groupElement.Name.LocalName;

            // A table element holds its rows directly, not inside an instances node.
            // createInstancesForElement therefore reads row elements from the table element
            // itself, and each row comes back here through createFieldForElement with the instance
            // flag set.
            if (tagName == DocumentXmlSchema.TableNode) {
                children = createInstancesForElement(groupElement,
                                                     templateGroup);
                TemplateInstanceGroup instanceGroup = new TemplateInstanceGroup(templateGroup);
                result = new DocumentTable(
                    fieldId,
                    fieldName,
                    visible,
                    regions,
                    children,
                    instanceGroup)
                { HasInstancesInXml = true };
            } else if (tagName == DocumentXmlSchema.RowNode) {
                // A row has no name of its own in this model. It takes the name attribute of its
                // parent table element, and its block id and row number are read from the row.
                String blockIdString = groupElement.SafeKeyValue(DocumentXmlSchema.TableBlockIdKey);
                String tableName = groupElement.Parent.SafeKeyValue(DocumentXmlSchema.NameKey);
                int rowNumber = groupElement.SafeKeyIntValue(DocumentXmlSchema.RowNumberKey);

                // The row's cells are its direct children, matched by id against the table
                // template's children.
                children = createChildrenForElement(groupElement,
                                                    templateGroup.Children);
                result = new DocumentTableRow(
                    fieldId,
                    tableName,
                    visible,
                    regions,
                    children,
                    templateGroup,
                    blockIdString,
                    rowNumber)
                    {HasInstancesInXml = false};
            } else {
                // A repetitive group, or a Table template that is not stored as a table element,
                // gets its instances from the instances node. Otherwise, the group reads ordinary
                // children from the children node.
                if (!groupIsInstance && (templateGroup.IsRepetetive || templateGroup.Type == TemplateFieldType.Table)) {
                    children = createInstancesForElement(groupElement.Child(DocumentXmlSchema.InstancesNode),
                                                         templateGroup);
                    TemplateInstanceGroup instanceGroup = new TemplateInstanceGroup(templateGroup);
                    result = new DocumentGroup(
                        fieldId,
                        fieldName,
                        visible,
                        regions,
                        children,
                        instanceGroup)
                        {HasInstancesInXml = true};
                } else {
                    children = createChildrenForElement(groupElement.Child(DocumentXmlSchema.ChildrenNode),
                                                         templateGroup.Children);
                    result = new DocumentGroup(fieldId,
                                               fieldName,
                                               visible,
                                               regions,
                                               children,
                                               templateGroup)
                        {HasInstancesInXml = false};
                }
            }

            return result;
        }


        /// <summary>
        /// Builds a checkmark group. Each field node under the children node is matched by id to a
        /// template checkmark and built directly as a data field, without the repetitive check in
        /// createFieldForElement. The group's verification flags are read from its choice value
        /// node, and its selection limits are taken from the template.
        /// </summary>
        private DocumentCheckmarkGroup createCheckmarkGroupForElement(XElement groupElement,
                                                                      TemplateCheckmarkGroup templateGroup
            ) {
            List<DocumentField> checkmarks = new List<DocumentField>();
            
            foreach (XElement checkmarkElement in groupElement.Child(DocumentXmlSchema.ChildrenNode).SafeChildren(DocumentXmlSchema.FieldNode)) {
                int id = checkmarkElement.KeyIntValue(DocumentXmlSchema.IdKey);
                // First throws InvalidOperationException if a checkmark id is missing from the
                // template group's children.
                TemplateFieldBase tfield = templateGroup.Children.First(childField => childField.Id == id);
                DocumentField mark = createDataFieldForElement(checkmarkElement, tfield);
                checkmarks.Add(mark);
            }

            XElement choiseValueElement = groupElement.Child(DocumentXmlSchema.ChoiceValueNode);
            // A deferred query over the suggestion nodes, evaluated when the group enumerates it.
            IEnumerable<string> suggestions = groupElement.Child(DocumentXmlSchema.SuggestsNode).SafeChildren(DocumentXmlSchema.SuggestNode).Select(
                suggestElement => suggestElement.Value
            );
            IEnumerable<FieldRegion> regions = createFieldRegions(groupElement, TemplateFieldType.CheckmarkGroup);

            int fieldId = groupElement.KeyIntValue(DocumentXmlSchema.IdKey);
            return new DocumentCheckmarkGroup (
                fieldId,
                groupElement.SafeKeyValue(DocumentXmlSchema.NameKey),
                !groupElement.SafeKeyBoolValue(DocumentXmlSchema.IsHiddenKey),
                checkmarks,
                regions,
                choiseValueElement.SafeKeyBoolValue(DocumentXmlSchema.IsVerifiedKey), 
                choiseValueElement.SafeKeyBoolValue(DocumentXmlSchema.NeedVerificationKey),
                choiseValueElement.SafeKeyBoolValue(DocumentXmlSchema.NeedDoubleVerificationKey),
                groupElement.SafeKeyBoolValue(DocumentXmlSchema.IsMergedKey),
                suggestions,
                templateGroup.MinSelectedCount,
                templateGroup.MaxSelectedCount,
                templateGroup);
        }

        /// <summary>
        /// Reads the attributes common to every data field, then builds the type-specific field
        /// from its value node. Text, Numeric, Currency and DateTime share createTextField. Any
        /// other type fails the operation assertion and returns null if the assertion returns.
        /// </summary>
        private DocumentDataField createDataFieldForElement(XElement fieldElement,
                                                            TemplateFieldBase templateField
            ) {
            int fieldId = fieldElement.KeyIntValue(DocumentXmlSchema.IdKey);
            string fieldName = fieldElement.SafeKeyValue(DocumentXmlSchema.NameKey);
            bool visible = !fieldElement.SafeKeyBoolValue(DocumentXmlSchema.IsHiddenKey);
            IEnumerable<FieldRegion> regions = createFieldRegions(fieldElement, templateField.Type);
            bool merged = fieldElement.SafeKeyBoolValue(DocumentXmlSchema.IsMergedKey);
            IEnumerable<string> suggestions = fieldElement.Child(DocumentXmlSchema.SuggestsNode).SafeChildren(DocumentXmlSchema.SuggestNode).Select(
                suggestElement => suggestElement.Value
            );

            switch (templateField.Type) {
                case TemplateFieldType.Checkmark:
                    // A checkmark stores both its value and its verification flags as attributes
                    // of one boolean value node.
                    XElement checkmarkValueElement = fieldElement.Child(DocumentXmlSchema.BoolValueNode);
                    return new DocumentCheckmark(fieldId, fieldName, visible,
                                                 regions,
                                                 checkmarkValueElement.SafeKeyBoolValue(DocumentXmlSchema.ValueKey),
                                                 checkmarkValueElement.SafeKeyBoolValue(DocumentXmlSchema.IsVerifiedKey),
                                                 checkmarkValueElement.SafeKeyBoolValue(DocumentXmlSchema.NeedVerificationKey),
                                                 checkmarkValueElement.SafeKeyBoolValue(DocumentXmlSchema.NeedDoubleVerificationKey),
                                                 merged,
                                                 suggestions,
                                                 templateField);
                case TemplateFieldType.Picture:
                    // A picture field has no value of its own; only its verification flags are
                    // read.
                    XElement pictureValueElement = fieldElement.Child(DocumentXmlSchema.PictureValueNode);
                    return new DocumentPictureField(fieldId, fieldName, visible,
                                                    regions,
                                                    pictureValueElement.SafeKeyBoolValue(DocumentXmlSchema.IsVerifiedKey),
                                                    pictureValueElement.SafeKeyBoolValue(DocumentXmlSchema.NeedVerificationKey),
                                                    pictureValueElement.SafeKeyBoolValue(DocumentXmlSchema.NeedDoubleVerificationKey),
                                                    merged,
                                                    templateField);
                case TemplateFieldType.Text:
                case TemplateFieldType.Numeric:
                case TemplateFieldType.Currency:
                case TemplateFieldType.DateTime:
                    XElement textValueElement = fieldElement.Child(DocumentXmlSchema.TextValueNode);
                    return createTextField(
                        fieldId,
                        fieldName, 
                        visible,
                        regions,
                        merged,
                        textValueElement,
                        templateField, suggestions);
                default :
                    Assertions.OperationValid(false);
                    return null;
            }
        }

        /// <summary>
        /// Builds one region for each region node under the field's regions node. fieldType is
        /// passed through but is not used by createRegion.
        /// </summary>
        private IEnumerable<FieldRegion> createFieldRegions(XElement fieldElement, TemplateFieldType fieldType) {
            List<FieldRegion> regions = new List<FieldRegion>();
            foreach (XElement regionElement in fieldElement.Child(DocumentXmlSchema.RegionsNode).SafeChildren(DocumentXmlSchema.RegionNode)) {
                regions.Add(createRegion(regionElement, fieldType));
            }
            return regions;
        }

        /// <summary>
        /// Builds one field region. A missing id becomes an empty string and a missing status
        /// becomes Unmatched. A region under a table element becomes a TableFieldRegion with
        /// columns and row separators. Any other region has its rectangles normalised, and it is
        /// demoted to Unmatched if normalisation yields null.
        /// </summary>
        private FieldRegion createRegion(XElement regionElement, TemplateFieldType fieldType) {
            string regionId = regionElement.KeyValue(DocumentXmlSchema.IdKey);
            if (regionId == null) {
                regionId = string.Empty;
            }
            int pageId = regionElement.KeyIntValue(DocumentXmlSchema.PageIdKey);
            FieldRegionStatus regionStatus = stringToRegionStatus(regionElement.SafeKeyValue(DocumentXmlSchema.StatusKey, DocumentXmlSchema.UnmatchedStatusValue));
            List<Rect> rectangles = new List<Rect>();

            // All rectangles are parsed before the status check, so a malformed rectangle throws
            // even for an unmatched region whose rectangles are then discarded.
            rectangles.AddRange(
                regionElement.SafeChildren(DocumentXmlSchema.RectNode).Select(
                    element => ParseRectangleString(element.Value)
                )
            );

            // An unmatched region keeps no geometry.
            if (regionStatus == FieldRegionStatus.Unmatched) {
                rectangles.Clear();
            }
            
            // Goes up two levels, past the regions node to the field element that owns the region,
            // and tests whether that element is a table.
            if (regionElement.Parent.Parent.Name.LocalName == DocumentXmlSchema.TableNode) {
                // Columns and separators are deferred queries. Their int.Parse and createColumn
                // calls run only when the TableFieldRegion enumerates them.
                IEnumerable<TableColumn> columns =
                    regionElement.SafeChildren(DocumentXmlSchema.ColumnNode ).Select(
                        element => createColumn(element)
                    );
                    
                IEnumerable<int> horizontalSeparators =
                    regionElement.SafeChildren(DocumentXmlSchema.HorizontalSeparatorNode).Select(element => int.Parse(element.Value));
                    
                // Table regions are passed on without rectangle normalisation and count as visited
                // unless unmatched.
                return new TableFieldRegion(regionId, 
                                            pageId,
                                            regionStatus, 
                                            regionStatus != FieldRegionStatus.Unmatched, 
                                            rectangles,
                                            columns,
                                            horizontalSeparators);
            }
            // A region counts as visited whenever it is matched or unrecognized.
            bool isVisited = regionStatus != FieldRegionStatus.Unmatched;

            IEnumerable<Rect> normalizedRectangles = FieldRegionHelper.NormalizeRectangles(rectangles);
            // A null result from NormalizeRectangles turns even a matched region into an
            // unvisited, unmatched one.
            if (normalizedRectangles == null) {
                regionStatus = FieldRegionStatus.Unmatched;
                isVisited = false;
            }
            return new FieldRegion(regionId, 
                                   pageId,
                                   regionStatus, 
                                   isVisited,
                                   normalizedRectangles);
        }

        /// <summary>
        /// The column id and both edges are read with KeyIntValue, so each of them is expected on
        /// every column node.
        /// </summary>
        private TableColumn createColumn(XElement element) {
            int id = element.KeyIntValue(DocumentXmlSchema.IdKey);
            int left = element.KeyIntValue(DocumentXmlSchema.LeftPosKey);
            int right = element.KeyIntValue(DocumentXmlSchema.RightPosKey);
            return new TableColumn(id, left, right);
        }

        /// <summary>
        /// Builds a text-like field from its text value node. The flags string gives one
        /// uncertainty marker per character, and text regions are read from the value node itself.
        /// Currency, DateTime and Numeric fields also get their typed value as raw attribute text,
        /// which is passed on unparsed.
        /// </summary>
        private DocumentTextField createTextField(int id,
                                                  string name,
                                                  bool isVisible,
                                                  IEnumerable<FieldRegion> regions,
                                                  bool isMerged,
                                                  XElement valueElement,
                                                  TemplateFieldBase templateField,
                                                  IEnumerable<string> suggests) {
            string text = valueElement.SafeKeyValue(DocumentXmlSchema.TextKey);
            string flags = valueElement.SafeKeyValue(DocumentXmlSchema.FlagsKey);
            // Each flag character maps to true only if it equals UncertainSymbol; every other
            // character, CertainSymbol included, maps to false. For example, three flags whose
            // middle one is UncertainSymbol give false, true, false. The query is deferred.
            IEnumerable<bool> uncertainSymbols = flags.Select(character => character == UncertainSymbol);
            bool isVerified = valueElement.SafeKeyBoolValue(DocumentXmlSchema.IsVerifiedKey);
            bool needVerification = valueElement.SafeKeyBoolValue(DocumentXmlSchema.NeedVerificationKey);
            bool needDoubleVerification = valueElement.SafeKeyBoolValue(DocumentXmlSchema.NeedDoubleVerificationKey);
            bool containsBinaryData = valueElement.SafeKeyBoolValue(DocumentXmlSchema.ContainsBinaryDataKey);
            IEnumerable<FieldRegion> textRegions = createTextRegions(valueElement);
            // The caller reaches this only for the four text-like types. Any other type fails the
            // operation assertion and returns null if the assertion returns.
            switch (templateField.Type) {
                case TemplateFieldType.Currency:
                    return new DocumentCurrencyField(
                        id,
                        name,
                        isVisible,
                        regions,
                        isVerified,
                        needVerification,
                        needDoubleVerification,
                        isMerged,
                        suggests,
                        containsBinaryData,
                        text,
                        uncertainSymbols,
                        valueElement.SafeKeyValue(DocumentXmlSchema.CurrencyKey),
                        textRegions,
                        templateField);
                case TemplateFieldType.DateTime:
                    return new DocumentDateTimeField(
                        id,
                        name,
                        isVisible,
                        regions,
                        isVerified,
                        needVerification,
                        needDoubleVerification,
                        isMerged,
                        suggests,
                        containsBinaryData,
                        text,
                        uncertainSymbols,
                        valueElement.SafeKeyValue(DocumentXmlSchema.DateTimeKey),
                        textRegions,
                        templateField);
                case TemplateFieldType.Numeric:
                    return new DocumentNumericField(id,
                                                    name,
                                                    isVisible,
                                                    regions,
                                                    isVerified,
                                                    needVerification,
                                                    needDoubleVerification,
                                                    isMerged,
                                                    suggests,
                                                    containsBinaryData,
                                                    text,
                                                    uncertainSymbols,
                                                    valueElement.SafeKeyValue(DocumentXmlSchema.NumericKey),
                                                    textRegions,
                                                    templateField);
                case TemplateFieldType.Text:
                    return new DocumentTextField(
                        id,
                        name,
                        isVisible,
                        regions,
                        isVerified,
                        needVerification,
                        needDoubleVerification,
                        isMerged,
                        suggests,
                        containsBinaryData,
                        text,
                        uncertainSymbols,
                        textRegions,
                        templateField);
                default :
                    Assertions.OperationValid(false);
                    return null;
            }
        }

        /// <summary>
        /// Builds one region for each text-region node directly under the value node. Unlike field
        /// regions, these are not wrapped in a regions node.
        /// </summary>
        private IEnumerable<FieldRegion> createTextRegions(XElement valueElement) {
            List<FieldRegion> regions = new List<FieldRegion>();
            foreach (XElement regionElement in valueElement.SafeChildren(DocumentXmlSchema.TextRegionNode)) {
                regions.Add(createTextRegion(regionElement));
            }
            return regions;
        }

        /// <summary>
        /// A text region has no id or status attribute. It is always built as matched and visited
        /// with an empty id, and its rectangles are passed on without the normalisation that
        /// createRegion applies.
        /// </summary>
        private FieldRegion createTextRegion(XElement textRegionElement) {
            // The page id uses a Safe reader here, while createRegion reads it with KeyIntValue.
            int pageId = textRegionElement.SafeKeyIntValue(DocumentXmlSchema.PageIdKey);
            List<Rect> rectangles = new List<Rect>();
            rectangles.AddRange(
                textRegionElement.SafeChildren(DocumentXmlSchema.RectNode).Select(
                    element => ParseRectangleString(element.Value)
                )
            );
            return new FieldRegion(
                string.Empty,
                pageId,
                FieldRegionStatus.Matched,
                true,
                rectangles);
        }
    }
}
