/*
 * Serializes a VerificationDocument into an XDocument whose elements are in the verification
 * document namespace. Constructing the saver first walks the field tree and gives group fields
 * with no regions of their own synthetic matched regions. These come either from the nearest
 * ancestor that has regions or, failing that, as whole-page rectangles for each page where
 * descendants are matched, so the document itself is changed. SaveDocumentToXml then builds the
 * root from the header and appends action, operator, assembling-error, page, property, error and
 * section elements in a fixed order. Sections recurse through createSection, addDescendants,
 * createDescendants and createField, which emit each field's children, regions, value and
 * suggests.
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
    /// Turns one VerificationDocument into XML; an instance is bound to a single document for its
    /// lifetime, and the public static Create*Value helpers can also be used on their own for
    /// individual fields.
    /// </summary>
    public class DocumentXmlSaver
    {
        #region Public methods

        /// <summary>
        /// Construction has a side effect on the document passed in: group regions are recomputed
        /// over the whole tree right away, before and independently of any call to
        /// SaveDocumentToXml.
        /// </summary>
        public DocumentXmlSaver(VerificationDocument document)
        {
            Assertions.ArgumentNotNull(document != null);

            _document = document;
            // Starts at the root; the root itself is skipped by the Parent != null test below, so
            // only its descendants can receive regions.
            updateGroupRegions(_document.Root);
        }

        /// <summary>
        /// Depth-first, post-order pass: every child is processed before its parent, so a nested
        /// group has already received its synthetic regions by the time an enclosing group reads
        /// them from its descendants.
        /// </summary>
        private void updateGroupRegions(DocumentField field)
        {
            // A fake table stops the walk for the field and its entire subtree, so no group below
            // it is updated.
            if (field.IsFakeTable)
            {
                return;
            }

            foreach (DocumentField childField in field.Descendants)
            {
                updateGroupRegions(childField);
            }

            // Обновляем Регионы гупп полей для Страниц, которым не были сопоставлены поля этих групп
            if (field.Parent != null && !(field is DocumentSection) &&
                field.TemplateField != null)
            {
                // Applies only to groups whose template allows zero regions, i.e. groups that
                // cannot carry regions of their own and must borrow them.
                if (field.TemplateField.Type == TemplateFieldType.Group && field.TemplateField.MaxRegionsCount == 0)
                {
                    DocumentField parent = field.Parent;
                    // Climbs until it reaches a section or the first ancestor whose template
                    // allows regions; every ancestor passed through on the way must have a
                    // TemplateField, since it is read on each step.
                    while (!(parent is DocumentSection) && parent.TemplateField.MaxRegionsCount == 0)
                    {
                        parent = parent.Parent;
                    }
                    // An ancestor with regions was found below the section level, so the group's
                    // regions are replaced wholesale by copies of that ancestor's matched regions;
                    // any regions the group had before are cleared first.
                    if (!(parent is DocumentSection))
                    {
                        field.Regions.Clear();
                        // One new region per matched ancestor region: two matched ancestor regions
                        // on pages 3 and 4 give the group two regions on pages 3 and 4; unmatched
                        // ancestor regions contribute nothing.
                        foreach (FieldRegion parentRegion in parent.Regions)
                        {
                            if (parentRegion.IsMatched)
                            {
                                var rects = new List<Rect>();
                                // Each ancestor rectangle goes through the Inflate(-1) extension
                                // before being stored, so the group's rectangles are not the very
                                // same values as the ancestor's.
                                foreach (Rect rect in parentRegion.Rectangles)
                                    rects.Add(rect.Inflate(-1));
                                // The new region has an empty Id and Matched status and keeps the
                                // ancestor region's page.
                                field.Regions.Add(new FieldRegion(string.Empty,
                                                                  parentRegion.PageId,
                                                                  FieldRegionStatus.Matched,
                                                                  true,
                                                                  rects));
                            }
                        }
                    }
                    else
                    {
                        // если мы взяли граванца секции (Нет предков, котрые есть в шаблоне)
                        // то добавляем Регионы
                        foreach (DocumentField child in field.Descendants)
                        {
                            // Instance groups are looked through one level deeper, using the
                            // regions of their instances' children rather than their own.
                            if (child.TemplateField.Type == TemplateFieldType.InstanceGroup)
                            {
                                // для инстансов проверяем у детей
                                foreach (DocumentField childInstance in child.Descendants)
                                {
                                    // Example: instance children matched on pages 5, 5 and 7 give
                                    // the group exactly two new regions, for pages 5 and 7,
                                    // because the scan below suppresses the second page-5 entry.
                                    foreach (FieldRegion childInstanceRegion in childInstance.Regions)
                                    {
                                        if (childInstanceRegion.IsMatched)
                                        {
                                            // флаг быдущего сопоставления Поля страницы, которому принадлежит Регион
                                            bool isRegionMatched = false;
                                            // Linear scan of the group's current regions, which
                                            // include ones added earlier in this same loop, so
                                            // each page gets at most one synthetic region.
                                            foreach (FieldRegion matchedRegion in field.Regions)
                                            {
                                                if (matchedRegion.IsMatched && matchedRegion.PageId == childInstanceRegion.PageId)
                                                {
                                                    isRegionMatched = true;
                                                    break;
                                                }
                                            }
                                            if (!isRegionMatched)
                                            {
                                                // если Региона нет в Документе, то добавляем его
                                                PageImage pageImage = App.PageImages.GetPageImage(childInstanceRegion.PageId);
                                                Assertions.ArgumentValid(pageImage != null, "pageImage != null");
                                                // Both dimensions must be positive, otherwise the
                                                // full-page rectangle would be empty.
                                                Assertions.ArgumentValid(pageImage.LastSize.Height > 0 && pageImage.LastSize.Width > 0, "pageImage.LastSize");
                                                // The rectangle spans from the page origin to
                                                // LastSize, e.g. a 2480 by 3508 page yields Rect(0,
                                                // 0, 2480, 3508).
                                                field.Regions.Add(new FieldRegion(String.Empty, childInstanceRegion.PageId, FieldRegionStatus.Matched, true,
                                                                                  new[] { new Rect(new Point(0,0), pageImage.LastSize) }));
                                            }
                                        }
                                    }
                                }
                            }
                            else
                            {
                                // для простых полей, которые требуют сопоставления
                                foreach (FieldRegion childRegion in child.Regions)
                                {
                                    if (childRegion.IsMatched)
                                    {
                                        // флаг быдущего сопоставления Поля страницы, которому принадлежит Регион
                                        bool isRegionMatched = false;
                                        // Also sees regions added for earlier descendants, so
                                        // matches on the same page from several children collapse
                                        // into one region.
                                        foreach (FieldRegion matchedRegion in field.Regions)
                                        {
                                            if (matchedRegion.IsMatched && matchedRegion.PageId == childRegion.PageId)
                                            {
                                                isRegionMatched = true;
                                                break;
                                            }
                                        }
                                        if (!isRegionMatched)
                                        {
                                            // если Региона нет в Документе, то добавляем его
                                            PageImage pageImage = App.PageImages.GetPageImage(childRegion.PageId);
                                            Assertions.ArgumentValid(pageImage != null, "pageImage != null");
                                            Assertions.ArgumentValid(pageImage.LastSize.Height > 0 && pageImage.LastSize.Width > 0, "pageImage.LastSize");
                                            // As above, a whole-page rectangle taken from the page
                                            // image's last known size, with empty Id and Matched
                                            // status.
                                            field.Regions.Add(new FieldRegion(String.Empty, childRegion.PageId, FieldRegionStatus.Matched, true,
                                                                              new[] { new Rect(new Point(0,0), pageImage.LastSize) }));
                                        }
                                    }
                                }
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Builds a fresh XDocument on every call from the document's current state; the order of
        /// the root's children below is fixed and is the order in the output.
        /// </summary>
        public XDocument SaveDocumentToXml()
        {
            XElement root = createRootElement();
            root.Add(createActionInformations());
            root.Add(createOperatorInformation());
            // Each collection gets a wrapper element that is added even when the collection is
            // empty, so these wrapper nodes are always present.
            XElement assemblingErrorsElement = createElement(DocumentXmlSchema.AssemblingErrorsNode);
            // Adding an IEnumerable of elements adds each item as a child; with an empty list the
            // wrapper simply stays empty.
            assemblingErrorsElement.Add(createAssemblingErrors());
            root.Add(assemblingErrorsElement);
            XElement pagesElement = createElement(DocumentXmlSchema.PagesNode);
            pagesElement.Add(createPageInformations());
            root.Add(pagesElement);
            XElement propertiesElement = createElement(DocumentXmlSchema.PropertiesNode);
            propertiesElement.Add(createProperties());
            root.Add(propertiesElement);
            XElement errorsElement = createElement(DocumentXmlSchema.ErrorsNode);
            errorsElement.Add(createErrors());
            root.Add(errorsElement);
            XElement sectionsElement = createElement(DocumentXmlSchema.SectionsNode);
            // Sections come last, after pages, properties and errors.
            sectionsElement.Add(createSections());
            root.Add(sectionsElement);
            
            XDocument doc = new XDocument(root);
            
            return doc;
        }
        #endregion

        #region Private methods

        /// <summary>
        /// Writes the checkmark's verification flags and its value as attributes; LINQ to XML
        /// writes bool values as "true" or "false".
        /// </summary>
        public static XElement CreateBoolValue(DocumentCheckmark field)
        {
            XElement boolValueElement = createElement(DocumentXmlSchema.BoolValueNode);
            boolValueElement.SetAttributeValue(DocumentXmlSchema.NeedVerificationKey, field.NeedVerification);
            boolValueElement.SetAttributeValue(DocumentXmlSchema.NeedDoubleVerificationKey, field.NeedDoubleVerification);
            boolValueElement.SetAttributeValue(DocumentXmlSchema.IsVerifiedKey, field.IsVerified);
            boolValueElement.SetAttributeValue(DocumentXmlSchema.ValueKey, field.Value);
            return boolValueElement;
        }

        /// <summary>
        /// Unlike the bool value, the choice value element carries only the three verification
        /// flags and no value attribute.
        /// </summary>
        public static XElement CreateChoiceValue(DocumentCheckmarkGroup field)
        {
            XElement choiceValueElement = createElement(DocumentXmlSchema.ChoiceValueNode);
            choiceValueElement.SetAttributeValue(DocumentXmlSchema.NeedVerificationKey, field.NeedVerification);
            choiceValueElement.SetAttributeValue(DocumentXmlSchema.NeedDoubleVerificationKey, field.NeedDoubleVerification);
            choiceValueElement.SetAttributeValue(DocumentXmlSchema.IsVerifiedKey, field.IsVerified);
            return choiceValueElement;
        }

        /// <summary>
        /// Besides flags and text, encodes per-symbol uncertainty as a string with one character
        /// per entry of SymbolUncertainties, in the same order.
        /// </summary>
        public static XElement CreateTextValue(DocumentTextField field)
        {
            XElement textValueElement = createElement(DocumentXmlSchema.TextValueNode);
            textValueElement.SetAttributeValue(DocumentXmlSchema.NeedVerificationKey, field.NeedVerification);
            textValueElement.SetAttributeValue(DocumentXmlSchema.NeedDoubleVerificationKey, field.NeedDoubleVerification);
            textValueElement.SetAttributeValue(DocumentXmlSchema.IsVerifiedKey, field.IsVerified);
            textValueElement.SetAttributeValue(DocumentXmlSchema.TextKey, field.Text);
            // Example: uncertainties [false, true, false] become CertainSymbol, UncertainSymbol,
            // CertainSymbol; the characters come from DocumentXmlParser so that writer and parser
            // use the same symbols.
            var uncertaintities = field.SymbolUncertainties.Select(
                                    isUncertain => isUncertain ? DocumentXmlParser.UncertainSymbol : DocumentXmlParser.CertainSymbol);
            textValueElement.SetAttributeValue(DocumentXmlSchema.FlagsKey, new string(uncertaintities.ToArray()));
            textValueElement.SetAttributeValue(DocumentXmlSchema.ContainsBinaryDataKey, field.ContainsBinaryData);
            return textValueElement;
        }

        /// <summary>
        /// Reuses the text value element, so the element name stays the text value node; only the
        /// extra DateTime attribute, holding the same text again, distinguishes it.
        /// </summary>
        public static XElement CreateDateTimeValue(DocumentDateTimeField field)
        {
            XElement dateValueElement = CreateTextValue(field);
            dateValueElement.SetAttributeValue(DocumentXmlSchema.DateTimeKey, field.Text);
            return dateValueElement;
        }

        /// <summary>
        /// Same pattern as the date value: a text value element plus a Numeric attribute that
        /// repeats the field's text.
        /// </summary>
        public static XElement CreateNumericValue(DocumentNumericField field)
        {
            XElement numericValueElement = CreateTextValue(field);
            numericValueElement.SetAttributeValue(DocumentXmlSchema.NumericKey, field.Text);
            return numericValueElement;
        }

        /// <summary>
        /// Same pattern again, with the text repeated under the Currency attribute.
        /// </summary>
        public static XElement CreateCurrencyValue(DocumentCurrencyField field)
        {
            XElement currencyValueElement = CreateTextValue(field);
            currencyValueElement.SetAttributeValue(DocumentXmlSchema.CurrencyKey, field.Text);
            return currencyValueElement;
        }

        /// <summary>
        /// Only verification flags are written; no picture data is placed in the element.
        /// </summary>
        public static XElement CreatePictureValue(DocumentPictureField field)
        {
            XElement pictureValueElement = createElement(DocumentXmlSchema.PictureValueNode);
            pictureValueElement.SetAttributeValue(DocumentXmlSchema.NeedVerificationKey, field.NeedVerification);
            pictureValueElement.SetAttributeValue(DocumentXmlSchema.NeedDoubleVerificationKey, field.NeedDoubleVerification);
            pictureValueElement.SetAttributeValue(DocumentXmlSchema.IsVerifiedKey, field.IsVerified);
            return pictureValueElement;
        }

        /// <summary>
        /// Создаёт элемент документа с указанным именем
        /// </summary>
        /// <param name="elementName">Имя создаваемого корневого элемента</param>
        /// <returns>Корневой элемент документа</returns>
        private static XElement createElement(string elementName)
        {
            // Every element the saver creates goes through this helper, so all of them share the
            // verification document namespace.
            return new XElement(XElementExtensions.VerificationDocumentNamespace + elementName);
        }

        /// <summary>
        /// Создаёт элемент документа с указанным именем и с указанным значением
        /// </summary>
        /// <param name="elementName">Имя создаваемого корневого элемента</param>
        /// <param name="elementValue">Значение создаваемого элемента</param>
        /// <returns>Корневой элемент документа</returns>
        private static XElement createElement(string elementName, object elementValue)
        {
            return new XElement(XElementExtensions.VerificationDocumentNamespace + elementName, elementValue);
        }

        /// <summary>
        /// Возвращает строку, описывающую тип ошибки собирания документа
        /// </summary>
        /// <param name="type">Тип ошибки собирания документа</param>
        /// <returns>Строка, описывающая тип ошибки собирания документа</returns>
        private static string assemblingErrorTypeToString(AssemblingErrorType type)
        {
            // Maps each assembling error kind to its schema string; the four listed cases are the
            // only ones handled.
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
                    // Any unlisted enum value is reported through the assertion, and if that call
                    // returns, an empty string is written as the attribute value.
                    Assertions.ArgumentValid(false);
                    return string.Empty;
            }
        }

        /// <summary>
        /// Возвращает строку, описывающую уровень серьёзности ошибки проверки документа
        /// </summary>
        /// <param name="criticality">Уровень серьёзности ошибки проверки документа</param>
        /// <returns>Строка, описывающая уровень серьёзности ошибки проверки документа</returns>
        private static string errorCriticalityToString(RuleErrorCriticality criticality)
        {
            // Only Warning and Error are mapped; any other criticality falls to the assertion and
            // an empty string.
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
        /// Возвращает строку, описывающую ошибку проверки документа
        /// </summary>
        /// <param name="type">Тип ошибки проверки документа</param>
        /// <returns>Строка, описывающая тип ошибки проверки документа</returns>
        private static string errorTypeToString(RuleType type)
        {
            switch (type)
            {
                case RuleType.FormatRule:
                    return DocumentXmlSchema.FormatErrorValue;
                case RuleType.MergeChangesRule:
                    return DocumentXmlSchema.MergeErrorValue;
                // CommonRule is written with the same schema value, RuleErrorValue, that
                // assemblingErrorTypeToString uses for AssemblingErrorType.RuleError.
                case RuleType.CommonRule:
                    return DocumentXmlSchema.RuleErrorValue;
                case RuleType.UnmatchedRegionRule:
                    return DocumentXmlSchema.UnmatchedRegionErrorValue;
                default:
                    Assertions.ArgumentValid(false);
                    return String.Empty;
            }
        }

        /// <summary>
        /// Возвращает строку, описывающую состояние зоны графического документа
        /// </summary>
        /// <param name="status">Состояние зоны графического документа</param>
        /// <returns>Строка, описывающая состояние зоны графического документа</returns>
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
                    return String.Empty;
            }
        }

        /// <summary>
        /// Возвращает строку, описывающую прямоугольник на изображении графического документа
        /// </summary>
        /// <param name="rectangle">Прямоугольник на изображении графического документа</param>
        /// <returns>Строка, описывающая прямоугольник на изображении графического документа</returns>
        private static string rectangleToString(Rect rectangle)
        {
            // Left and top are truncated toward zero and clamped at 0, while right and bottom are
            // computed from the unclamped edges; e.g. Left -3.7 and Width 10 give left 0 and right
            // (int)6.3 = 6.
            int left = Math.Max(0, (int)rectangle.Left);
            int right = (int)(rectangle.Left + rectangle.Width);
            int top = Math.Max(0, (int)rectangle.Top);
            int bottom = (int)(rectangle.Top + rectangle.Height);
            // The schema format receives the values in the order left, top, right, bottom, which
            // differs from the order in which they are computed above.
            return string.Format(DocumentXmlSchema.RectangleStringFormat, left, top, right, bottom);
        }

        private XElement createRootElement()
        {
            XElement rootElement = createElement(DocumentXmlSchema.DocumentNode);
            // Declares the namespace prefix once on the root so that descendant elements in that
            // namespace can be written with the prefix.
            rootElement.SetAttributeValue(XNamespace.Xmlns + DocumentXmlSchema.DocumentNamespacePrefix,
                                          DocumentXmlSchema.DocumentNamespace);
            // SetAttributeValue removes or skips an attribute when its value is null, so null
            // header values such as a missing title or comment produce no attribute at all.
            rootElement.SetAttributeValue(DocumentXmlSchema.IndexKey, _document.Header.Index);
            rootElement.SetAttributeValue(DocumentXmlSchema.RecognizedSymbolsCountKey, _document.Header.RecognizedSymbolCount);
            rootElement.SetAttributeValue(DocumentXmlSchema.UncertainSymbolsCountKey, _document.Header.UncertainSymbolCount);
            rootElement.SetAttributeValue(DocumentXmlSchema.TotalSymbolsCountKey, _document.Header.TotalSymbolCount);
            rootElement.SetAttributeValue(DocumentXmlSchema.SymbolsForVerificationKey, _document.Header.SymbolForVerificationCount);
            rootElement.SetAttributeValue(DocumentXmlSchema.IdKey, _document.Header.Id);
            rootElement.SetAttributeValue(DocumentXmlSchema.TitleKey, _document.Header.Title);
            rootElement.SetAttributeValue(DocumentXmlSchema.ExternalIdKey, _document.Header.ExternalId);
            rootElement.SetAttributeValue(DocumentXmlSchema.TemplateNameKey, _document.Header.TemplateName);
            rootElement.SetAttributeValue(DocumentXmlSchema.TemplateIdKey, _document.Header.TemplateId);
            rootElement.SetAttributeValue(DocumentXmlSchema.TemplateVersionKey, _document.Header.TemplateVersion);
            rootElement.SetAttributeValue(DocumentXmlSchema.ProcessingErrorsKey, _document.Header.ProcessingErrors);
            rootElement.SetAttributeValue(DocumentXmlSchema.ProcessingWarningsKey, _document.Header.ProcessingWarnings);
            rootElement.SetAttributeValue(DocumentXmlSchema.CommentKey, _document.Header.Comment);
            // The training flag is emitted only for invoice templates; for other templates the
            // attribute is absent rather than false.
            if (_document.Template.IsInvoice)
            {
                rootElement.SetAttributeValue(DocumentXmlSchema.UseForTrainingKey, _document.Header.UseForTraining);
            }
            return rootElement;
        }

        /// <summary>
        /// Each action record becomes its own element whose name encodes the action kind, with
        /// user, computer and time as attributes.
        /// </summary>
        private IEnumerable<XElement> createActionInformations()
        {
            var result = new List<XElement>();
            foreach (ActionInformation information in _document.ActionInformations)
            {
                // The action-to-name mapping lives in DocumentXmlParser, so the writer and the
                // parser share one table of element names.
                var infoAction = DocumentXmlParser.GetNodeNameForDocumentAction(information.Action);
                var infoElement = createElement(infoAction);
                infoElement.SetAttributeValue(DocumentXmlSchema.UserNameKey, information.User);
                infoElement.SetAttributeValue(DocumentXmlSchema.ComputerNameKey, information.Computer);
                infoElement.SetAttributeValue(DocumentXmlSchema.TimeKey, information.Time);
                result.Add(infoElement);
            }
            return result;
        }

        /// <summary>
        /// Assembling errors are already stored as XElement objects and are added as they are
        /// instead of being rebuilt.
        /// </summary>
        private IEnumerable<XElement> createAssemblingErrors()
        {
            var result = new List<XElement>();
            foreach (AssemblingError assemblingError in _document.AssemblingErrors)
            {
                // In LINQ to XML, adding an element that already has a parent adds a clone, while
                // an element without a parent is attached directly.
                result.Add(assemblingError.ErrorElement);
            }
            return result;
        }

        /// <summary>
        /// One Page element per page record, in the order the document lists them.
        /// </summary>
        private IEnumerable<XElement> createPageInformations()
        {
            var result = new List<XElement>();
            foreach (PageInformation information in _document.PageInformations)
            {
                var infoElement = createElement(DocumentXmlSchema.PageNode);
                infoElement.SetAttributeValue(DocumentXmlSchema.IdKey, information.Id);
                // The page version is written under the Modification attribute name.
                infoElement.SetAttributeValue(DocumentXmlSchema.ModificationKey, information.Version);
                infoElement.SetAttributeValue(DocumentXmlSchema.HasColorImageKey, information.HasColorImage);
                infoElement.SetAttributeValue(DocumentXmlSchema.PageImageResolutionKey, information.Resolution);
                // The key field attribute is written only for non-empty values; an empty string
                // would otherwise be written as an empty attribute, while null is dropped anyway.
                if (!String.IsNullOrEmpty(information.KeyFieldValue))
                {
                    infoElement.SetAttributeValue(DocumentXmlSchema.PageKeyFieldValueKey, information.KeyFieldValue);
                }
                infoElement.SetAttributeValue(DocumentXmlSchema.CommentKey, information.Comment);
                result.Add(infoElement);
            }
            return result;
        }

        /// <summary>
        /// Properties are written in the order Names enumerates them, with each value looked up by
        /// name.
        /// </summary>
        private IEnumerable<XElement> createProperties()
        {
            var result = new List<XElement>();
            foreach (string propertyName in _document.Properties.Names)
            {
                var propertyElement = createElement(DocumentXmlSchema.PropertyNode);
                propertyElement.SetAttributeValue(DocumentXmlSchema.NameKey, propertyName);
                propertyElement.SetAttributeValue(DocumentXmlSchema.ValueKey, _document.Properties.GetValue(propertyName));
                result.Add(propertyElement);
            }
            return result;
        }

        /// <summary>
        /// Each error carries its message, type, severity and two field paths as attributes, plus
        /// one FieldPath child per affected field.
        /// </summary>
        private IEnumerable<XElement> createErrors()
        {
            var result = new List<XElement>();
            foreach (Error error in _document.Errors)
            {
                var errorElement = createElement(DocumentXmlSchema.ErrorNode);
                errorElement.SetAttributeValue(DocumentXmlSchema.MessageKey, error.Message);
                errorElement.SetAttributeValue(DocumentXmlSchema.TypeKey, errorTypeToString(error.Type));
                errorElement.SetAttributeValue(DocumentXmlSchema.SeverityKey, errorCriticalityToString(error.Criticality));
                errorElement.SetAttributeValue(DocumentXmlSchema.ContextFieldPathKey, error.ContextFieldPath.Path);
                errorElement.SetAttributeValue(DocumentXmlSchema.FocusedFieldPathKey, error.FocusedFieldPath.Path);
                // Every entry in ErrorFieldPaths becomes a FieldPath element whose text is the
                // path string; an empty list leaves the error with no children.
                errorElement.Add(error.ErrorFieldPaths.Select(path => createElement(DocumentXmlSchema.FieldPathNode, path.Path)));
                result.Add(errorElement);
            }
            return result;
        }

        /// <summary>
        /// The explicitly typed foreach casts each root descendant to DocumentSection, so every
        /// direct child of the root must be a section or the cast throws.
        /// </summary>
        private IEnumerable<XElement> createSections()
        {
            var result = new List<XElement>();
            foreach (DocumentSection section in _document.Root.Descendants)
            {
                result.Add(createSection(section));
            }
            return result;
        }

        private XElement createSection(DocumentSection section)
        {
            // Sections use the generic Field element name, distinguished from plain fields only by
            // their content.
            XElement sectionElement = createElement(DocumentXmlSchema.FieldNode);
            sectionElement.SetAttributeValue(DocumentXmlSchema.NameKey, section.Name);
            sectionElement.SetAttributeValue(DocumentXmlSchema.IdKey, section.Id);
            // The hidden flag is written only when the section is invisible; visible sections
            // carry no IsHidden attribute at all.
            if (!section.IsVisible)
            {
                sectionElement.SetAttributeValue(DocumentXmlSchema.IsHiddenKey, true);
            }
            // Children are written before the section's page list.
            addDescendants(section, sectionElement);
            // The Pages element is added even when the section has no page ids.
            XElement pagesElement = createElement(DocumentXmlSchema.PagesNode);
            foreach (int pageId in section.PageIds)
            {
                XElement pageElement = createElement(DocumentXmlSchema.PageNode);
                pageElement.SetAttributeValue(DocumentXmlSchema.IdKey, pageId);
                pagesElement.Add(pageElement);
            }
            sectionElement.Add(pagesElement);
            return sectionElement;
        }

        /// <summary>
        /// Tables and rows place their children directly under their own element, whereas other
        /// fields wrap them in an Instances or Children element; a field without descendants gets
        /// nothing.
        /// </summary>
        private void addDescendants(DocumentField parent, XElement parentElement)
        {
            if (parent.HasDescendants)
            {
                if (parent is DocumentTable || parent is DocumentTableRow)
                {
                    foreach (var field in parent.Descendants)
                        parentElement.Add(createField(field));
                }
                else
                {
                    parentElement.Add(createDescendants(parent));
                }
            }
        }

        private XElement createDescendants(DocumentField parent)
        {
            // The wrapper name depends on HasInstancesInXml; the wrapper is created whether or not
            // there are any descendants.
            var descendants = createElement(parent.HasInstancesInXml ? DocumentXmlSchema.InstancesNode : DocumentXmlSchema.ChildrenNode);
            foreach (var field in parent.Descendants)
            {
                descendants.Add(createField(field));
            }
            return descendants;
        }

        /// <summary>
        /// Builds the element for one field; child order is descendants, then regions, then value,
        /// then suggests, and sections nested anywhere are delegated back to createSection.
        /// </summary>
        private XElement createField(DocumentField field)
        {
            var section = field as DocumentSection;
            if (section != null)
            {
                return createSection(section);
            }
            XElement fieldElement = createElement(getElementName(field));
            var row = field as DocumentTableRow;
            if (row != null)
            {
                // Rows are identified by table block id and row number instead of a name.
                fieldElement.SetAttributeValue(DocumentXmlSchema.TableBlockIdKey, row.TableBlockId);
                fieldElement.SetAttributeValue(DocumentXmlSchema.RowNumberKey, row.RowNumber);
            }
            else
            {
                fieldElement.SetAttributeValue(DocumentXmlSchema.NameKey, field.Name);
            }
            fieldElement.SetAttributeValue(DocumentXmlSchema.IdKey, field.Id);
            if (!field.IsVisible)
            {
                fieldElement.SetAttributeValue(DocumentXmlSchema.IsHiddenKey, true);
            }
            // Checkmark groups always get a wrapper via createDescendants, so they carry an
            // Instances or Children element even when they have no descendants, unlike the path
            // through addDescendants.
            if (field is DocumentCheckmarkGroup)
            {
                fieldElement.Add(createDescendants(field));
            }
            else
            {
                addDescendants(field, fieldElement);
            }
            // Rows never get a Regions element; every other non-section field may.
            if (row == null)
            {
                addFieldRegions(field, fieldElement);
            }
            addFieldValue(field, fieldElement);
            addFieldSuggest(field, fieldElement);
            return fieldElement;
        }

        /// <summary>
        /// Table and row are checked before IsCell, so only fields that are neither become Cell or
        /// Field elements.
        /// </summary>
        private static string getElementName(DocumentField field)
        {
            if (field is DocumentTable)
            {
                return DocumentXmlSchema.TableNode;
            }
            if (field is DocumentTableRow)
            {
                return DocumentXmlSchema.RowNode;
            }
            return field.IsCell ? DocumentXmlSchema.CellNode : DocumentXmlSchema.FieldNode;
        }

        /// <summary>
        /// Only data fields get a value; other field types leave the element without value
        /// attributes or a value child.
        /// </summary>
        private static void addFieldValue(DocumentField field, XElement fieldElement)
        {
            var dataField = field as DocumentDataField;
            if (dataField == null)
            {
                return;
            }
            // IsMerged and the rerecognize flag are written only when true, so their absence means
            // false.
            if (dataField.IsMerged)
            {
                fieldElement.SetAttributeValue(DocumentXmlSchema.IsMergedKey, dataField.IsMerged);
            }
            if (shouldRerecognize(dataField))
            {
                fieldElement.SetAttributeValue(DocumentXmlSchema.RerecognizeRegionsKey, true);
            }
            // The field builds its own value element; a null result adds nothing.
            var valueElement = dataField.CreateFieldValueElement();
            if (valueElement != null)
            {
                fieldElement.Add(valueElement);
            }
        }

        /// <summary>
        /// A field needs rerecognition if its own flag is set, or if it is a cell whose table asks
        /// for it.
        /// </summary>
        private static bool shouldRerecognize(DocumentDataField field)
        {
            if (field.RerecognizeRegions)
            {
                return true;
            }
            // Short-circuiting means the cast runs only for cells; for a cell, Parent.Parent must
            // be a DocumentTable (cell, then row, then table), otherwise the cast throws.
            return field.IsCell && ((DocumentTable)field.Parent.Parent).NeedRerecognition;
        }

        private static void addFieldRegions(DocumentField field, XElement fieldElement)
        {
            // No regions means no Regions element at all.
            if (field.Regions.Count == 0)
            {
                return;
            }
            var regionsElement = createElement(DocumentXmlSchema.RegionsNode);
            bool savedAnyRegion = false;
            foreach (var region in field.Regions)
            {
                // && binds tighter than ||, so a region is kept if it is matched, or if it has a
                // non-empty Id and is not a new table region; an unmatched region with an empty Id
                // is dropped.
                if (region.IsMatched || region.Id.Length > 0 && !TableFieldRegion.IsNewTableRegion(region))
                {
                    regionsElement.Add(createFieldRegion(region));
                    savedAnyRegion = true;
                }
            }
            // The Regions wrapper is added only when at least one region passed the filter, so a
            // field whose regions were all filtered out gets no empty Regions element.
            if (savedAnyRegion)
            {
                fieldElement.Add(regionsElement);
            }
        }

        private static XElement createFieldRegion(FieldRegion region)
        {
            // Page id, id and status are always written; rectangles depend on status below.
            XElement regionElement = createElement(DocumentXmlSchema.RegionNode);
            regionElement.SetAttributeValue(DocumentXmlSchema.PageIdKey, region.PageId);
            regionElement.SetAttributeValue(DocumentXmlSchema.IdKey, region.Id);
            regionElement.SetAttributeValue(DocumentXmlSchema.StatusKey, regionStatusToString(region.Status));

            // Matched and Unrecognized regions write their rectangles; Unmatched regions are
            // written without any Rect children.
            if (region.Status != FieldRegionStatus.Unmatched)
            {
                // FieldRegion is enumerated directly, giving its rectangles in order, one Rect
                // element each.
                foreach (Rect rectangle in region)
                {
                    var rectElement = createElement(DocumentXmlSchema.RectNode, rectangleToString(rectangle));
                    regionElement.Add(rectElement);
                }
            }
            // Table regions additionally write their column bounds and horizontal separator
            // positions, after the rectangles.
            var tableFieldRegion = region as TableFieldRegion;
            if (tableFieldRegion != null)
            {
                foreach (TableColumn column in tableFieldRegion.Columns)
                {
                    var columnElement = createElement(DocumentXmlSchema.ColumnNode);
                    columnElement.SetAttributeValue(DocumentXmlSchema.LeftPosKey, column.LeftPos);
                    columnElement.SetAttributeValue(DocumentXmlSchema.RightPosKey, column.RightPos);
                    columnElement.SetAttributeValue(DocumentXmlSchema.IdKey, column.Id);
                    regionElement.Add(columnElement);
                }
                foreach (int horzSeparator in tableFieldRegion.HorzSeparators)
                {
                    // Each separator is written as an element whose text is the integer position.
                    var horzElement = createElement(DocumentXmlSchema.HorizontalSeparatorNode, horzSeparator);
                    regionElement.Add(horzElement);
                }
            }

            return regionElement;
        }

        private static void addFieldSuggest(DocumentField field, XElement fieldElement)
        {
            var textField = field as DocumentDataField;
            // Only data fields that report HasSuggests get a Suggests element; otherwise nothing
            // is added.
            if (textField == null || !textField.HasSuggests)
            {
                return;
            }
            var suggestsElement = createElement(DocumentXmlSchema.SuggestsNode);
            // One Suggest element per suggestion, with the suggestion as its text, in the field's
            // order.
            foreach (string suggest in textField.Suggests)
            {
                suggestsElement.Add(createElement(DocumentXmlSchema.SuggestNode, suggest));
            }
            fieldElement.Add(suggestsElement);
        }

        private XElement createOperatorInformation()
        {
            var information = createElement(DocumentXmlSchema.OperatorInformation);
            // Ids are written through ToString, so their textual form is whatever those types
            // produce.
            information.SetAttributeValue(DocumentXmlSchema.UserIdKey, _document.Information.UserId.ToString());
            information.SetAttributeValue(DocumentXmlSchema.UserNameKey, _document.Information.UserName);
            // The role id is a fixed literal, written the same for every document regardless of
            // its information.
            information.SetAttributeValue(DocumentXmlSchema.RoleIdKey, 13);
            information.SetAttributeValue(DocumentXmlSchema.SessionIdKey, _document.Information.SessionId.ToString());
            information.SetAttributeValue(DocumentXmlSchema.TaskIdKey, _document.Information.TaskId.ToString());
            information.SetAttributeValue(DocumentXmlSchema.WorkstationKey, _document.Information.MachineName);
            // The timestamp is the current local time at saving, not a value stored in the
            // document; its six components are passed to DateTimeFormat as arguments 0 through 5.
            information.SetAttributeValue(DocumentXmlSchema.DateTimeKey, string.Format(DocumentXmlSchema.DateTimeFormat,
                                                                                       DateTime.Now.Year,
                                                                                       DateTime.Now.Month,
                                                                                       DateTime.Now.Day,
                                                                                       DateTime.Now.Hour,
                                                                                       DateTime.Now.Minute,
                                                                                       DateTime.Now.Second));
            return information;
        }
        #endregion

        #region Private fields

        /// <summary>
        /// Set only in the constructor and read by every instance builder; by the time it is stored
        /// here its group regions are about to be rewritten by updateGroupRegions.
        /// </summary>
        VerificationDocument _document;

        #endregion
    }
}
