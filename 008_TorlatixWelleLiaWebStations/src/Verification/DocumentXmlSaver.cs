/*
 * Turns a VerificationDocument into an XDocument in the verification document namespace. Before
 * that, it rewrites the regions of certain groups so the saved file carries page areas for them.
 * The constructor runs updateGroupRegions over the whole field tree, which changes the document's
 * own region lists. SaveDocumentToXml then reads the header, action records, operator data,
 * assembling errors, pages, properties, rule errors and sections from that stored document.
 * Sections and fields are written by mutual recursion among createSection, addDescendants,
 * createDescendants and createField, and the public static Create*Value methods build the value
 * elements for single field kinds.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
    /// <summary>
    /// Серриализатор полей документа в xml-файл.
    /// </summary>
    public class DocumentXmlSaver
    {
        #region Construction & destruction
        /// <summary>
        /// Создать сериализатор для документа.
        /// </summary>
        /// <param name="document">Сериализуемый документ.</param>
        public DocumentXmlSaver(VerificationDocument document)
        {
            // The null check runs before anything is stored or mutated, so a rejected call leaves
            // no half-built saver behind.
            Assertions.ArgumentNotNull(document != null);

            _document = document;

            // This runs once per saver, before any save, and edits region lists on the document
            // itself. The document therefore leaves the constructor changed even if
            // SaveDocumentToXml is never called.
            updateGroupRegions(_document.Root);
        }

        /// <summary>
        /// Walks the field tree depth first and gives qualifying groups synthetic matched regions.
        /// A group qualifies when it is not the root, is not a section, has a Group template and
        /// has a MaxRegionsCount of zero. A fake table returns at once, so neither it nor anything
        /// below it is visited.
        /// </summary>
        private void updateGroupRegions(DocumentField field)
        {
            // Все области привязки помечаем как найденные
            if (field.IsFakeTable)
                return;

            // Children are handled before their parent, so a nested group's synthetic regions
            // already exist when an enclosing group collects regions from its descendants. Moving
            // this loop below the group handling would make parents miss those regions.
            foreach (DocumentField documentField in field.Descendants)
                updateGroupRegions(documentField);

            // Группы с константными областями привязки
            if (field.Parent != null &&
                field as DocumentSection == null &&
                field.TemplateField != null &&
                field.TemplateField.Type == TemplateFieldType.Group &&
                field.TemplateField.MaxRegionsCount == 0)
            {
                // Climbs parents until it reaches either a section or an ancestor whose template
                // allows regions (MaxRegionsCount not zero). Example: a group with limit 0 under
                // another group with limit 0 under a group with limit 3 stops at the one with
                // limit 3. Reaching a section selects the second branch.
                DocumentField @group = field;
                // Группа с областями привязки у одного из родителей
                do
                    @group = @group.Parent;
                while (@group as DocumentSection == null && @group.TemplateField.MaxRegionsCount == 0);

                // Группа найдена
                if (@group as DocumentSection == null)
                {
                    // The field's former regions are discarded, so afterwards it mirrors only the
                    // matched regions of that ancestor; unmatched ancestor regions are not copied.
                    field.Regions.Clear();

                    foreach (FieldRegion groupRegion in @group.Regions)
                        if (groupRegion.IsMatched)
                        {
                            // Each copy keeps the ancestor region's page id and builds its
                            // rectangles by passing every ancestor rectangle through the
                            // Inflate(-1) extension. The new region has an empty id and Matched
                            // status.
                            List<Rect> rectangles = new List<Rect>();
                            foreach (Rect rectangle in groupRegion.Rectangles)
                                rectangles.Add(rectangle.Inflate(-1));

                            // An empty id does not stop these regions from being saved:
                            // addFieldRegions writes any matched region regardless of id.
                            field.Regions.Add(new FieldRegion(string.Empty,
                                                              groupRegion.PageId,
                                                              FieldRegionStatus.Matched,
                                                              true,
                                                              rectangles));
                        }
                }
                else
                {
                    // Включаем в поле области привязки страниц, на которых найдены его потомки
                    foreach (DocumentField descendant in field.Descendants)
                    {
                        // For an instance group, regions are gathered from the instance group's
                        // children (its cells) rather than from the instance group itself.
                        if (descendant.TemplateField.Type == TemplateFieldType.InstanceGroup)
                        {
                            foreach (DocumentField cell in descendant.Descendants)
                                foreach (FieldRegion descendantRegion in cell.Regions)
                                {
                                    if (descendantRegion.IsMatched)
                                    {
                                        // Do not add regions if any region from the group was added yet
                                        bool existsMatchedRegion = false;
                                        // This linear scan keeps at most one matched region per
                                        // page on the group. Any matched region already on that
                                        // page, whatever its rectangles, blocks adding another.
                                        // Example: cells matched on pages 2, 2 and 4 give the
                                        // group two new regions, one for page 2 and one for page
                                        // 4.
                                        foreach (FieldRegion region in field.Regions)
                                        {
                                            if (region.IsMatched && region.PageId == descendantRegion.PageId)
                                            {
                                                existsMatchedRegion = true;
                                                break;
                                            }
                                        }
                                        if (!existsMatchedRegion)
                                        {
                                            // The added region covers the whole page image, from
                                            // (0,0) to its LastSize. The image lookup and a
                                            // positive width and height are asserted before it is
                                            // built.
                                            PageImage pageImage = App.PageImages.GetPageImage(descendantRegion.PageId);
                                            Assertions.ArgumentValid(pageImage != null, "pageImage != null");
                                            Assertions.ArgumentValid(pageImage.LastSize.Height > 0 && pageImage.LastSize.Width > 0, "pageImage.LastSize");
                                            field.Regions.Add(new FieldRegion(string.Empty, descendantRegion.PageId, FieldRegionStatus.Matched, true,
                                                                              new Rect(new Point(0, 0), pageImage.LastSize)));
                                        }
                                    }
                                }
                        }
                        else
                            foreach (FieldRegion descendantRegion in descendant.Regions)
                                if (descendantRegion.IsMatched)
                                {
                                    // Do not add region if the region is already exists
                                    bool existsMatchedRegion = false;
                                    // Applies the same per-page check as the instance-group
                                    // branch, but to the descendant's own regions.
                                    foreach (FieldRegion region in field.Regions)
                                    {
                                        if (region.IsMatched && region.PageId == descendantRegion.PageId)
                                        {
                                            existsMatchedRegion = true;
                                            break;
                                        }
                                    }
                                    if (!existsMatchedRegion)
                                    {
                                        // The region again spans the full page image, so the group
                                        // is tied to whole pages, not to the descendant's
                                        // rectangles.
                                        PageImage pageImage = App.PageImages.GetPageImage(descendantRegion.PageId);
                                        Assertions.ArgumentValid(pageImage != null, "pageImage != null");
                                        Assertions.ArgumentValid(pageImage.LastSize.Height > 0 && pageImage.LastSize.Width > 0,"pageImage.LastSize");
                                        field.Regions.Add(new FieldRegion(string.Empty, descendantRegion.PageId, FieldRegionStatus.Matched, true,
                                                                          new Rect(new Point(0, 0), pageImage.LastSize)));
                                    }
                                }
                    }
                }
            }
        }
        #endregion

        #region XmlSerialization
        /// <summary>
        /// Holds the document given to the constructor. Every create* method reads from it, and its
        /// regions have already been adjusted by updateGroupRegions.
        /// </summary>
        private VerificationDocument _document;

        /// <summary>
        /// Сериализовать документ в xml.
        /// </summary>
        /// <returns>Сериализованный документ.</returns>
        public XDocument SaveDocumentToXml()
        {
            // Child elements are appended in a fixed order: action records, operator information,
            // then wrappers for assembling errors, pages, properties, rule errors and sections.
            // Each wrapper is added even when its list is empty. Every call builds a new tree from
            // the document's current state.
            XElement root = createRootElement();
            root.Add(createActionInformations());
            root.Add(createOperatorInformation());

            XElement errors = createElement(DocumentXmlSchema.AssemblingErrorsNode);
            errors.Add(createAssemblingErrors());
            root.Add(errors);

            XElement pages = createElement(DocumentXmlSchema.PagesNode);
            pages.Add(createPageInformations());
            root.Add(pages);

            XElement properties = createElement(DocumentXmlSchema.PropertiesNode);
            properties.Add(createProperties());
            root.Add(properties);

            XElement errorIds = createElement(DocumentXmlSchema.ErrorsNode);
            errorIds.Add(createErrors());
            root.Add(errorIds);

            XElement sections = createElement(DocumentXmlSchema.SectionsNode);
            sections.Add(createSections());
            root.Add(sections);

            return new XDocument(root);
        }

        /// <summary>
        /// Создание XElement булевого поля.
        /// </summary>
        /// <param name="field">Булево поле.</param>
        /// <returns>XElement булевого поля.</returns>
        public static XElement CreateBoolValue(DocumentCheckmark field)
        {
            XElement boolValueElement = createElement(DocumentXmlSchema.BoolValueNode);
            // The verification flags and the value become attributes. XElement.SetAttributeValue
            // writes no attribute when given null.
            boolValueElement.SetAttributeValue(DocumentXmlSchema.NeedVerificationKey, field.NeedVerification);
            boolValueElement.SetAttributeValue(DocumentXmlSchema.NeedDoubleVerificationKey, field.NeedDoubleVerification);
            boolValueElement.SetAttributeValue(DocumentXmlSchema.IsVerifiedKey, field.IsVerified);
            boolValueElement.SetAttributeValue(DocumentXmlSchema.ValueKey, field.Value);
            return boolValueElement;
        }

        /// <summary>
        /// Создание XElement поля с выбором.
        /// </summary>
        /// <param name="field">Поле с выбором.</param>
        /// <returns>XElement поля с выбором.</returns>
        public static XElement CreateChoiceValue(DocumentCheckmarkGroup field)
        {
            // Writes only the three verification flags. No value attribute is written here; the
            // group's options are written as its children by createField through
            // createDescendants.
            XElement boolValueElement = createElement(DocumentXmlSchema.ChoiceValueNode);
            boolValueElement.SetAttributeValue(DocumentXmlSchema.NeedVerificationKey, field.NeedVerification);
            boolValueElement.SetAttributeValue(DocumentXmlSchema.NeedDoubleVerificationKey, field.NeedDoubleVerification);
            boolValueElement.SetAttributeValue(DocumentXmlSchema.IsVerifiedKey, field.IsVerified);
            return boolValueElement;
        }

        /// <summary>
        /// Создание XElement текстового поля.
        /// </summary>
        /// <param name="field">Текстовое поле.</param>
        /// <returns>XElement текстового поля.</returns>
        public static XElement CreateTextValue(DocumentTextField field)
        {
            XElement textValue = createElement(DocumentXmlSchema.TextValueNode);
            textValue.SetAttributeValue(DocumentXmlSchema.NeedVerificationKey, field.NeedVerification);
            textValue.SetAttributeValue(DocumentXmlSchema.NeedDoubleVerificationKey, field.NeedDoubleVerification);
            textValue.SetAttributeValue(DocumentXmlSchema.IsVerifiedKey, field.IsVerified);

            // Text is written as an attribute, so a null Text produces no attribute at all.
            textValue.SetAttributeValue(DocumentXmlSchema.TextKey, field.Text);

            // Produces one character per entry of SymbolUncertainties, using the parser's
            // UncertainSymbol and CertainSymbol so that saving and parsing share the same
            // characters. Example: [false, true, false] gives Certain, Uncertain, Certain, a
            // three-character string the same length as the list.
            var flags = from isUncertain in field.SymbolUncertainties
                        select isUncertain ? DocumentXmlParser.UncertainSymbol : DocumentXmlParser.CertainSymbol;
            textValue.SetAttributeValue(DocumentXmlSchema.FlagsKey, new string(flags.ToArray()));

            // ContainsBinaryData is stored so a reader can tell binary content apart from plain
            // text.
            textValue.SetAttributeValue(DocumentXmlSchema.ContainsBinaryDataKey, field.ContainsBinaryData);
            return textValue;
        }

        /// <summary>
        /// Создание XElement поля даты-время.
        /// </summary>
        /// <param name="field">Поле даты-время.</param>
        /// <returns>XElement поля даты-время.</returns>
        public static XElement CreateDateTimeValue(DocumentDateTimeField field)
        {
            // Starts from the full text element, so a date-time value keeps Text, Flags and the
            // verification flags, and then repeats Text under DateTimeKey.
            XElement textValue = CreateTextValue(field);
            textValue.SetAttributeValue(DocumentXmlSchema.DateTimeKey, field.Text);
            return textValue;
        }

        /// <summary>
        /// Создание XElement числового поля.
        /// </summary>
        /// <param name="field">Числовое поле.</param>
        /// <returns>XElement числового поля.</returns>
        public static XElement CreateNumericValue(DocumentNumericField field)
        {
            // Same pattern as the date-time case: the text element plus Text repeated under
            // NumericKey.
            XElement textValue = CreateTextValue(field);
            textValue.SetAttributeValue(DocumentXmlSchema.NumericKey, field.Text);
            return textValue;
        }

        /// <summary>
        /// Создание XElement поля суммы.
        /// </summary>
        /// <param name="field">Поле суммы.</param>
        /// <returns>XElement поля суммы.</returns>
        public static XElement CreateCurrencyValue(DocumentCurrencyField field)
        {
            // Same pattern again: the text element plus Text repeated under CurrencyKey.
            XElement textValue = CreateTextValue(field);
            textValue.SetAttributeValue(DocumentXmlSchema.CurrencyKey, field.Text);
            return textValue;
        }

        /// <summary>
        /// Создание XElement поля изображения.
        /// </summary>
        /// <param name="field">Поле изображения.</param>
        /// <returns>XElement поля изображения.</returns>
        public static XElement CreatePictureValue(DocumentPictureField field)
        {
            // Picture fields write only the three verification flags; no image data or text goes
            // into this element.
            XElement pictureValue = createElement(DocumentXmlSchema.PictureValueNode);
            pictureValue.SetAttributeValue(DocumentXmlSchema.NeedVerificationKey, field.NeedVerification);
            pictureValue.SetAttributeValue(DocumentXmlSchema.NeedDoubleVerificationKey, field.NeedDoubleVerification);
            pictureValue.SetAttributeValue(DocumentXmlSchema.IsVerifiedKey, field.IsVerified);
            return pictureValue;
        }

        private static XElement createElement(string elementName)
        {
            // Every element name is qualified with the verification namespace, and
            // createRootElement declares a prefix for it on the root.
            return new XElement(XElementExtensions.VerificationDocumentNamespace + elementName);
        }

        private static XElement createElement(string elementName, object elementValue)
        {
            return new XElement(XElementExtensions.VerificationDocumentNamespace + elementName, elementValue);
        }

        /// <summary>
        /// Maps the enum to its schema string. Any value not listed fails the assertion and yields
        /// an empty string if execution continues past it.
        /// </summary>
        private static string assemblingErrorTypeToString(AssemblingErrorType type)
        {
            switch (type)
            {
                case AssemblingErrorType.KeyFieldMismatch:
                    return DocumentXmlSchema.KeyFieldMismatchValue;
                case AssemblingErrorType.RequiredItemNotFound:
                    return DocumentXmlSchema.RequiredItemNotFoundValue;
                case AssemblingErrorType.RubbishItemFound:
                    return DocumentXmlSchema.RubbishItemFoundValue;
                case AssemblingErrorType.RuleError:
                    return DocumentXmlSchema.RuleErrorValue;
                default:
                    Assertions.ArgumentValid(false);
                    return string.Empty;
            }
        }

        /// <summary>
        /// Only Warning and Error are mapped; anything else goes to the assertion branch.
        /// </summary>
        private static string errorCriticalityToString(RuleErrorCriticality criticality)
        {
            switch (criticality)
            {
                case RuleErrorCriticality.Warning:
                    return DocumentXmlSchema.WarningValue;
                case RuleErrorCriticality.Error:
                    return DocumentXmlSchema.ErrorValue;
                default:
                    Assertions.ArgumentValid(false);
                    return string.Empty;
            }
        }

        /// <summary>
        /// CommonRule is written with RuleErrorValue, the same string the assembling RuleError
        /// uses.
        /// </summary>
        private static string errorTypeToString(RuleType type)
        {
            switch (type)
            {
                case RuleType.FormatRule:
                    return DocumentXmlSchema.FormatErrorValue;
                case RuleType.MergeChangesRule:
                    return DocumentXmlSchema.MergeErrorValue;
                case RuleType.CommonRule:
                    return DocumentXmlSchema.RuleErrorValue;
                case RuleType.UnmatchedRegionRule:
                    return DocumentXmlSchema.UnmatchedRegionErrorValue;
                default:
                    Assertions.ArgumentValid(false);
                    return string.Empty;
            }
        }

        /// <summary>
        /// Status strings written here are also what createFieldRegion uses to decide whether
        /// rectangles follow.
        /// </summary>
        private static string regionStatusToString(FieldRegionStatus status)
        {
            switch (status)
            {
                case FieldRegionStatus.Matched:
                    return DocumentXmlSchema.MatchedStatusValue;
                case FieldRegionStatus.Unmatched:
                    return DocumentXmlSchema.UnmatchedStatusValue;
                case FieldRegionStatus.Unrecognized:
                    return DocumentXmlSchema.UnrecognizedStatusValue;
                default:
                    Assertions.ArgumentValid(false);
                    return string.Empty;
            }
        }

        private static string rectangleToString(Rect rectangle)
        {
            // Left and top are truncated toward zero and clamped at 0. Right and bottom are
            // computed from the unclamped left plus width and top plus height, then truncated
            // only. Example: Left -3.7, Top 10.2, Width 20, Height 5 gives left 0, top 10, right
            // 16, bottom 15, formatted in the order left, top, right, bottom.
            int left = Math.Max(0, (int)rectangle.Left);
            int right = (int)(rectangle.Left + rectangle.Width);
            int top = Math.Max(0, (int)rectangle.Top);
            int bottom = (int)(rectangle.Top + rectangle.Height);

            return string.Format(DocumentXmlSchema.RectangleStringFormat, left, top, right, bottom);
        }

        private XElement createRootElement()
        {
            XElement documentElement = createElement(DocumentXmlSchema.DocumentNode);
            // Declares the document prefix on the root, so the namespaced children below serialize
            // with that prefix.
            documentElement.SetAttributeValue(XNamespace.Xmlns + DocumentXmlSchema.DocumentNamespacePrefix,
                                              DocumentXmlSchema.DocumentNamespace);

            // Header attributes are set unconditionally, and null values simply produce no
            // attribute.
            documentElement.SetAttributeValue(DocumentXmlSchema.IndexKey, _document.Header.Index);
            documentElement.SetAttributeValue(DocumentXmlSchema.RecognizedSymbolsCountKey, _document.Header.RecognizedSymbolCount);
            documentElement.SetAttributeValue(DocumentXmlSchema.UncertainSymbolsCountKey, _document.Header.UncertainSymbolCount);
            documentElement.SetAttributeValue(DocumentXmlSchema.TotalSymbolsCountKey, _document.Header.TotalSymbolCount);
            documentElement.SetAttributeValue(DocumentXmlSchema.SymbolsForVerificationKey, _document.Header.SymbolForVerificationCount);
            documentElement.SetAttributeValue(DocumentXmlSchema.IdKey, _document.Header.Id);
            documentElement.SetAttributeValue(DocumentXmlSchema.TitleKey, _document.Header.Title);
            documentElement.SetAttributeValue(DocumentXmlSchema.ExternalIdKey, _document.Header.ExternalId);
            documentElement.SetAttributeValue(DocumentXmlSchema.TemplateNameKey, _document.Header.TemplateName);
            documentElement.SetAttributeValue(DocumentXmlSchema.TemplateIdKey, _document.Header.TemplateId);
            documentElement.SetAttributeValue(DocumentXmlSchema.TemplateVersionKey, _document.Header.TemplateVersion);
            documentElement.SetAttributeValue(DocumentXmlSchema.ProcessingErrorsKey, _document.Header.ProcessingErrors);
            documentElement.SetAttributeValue(DocumentXmlSchema.ProcessingWarningsKey, _document.Header.ProcessingWarnings);
            documentElement.SetAttributeValue(DocumentXmlSchema.CommentKey, _document.Header.Comment);

            // UseForTraining is written only when the template is an invoice.
            if (_document.Template.IsInvoice)
                documentElement.SetAttributeValue(DocumentXmlSchema.UseForTrainingKey, _document.Header.UseForTraining);

            return documentElement;
        }

        private IEnumerable<XElement> createActionInformations()
        {
            var xmlElements = new List<XElement>();

            foreach (var documentActionInformation in _document.ActionInformations)
            {
                // The element name comes from the parser's mapping for the action, so each action
                // type is written under the name the parser reads back.
                string nodeName = DocumentXmlParser.GetNodeNameForDocumentAction(documentActionInformation.Action);
                var actionInformationElement = createElement(nodeName);
                actionInformationElement.SetAttributeValue(DocumentXmlSchema.UserNameKey, documentActionInformation.User);
                actionInformationElement.SetAttributeValue(DocumentXmlSchema.ComputerNameKey, documentActionInformation.Computer);
                actionInformationElement.SetAttributeValue(DocumentXmlSchema.TimeKey, documentActionInformation.Time);
                xmlElements.Add(actionInformationElement);
            }

            return xmlElements;
        }

        private IEnumerable<XElement> createAssemblingErrors()
        {
            var xmlElements = new List<XElement>();

            foreach (AssemblingError error in _document.AssemblingErrors)
            {
                // Each error's prepared ErrorElement is added as it is rather than rebuilt from
                // its properties.
                xmlElements.Add(error.ErrorElement);
            }

            return xmlElements;
        }

        private IEnumerable<XElement> createPageInformations()
        {
            var xmlElements = new List<XElement>();

            foreach (var pageInformation in _document.PageInformations)
            {
                var pageElement = createElement(DocumentXmlSchema.PageNode);
                pageElement.SetAttributeValue(DocumentXmlSchema.IdKey, pageInformation.Id);
                pageElement.SetAttributeValue(DocumentXmlSchema.ModificationKey, pageInformation.Version);
                pageElement.SetAttributeValue(DocumentXmlSchema.HasColorImageKey, pageInformation.HasColorImage);
                pageElement.SetAttributeValue(DocumentXmlSchema.PageImageResolutionKey, pageInformation.Resolution);
                // The key field value is written only when it is non-empty. Comment, by contrast,
                // is always passed to SetAttributeValue.
                if (!string.IsNullOrEmpty(pageInformation.KeyFieldValue))
                    pageElement.SetAttributeValue(DocumentXmlSchema.PageKeyFieldValueKey, pageInformation.KeyFieldValue);
                pageElement.SetAttributeValue(DocumentXmlSchema.CommentKey, pageInformation.Comment);

                xmlElements.Add(pageElement);
            }

            return xmlElements;
        }

        private IEnumerable<XElement> createProperties()
        {
            var xmlElements = new List<XElement>();

            // Properties are written in the order of Names, and each value is fetched by its name.
            foreach (var propertyName in _document.Properties.Names)
            {
                var propertyElement = createElement(DocumentXmlSchema.PropertyNode);
                propertyElement.SetAttributeValue(DocumentXmlSchema.NameKey, propertyName);
                propertyElement.SetAttributeValue(DocumentXmlSchema.ValueKey, _document.Properties.GetValue(propertyName));

                xmlElements.Add(propertyElement);
            }

            return xmlElements;
        }

        private IEnumerable<XElement> createErrors()
        {
            var xmlElements = new List<XElement>();

            foreach (var error in _document.Errors)
            {
                var errorElement = createElement(DocumentXmlSchema.ErrorNode);
                errorElement.SetAttributeValue(DocumentXmlSchema.MessageKey, error.Message);
                errorElement.SetAttributeValue(DocumentXmlSchema.TypeKey, errorTypeToString(error.Type));
                errorElement.SetAttributeValue(DocumentXmlSchema.SeverityKey, errorCriticalityToString(error.Criticality));
                // ContextFieldPath and FocusedFieldPath are both dereferenced, so every error
                // needs them set.
                errorElement.SetAttributeValue(DocumentXmlSchema.ContextFieldPathKey, error.ContextFieldPath.Path);
                errorElement.SetAttributeValue(DocumentXmlSchema.FocusedFieldPathKey, error.FocusedFieldPath.Path);

                // Each error field path becomes a FieldPath child whose text content is the path.
                errorElement.Add(from path in error.ErrorFieldPaths
                                 select createElement(DocumentXmlSchema.FieldPathNode, path.Path));

                xmlElements.Add(errorElement);
            }

            return xmlElements;
        }

        private IEnumerable<XElement> createSections()
        {
            var xmlElements = new List<XElement>();

            // foreach casts each direct child of the root to DocumentSection, so all of the root's
            // children must be sections; any other type throws InvalidCastException.
            foreach (DocumentSection section in _document.Root.Descendants)
            {
                xmlElements.Add(createSection(section));
            }

            return xmlElements;
        }

        private XElement createSection(DocumentSection section)
        {
            // Sections use the generic field node name and are told apart by their content, such
            // as the trailing Pages list.
            var sectionElement = createElement(DocumentXmlSchema.FieldNode);

            sectionElement.SetAttributeValue(DocumentXmlSchema.NameKey, section.Name);
            sectionElement.SetAttributeValue(DocumentXmlSchema.IdKey, section.Id);

            // IsHidden is written only for hidden sections, so a missing attribute means visible.
            if (!section.IsVisible)
                sectionElement.SetAttributeValue(DocumentXmlSchema.IsHiddenKey, true);

            addDescendants(section, sectionElement);

            // The Pages list is always appended after the descendants, and it is empty when the
            // section has no page ids.
            var pages = createElement(DocumentXmlSchema.PagesNode);
            foreach (var pageId in section.PageIds)
            {
                var sectionPageElement = createElement(DocumentXmlSchema.PageNode);
                sectionPageElement.SetAttributeValue(DocumentXmlSchema.IdKey, pageId);
                pages.Add(sectionPageElement);
            }
            sectionElement.Add(pages);

            return sectionElement;
        }

        private void addDescendants(DocumentField parent, XElement parentElement)
        {
            // Fields without descendants get nothing. Tables and rows put their children directly
            // under their own element with no wrapper. Other fields wrap their children in an
            // Instances or Children element, chosen by HasInstancesInXml.
            if (parent.HasDescendants)
            {
                if (parent is DocumentTable || parent is DocumentTableRow)
                    foreach (DocumentField field in parent.Descendants)
                        parentElement.Add(createField(field));
                else
                    parentElement.Add(createDescendants(parent));
            }
        }

        private XElement createDescendants(DocumentField parent)
        {
            // createField calls this for checkmark groups without checking HasDescendants, so
            // those groups always get a wrapper, even an empty one.
            var descendantsElement = createElement(parent.HasInstancesInXml ? DocumentXmlSchema.InstancesNode : DocumentXmlSchema.ChildrenNode);
            foreach (DocumentField field in parent.Descendants)
                descendantsElement.Add(createField(field));
            return descendantsElement;
        }

        private XElement createField(DocumentField field)
        {
            // if it's DocumentSection generate a section node
            var documentSection = field as DocumentSection;
            // Sections can be nested inside fields. They go through createSection, so they get a
            // name, an id and a Pages list, but no regions, value or suggests.
            if (documentSection != null)
            {
                return createSection(documentSection);
            }
            else
            {
                XElement fieldElement = createElement(getElementName(field));

                var rowField = field as DocumentTableRow;
                // Rows are identified by TableBlockId and RowNumber instead of Name.
                if (rowField != null)
                {
                    fieldElement.SetAttributeValue(DocumentXmlSchema.TableBlockIdKey, rowField.TableBlockId);
                    fieldElement.SetAttributeValue(DocumentXmlSchema.RowNumberKey, rowField.RowNumber);
                }
                else
                    fieldElement.SetAttributeValue(DocumentXmlSchema.NameKey, field.Name);

                fieldElement.SetAttributeValue(DocumentXmlSchema.IdKey, field.Id);

                if (!field.IsVisible)
                    fieldElement.SetAttributeValue(DocumentXmlSchema.IsHiddenKey, true);

                // Checkmark groups bypass addDescendants, so their options are always wrapped,
                // even if they are the children of a table.
                if (field is DocumentCheckmarkGroup)
                    fieldElement.Add(createDescendants(field));
                else
                    addDescendants(field, fieldElement);

                // Rows never write regions. Other fields add regions after their descendants,
                // followed by the value and then the suggests, which fixes the order of child
                // elements.
                if (rowField == null)
                    addFieldRegions(field, fieldElement);

                addFieldValue(field, fieldElement);
                addFieldSuggest(field, fieldElement);

                return fieldElement;
            }
        }

        private string getElementName(DocumentField field)
        {
            // The table and row checks come before IsCell, so a table or row is never written as a
            // cell.
            if (field is DocumentTable)
                return DocumentXmlSchema.TableNode;
            else if (field is DocumentTableRow)
                return DocumentXmlSchema.RowNode;
            else
                return field.IsCell ? DocumentXmlSchema.CellNode : DocumentXmlSchema.FieldNode;
        }

        private void addFieldValue(DocumentField field, XElement fieldElement)
        {
            var dataField = field as DocumentDataField;

            // Fields that are not DocumentDataField carry no value, merge or rerecognition
            // attributes.
            if (dataField == null)
                return;

            // IsMerged is written only when true, so a missing attribute means not merged.
            if (dataField.IsMerged)
                fieldElement.SetAttributeValue(DocumentXmlSchema.IsMergedKey, dataField.IsMerged);

            if (shouldRerecognize(dataField))
                fieldElement.SetAttributeValue(DocumentXmlSchema.RerecognizeRegionsKey, true);

            // The field builds its own value element, and a null result leaves the field without
            // one.
            var valueElement = dataField.CreateFieldValueElement();

            if (valueElement != null)
                fieldElement.Add(valueElement);
        }

        private bool shouldRerecognize(DocumentDataField field)
        {
            // For a cell, the cast treats the grandparent (the parent of the row) as a
            // DocumentTable, so the table's NeedRerecognition marks every cell in that table. A
            // cell whose grandparent is not a table throws at the cast.
            if (field.RerecognizeRegions)
                return true;
            else
                return field.IsCell && ((DocumentTable)field.Parent.Parent).NeedRerecognition;
        }

        private void addFieldRegions(DocumentField field, XElement fieldElement)
        {
            // An empty region list produces no Regions element.
            if (field.Regions.Count == 0)
                return;

            var regionsElement = createElement(DocumentXmlSchema.RegionsNode);

            bool regionsAdded = false;
            foreach (var region in field.Regions)
            {
                // A region is written when it is matched, or when it has a non-empty id and is not
                // a new table region. Unmatched regions with empty ids are dropped, while the
                // synthetic group regions, which have empty ids but are matched, are kept.
                if (region.IsMatched || (region.Id.Length > 0 && !TableFieldRegion.IsNewTableRegion(region)))
                {
                    regionsElement.Add(createFieldRegion(region));
                    regionsAdded = true;
                }
            }

            // The wrapper is added only if at least one region passed the filter, so a field never
            // gets an empty Regions element.
            if (regionsAdded)
                fieldElement.Add(regionsElement);
        }

        private XElement createFieldRegion(FieldRegion region)
        {
            XElement regionElement = createElement(DocumentXmlSchema.RegionNode);

            regionElement.SetAttributeValue(DocumentXmlSchema.PageIdKey, region.PageId);
            regionElement.SetAttributeValue(DocumentXmlSchema.IdKey, region.Id);
            regionElement.SetAttributeValue(DocumentXmlSchema.StatusKey, regionStatusToString(region.Status));

            // Unmatched regions keep their page id, id and status but omit their rectangles.
            if (region.Status != FieldRegionStatus.Unmatched)
            {
                foreach (Rect rectangle in region)
                {
                    var rectangleElement = createElement(DocumentXmlSchema.RectNode, rectangleToString(rectangle));
                    regionElement.Add(rectangleElement);
                }
            }

            var tableRegion = region as TableFieldRegion;
            // Table regions also write each column's bounds and id. Each horizontal separator
            // follows as an element whose text is its integer position.
            if (tableRegion != null)
            {
                foreach (var column in tableRegion.Columns)
                {
                    var columnElement = createElement(DocumentXmlSchema.ColumnNode);

                    columnElement.SetAttributeValue(DocumentXmlSchema.LeftPosKey, column.LeftPos);
                    columnElement.SetAttributeValue(DocumentXmlSchema.RightPosKey, column.RightPos);
                    columnElement.SetAttributeValue(DocumentXmlSchema.IdKey, column.Id);

                    regionElement.Add(columnElement);
                }

                foreach (int horzPos in tableRegion.HorzSeparators)
                {
                    var horzSepElement = createElement(DocumentXmlSchema.HorizontalSeparatorNode, horzPos);
                    regionElement.Add(horzSepElement);
                }
            }

            return regionElement;
        }

        private void addFieldSuggest(DocumentField field, XElement fieldElement)
        {
            DocumentDataField dataField = field as DocumentDataField;
            // Only data fields whose HasSuggests is true get a Suggests element, with one child
            // per suggestion holding its text.
            if (dataField == null || !dataField.HasSuggests)
                return;

            var suggestsElement = createElement(DocumentXmlSchema.SuggestsNode);

            foreach (string suggest in dataField.Suggests)
                suggestsElement.Add(createElement(DocumentXmlSchema.SuggestNode, suggest));

            fieldElement.Add(suggestsElement);
        }

        private XElement createOperatorInformation()
        {
            XElement operatorInformationElement = createElement(DocumentXmlSchema.OperatorInformation);

            // User, session and task ids and the workstation come from the document's Information.
            // The role, by contrast, is read from the application's current state at save time.
            operatorInformationElement.SetAttributeValue(DocumentXmlSchema.UserIdKey, _document.Information.UserId.ToString());
            operatorInformationElement.SetAttributeValue(DocumentXmlSchema.UserNameKey, _document.Information.UserName);
            operatorInformationElement.SetAttributeValue(DocumentXmlSchema.RoleIdKey, App.GeneralInformation.CurrentRole.ToString());
            operatorInformationElement.SetAttributeValue(DocumentXmlSchema.SessionIdKey, _document.Information.SessionId.ToString());
            operatorInformationElement.SetAttributeValue(DocumentXmlSchema.TaskIdKey, _document.Information.TaskId.ToString());
            operatorInformationElement.SetAttributeValue(DocumentXmlSchema.WorkstationKey, _document.Information.MachineName);
            // The timestamp is the local time at save, filled into DateTimeFormat component by
            // component: year, month, day, hour, minute, second.
            operatorInformationElement.SetAttributeValue(DocumentXmlSchema.DateTimeKey,
                                                         string.Format(DocumentXmlSchema.DateTimeFormat,
                                                                       DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day,
                                                                       DateTime.Now.Hour, DateTime.Now.Minute, DateTime.Now.Second));

            return operatorInformationElement;
        }
        #endregion
    }
}
