/*
 * Builds the XML documents that the verification station sends out, using LINQ to XML. A
 * BatchXmlSaver is built around a ThumbnailPage, and SaveBatchToXml walks the application's
 * document list and its deleted documents to describe the whole batch. The two static methods
 * build smaller one-off requests: a page-id list for a rule check, and a row-extrapolate request.
 * All elements come from createElement, so the namespace of each element is decided in one place.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.TaskView;
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.Verification
{
    public class BatchXmlSaver
    {
        /// <summary>
        /// Held only so SaveBatchToXml can assert that a page was supplied; the grouping list is
        /// read from it once, in the constructor.
        /// </summary>
        private ThumbnailPage _thumbnailPage;
        /// <summary>
        /// Pages to be grouped into a section. It stays null when the constructor gets a null page,
        /// and every use checks for null first.
        /// </summary>
        private List<PageControl> _pageToGroupIntoSection;

        public BatchXmlSaver(ThumbnailPage thumbnailPage)
        {
            _thumbnailPage = thumbnailPage;
            if (thumbnailPage != null)
                _pageToGroupIntoSection = thumbnailPage.PagesToGroupIntoSection;
        }

        public XDocument SaveBatchToXml()
        {
            // Both the save path and the grouping list depend on the page, so a saver built with
            // null fails here rather than writing a partial batch.
            Assertions.ArgumentNotNull(_thumbnailPage != null);

            var rootElement = createElement(DocumentXmlSchema.BatchItemNode);
            rootElement.SetAttributeValue(XNamespace.Xmlns + DocumentXmlSchema.BatchItemNamespacePrefix, DocumentXmlSchema.BatchItemNamespace);
            // Every full-batch save asks for the batch integrity to be rechecked. The two static
            // requests below never set this attribute.
            rootElement.SetAttributeValue(DocumentXmlSchema.RecheckBatchIntegrityKey, true);

            // Changed documents go first and deleted ones after them. Deleted documents are
            // written as bare id elements with no pages.
            addBatchDocuments(rootElement);
            addDeletedDocuments(rootElement);

            return new XDocument(rootElement);
        }

        /// <summary>
        /// Lists only the page ids of one document, with no rotation or section flags. The index
        /// from App.FindDocumentIndex is used directly, so the id must belong to a loaded document.
        /// </summary>
        public static XDocument CreateXmlForRuleCheck(int documentId)
        {
            var rootElement = createElement(DocumentXmlSchema.BatchItemNode);
            rootElement.SetAttributeValue(XNamespace.Xmlns + DocumentXmlSchema.BatchItemNamespacePrefix,
                                          DocumentXmlSchema.BatchItemNamespace);
            var documentElement = createElement(DocumentXmlSchema.DocumentNode);
            documentElement.SetAttributeValue(DocumentXmlSchema.IdKey, documentId);
            var idx = App.FindDocumentIndex(documentId);

            foreach (var page in App.DocumentControls[idx].Pages)
            {
                var pageElement = createElement(DocumentXmlSchema.PageNode);
                pageElement.SetAttributeValue(DocumentXmlSchema.IdKey, page.Id);
                documentElement.Add(pageElement);
            }

            rootElement.Add(documentElement);

            return new XDocument(rootElement);
        }

        public static XDocument CreateXmlForRowExtrapolate(int documentId, int lineIndex, bool needReanalyze)
        {
            // This is the only element built in the row-extrapolate namespace; the other requests
            // use the batch namespace.
            var rootElement = createElement(DocumentXmlSchema.RowExtrapolateRequestNode, true); 
            rootElement.SetAttributeValue(XNamespace.Xmlns + DocumentXmlSchema.RowExtrapolateNamespacePrefix,
                                          DocumentXmlSchema.RowExtrapolateNamespace);
            rootElement.SetAttributeValue(DocumentXmlSchema.LineIndexKey, lineIndex);
            rootElement.SetAttributeValue(DocumentXmlSchema.DocumentIdKey, documentId);
            // UseExistingRows is written only when needReanalyze is true. When it is false the
            // attribute is left out, not written as false.
            if (needReanalyze)
            {
                rootElement.SetAttributeValue(DocumentXmlSchema.UseExistingRowsKey, true);
            }
            return new XDocument(rootElement);
        }

        /// <summary>
        /// Elements go into the row-extrapolate namespace when forExtrapolate is true. Otherwise
        /// they take XElementExtensions.BatchItemNamespace.
        /// </summary>
        private static XElement createElement(string elementName, bool forExtrapolate = false)
        {
            return new XElement((forExtrapolate ? (XNamespace) DocumentXmlSchema.RowExtrapolateNamespace : Extensions.XElementExtensions.BatchItemNamespace) + elementName);
        }

        private void addBatchDocuments(XElement rootElement)
        {
            foreach (var doc in App.DocumentControls)
            {
                // A document is written if it is changed, or if it owns the first page of the
                // grouping list. Only that first page's document is checked, so grouping pages
                // from other documents add nothing here.
                if (doc.IsChanged ||
                    (_pageToGroupIntoSection != null && _pageToGroupIntoSection.Count > 0 &&
                     _pageToGroupIntoSection.First().Document == doc))
                    addBatchDocument(doc, rootElement);
            }
        }

        private void addBatchDocument(DocumentControl document, XElement rootElement)
        {
            var documentElement = createElement(DocumentXmlSchema.DocumentNode);
            documentElement.SetAttributeValue(DocumentXmlSchema.IdKey, document.Id);

            addPagesToDocument(document, documentElement);

            rootElement.Add(documentElement);
        }

        private void addPagesToDocument(DocumentControl document, XElement documentElement)
        {
            foreach (var page in document.Pages)
            {
                var pageElement = createElement(DocumentXmlSchema.PageNode);
                pageElement.SetAttributeValue(DocumentXmlSchema.IdKey, page.Id);
                // Maps the page rotation to a TransformImage value. None writes no attribute, and
                // any other enum value fails the assertion.
                switch (page.Rotation)
                {
                    case DocumentPageRotation.Degree90:
                        pageElement.SetAttributeValue(DocumentXmlSchema.TransformImageKey, DocumentXmlSchema.Rotation90Value);
                        break;
                    case DocumentPageRotation.Degree180:
                        pageElement.SetAttributeValue(DocumentXmlSchema.TransformImageKey, DocumentXmlSchema.Rotation180Value);
                        break;
                    case DocumentPageRotation.Degree270:
                        pageElement.SetAttributeValue(DocumentXmlSchema.TransformImageKey, DocumentXmlSchema.Rotation270Value);
                        break;
                    case DocumentPageRotation.None:
                        break;
                    default:
                        Assertions.ArgumentValid(false);
                        break;
                }
                // Marks a page whose section name is now empty but was not empty at first, meaning
                // it was taken out of a section. For example, initial "Invoice" and current ""
                // writes MakeAnnex; "" to "" writes nothing.
                if ((page.SectionName == string.Empty) && (page.InitialSectionName != page.SectionName))
                {
                    pageElement.SetAttributeValue(DocumentXmlSchema.MakeAnnexKey, true);
                }
                if ((_pageToGroupIntoSection != null) && _pageToGroupIntoSection.Contains(page))
                    pageElement.SetAttributeValue("GroupIntoSection", "1");
                documentElement.Add(pageElement);
            }
        }

        private void addDeletedDocuments(XElement rootElement)
        {
            foreach (var doc in App.DeletedDocuments)
            {
                // Deleted documents with a null DocumentXml are skipped completely.
                if (doc.DocumentXml != null)
                {
                    var documentElement = createElement(DocumentXmlSchema.DocumentNode);
                    documentElement.SetAttributeValue(DocumentXmlSchema.IdKey, doc.Id);
                    documentElement.SetAttributeValue(DocumentXmlSchema.IsDeletedKey, true);
                    rootElement.Add(documentElement);
                }
            }
        }
    }
}
