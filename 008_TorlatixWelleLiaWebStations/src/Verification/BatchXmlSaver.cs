/*
 * Builds XML requests for the server in the batch-item and row-extrapolate namespaces.
 * SaveBatchToXml walks a thumbnail page's documents and writes an element for each changed
 * document and for the document that owns the first page awaiting grouping. Each element lists its
 * pages with id, rotation and section flags, and deletion markers for removed documents follow.
 * CreateXmlForRuleCheck lists one document's pages taken from the application's document controls.
 * CreateXmlForRowExtrapolate builds a root that carries only attributes.
 */
using System.Collections.Generic;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.TaskView;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class BatchXmlSaver
	{
		/// <summary>
		/// A null page is accepted and leaves the grouping list null; SaveBatchToXml asserts that
		/// the page is set, and the other two builders do not read it.
		/// </summary>
		public BatchXmlSaver(ThumbnailPage thumbnailPage)
		{
			_thumbnailPage = thumbnailPage;
			if (thumbnailPage != null)
			{
				_pageToGroupIntoSection = thumbnailPage.PagesToGroupIntoSection;
			}
		}

		/// <summary>
		/// Создает xml-представление страниц, для приведения сервера к состоянию клиента.
		/// </summary>
		public XDocument SaveBatchToXml()
		{
			Assertions.ArgumentNotNull(_thumbnailPage != null);

			XElement rootElement = createElement(DocumentXmlSchema.BatchItemNode);
			rootElement.SetAttributeValue(XNamespace.Xmlns + DocumentXmlSchema.BatchItemNamespacePrefix, DocumentXmlSchema.BatchItemNamespace);
			// The root is flagged for an integrity recheck; the rule-check document built below
			// does not get this flag.
			rootElement.SetAttributeValue(DocumentXmlSchema.RecheckBatchIntegrityKey, true);
			// Changed documents are added first, so the deletion elements come after all content
			// elements.
			addBatchDocuments(rootElement);
			addDeletedDocuments(rootElement);

			return new XDocument(rootElement);
		}

		/// <summary>
		/// Создает xml-представление документа, на который требуется вторично проверить правила.
		/// </summary>
		public XDocument CreateXmlForRuleCheck(int documentId)
		{
			XElement rootElement = createElement(DocumentXmlSchema.BatchItemNode);
			rootElement.SetAttributeValue(XNamespace.Xmlns + DocumentXmlSchema.BatchItemNamespacePrefix, DocumentXmlSchema.BatchItemNamespace);
			XElement element = createElement(DocumentXmlSchema.DocumentNode);
			element.SetAttributeValue(DocumentXmlSchema.IdKey, documentId);
			// The pages come from the application's global document list, not from the thumbnail
			// page, so this works for a saver built with a null page.
			int index = App.FindDocumentIndex(documentId);
			foreach (PageControl page in App.DocumentControls[index].Pages)
			{
				XElement pageElement = createElement(DocumentXmlSchema.PageNode);
				pageElement.SetAttributeValue(DocumentXmlSchema.IdKey, page.Id);
				element.Add(pageElement);
			}
			rootElement.Add(element);

			return new XDocument(rootElement);
		}

		/// <summary>
		/// Создает xml-представление запроса выведения строк.
		/// </summary>
		public static XDocument CreateXmlForRowExtrapolate(int documentId, int lineIndex, bool needReanalyze)
		{
			// Passing true puts the root in the row-extrapolate namespace instead of the
			// batch-item namespace.
			XElement root = createElement(DocumentXmlSchema.RowExtrapolateRequestNode, true);
			root.SetAttributeValue(XNamespace.Xmlns + DocumentXmlSchema.RowExtrapolateNamespacePrefix, DocumentXmlSchema.RowExtrapolateNamespace);
			root.SetAttributeValue(DocumentXmlSchema.LineIndexKey, lineIndex);
			root.SetAttributeValue(DocumentXmlSchema.DocumentIdKey, documentId);

			// The reuse-rows attribute is written only when reanalysis is requested; otherwise it
			// is absent rather than false.
			if (needReanalyze)
			{
				root.SetAttributeValue(DocumentXmlSchema.UseExistingRowsKey, true);
			}
			return new XDocument(root);
		}

		private static XElement createElement(string elementName, bool forExtrapolate = false)
		{
			return new XElement((forExtrapolate ? DocumentXmlSchema.RowExtrapolateNamespace : XElementExtensions.BatchItemNamespace) + elementName);
		}

		private void addBatchDocuments(XElement rootElement)
		{
			foreach (DocumentControl document in _thumbnailPage.DocumentControls)
			{
				// Добавляем только те документы, в которых есть измениия
				// или начат процесс объединения новых страниц в уже существующий документ
				if (document.IsChanged || (_pageToGroupIntoSection != null && _pageToGroupIntoSection.Count > 0 && _pageToGroupIntoSection.First().Document == document))
				{
					addBatchDocument(document, rootElement);
				}
			}
		}

		private void addBatchDocument(DocumentControl document, XElement rootElement)
		{
			XElement element = createElement(DocumentXmlSchema.DocumentNode);
			element.SetAttributeValue(DocumentXmlSchema.IdKey, document.Id);
			addPagesToDocument(document, element);
			rootElement.Add(element);
		}

		private void addPagesToDocument(DocumentControl document, XElement documentElement)
		{
			foreach (PageControl page in document.Pages)
			{
				XElement pageElement = createElement(DocumentXmlSchema.PageNode);
				pageElement.SetAttributeValue(DocumentXmlSchema.IdKey, page.Id);

				// Only non-zero rotations get a transform attribute; None leaves it out, and any
				// other enum value fails the assertion.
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
						// по умолчанию 0 градусов
						break;
					default:
						Assertions.ArgumentValid(false);
						break;
				}

				// Если не нужно группировать и была удалена разборка - ставим атрибут, что нужно перевести в приложения
				if (page.SectionName == string.Empty && page.InitialSectionName != page.SectionName)
				{
					pageElement.SetAttributeValue(DocumentXmlSchema.MakeAnnexKey, true);
				}

				// Pages listed for grouping get the group attribute with the value "1"; Contains
				// scans the whole list for each page.
				if (_pageToGroupIntoSection != null && _pageToGroupIntoSection.Contains(page))
				{
					pageElement.SetAttributeValue("GroupIntoSection", "1");
				}

				documentElement.Add(pageElement);
			}
		}

		private void addDeletedDocuments(XElement rootElement)
		{
			foreach (DocumentControl document in _thumbnailPage.DeletedDocuments)
			{
				// A deleted document without document XML produces no element.
				if (document.DocumentXml != null)
				{
					XElement childElement = createElement(DocumentXmlSchema.DocumentNode);
					childElement.SetAttributeValue(DocumentXmlSchema.IdKey, document.Id);
					childElement.SetAttributeValue(DocumentXmlSchema.IsDeletedKey, true);
					rootElement.Add(childElement);
				}
			}
		}

		private List<PageControl> _pageToGroupIntoSection;
		private ThumbnailPage _thumbnailPage;
	}
}
