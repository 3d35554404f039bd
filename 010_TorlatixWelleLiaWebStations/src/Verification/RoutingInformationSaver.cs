/*
 * Builds the routing XML for a stage. Its root is in the routing namespace and holds one
 * RouteToStage element carrying the stage id. That element contains a Document element for each
 * selected document from App.DocumentControls. Under each Document are Page elements for pages
 * whose section changed. Template names are looked up through the thumbnail page's template list.
 */
using System.Collections.Generic;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.TaskView;
using Torlatix.WelleLia.WebStations.Verification.Extensions;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class RoutingInformationSaver
	{
		/// <summary>
		/// Used only to turn template ids into names.
		/// </summary>
		private ThumbnailPage _thumbnailPage;
		/// <summary>
		/// Written as the RouteToStage attribute and also used in document selection.
		/// </summary>
		private int _stageId;        

		public RoutingInformationSaver(ThumbnailPage thumbnailPage, int stageId)
		{
			_stageId = stageId;
			Assertions.ArgumentNotNull(thumbnailPage != null);
			_thumbnailPage = thumbnailPage;
		}

		public XDocument SaveInformationToXml()
		{
			var xml = CreateElement(DocumentXmlSchema.RoutingInformationNode);
            // Declaring the prefix on the root lets child elements in the namespace reuse it.
            xml.SetAttributeValue(XNamespace.Xmlns + DocumentXmlSchema.RoutingInformationNamespacePrefix, DocumentXmlSchema.RoutingInformationNamespace);
		    xml.Add(CreateDocumentGroup(App.DocumentControls, _stageId));			
			return new XDocument(xml);
		}

		private static XElement CreateElement(string elementName)
		{
			return new XElement(Torlatix.WelleLia.WebStations.Verification.Extensions.XElementExtensions.RoutingInformationNamespace + elementName);
		}

	    private XElement CreateDocumentGroup(IEnumerable<DocumentControl> documents, int stageId)
        {
            var xmlResult = CreateElement(DocumentXmlSchema.RouteToStageNode);
            xmlResult.SetAttributeValue(DocumentXmlSchema.StageIdKey, stageId);

            foreach (var document in documents)
            {
                // A document is written when the stage id is 800, when it is not on the last
                // template version, or when it changed and has a nonzero Id. Example: an unchanged
                // document on the last version at stage 5 is skipped.
                if (_stageId == 800 ||
                    !document.IsLastTemplateVersion ||
                    (document.IsChanged && document.Id != 0))
                {
                    var documentElement = CreateElement(DocumentXmlSchema.DocumentNode);
                    documentElement.SetAttributeValue(DocumentXmlSchema.IdKey, document.Id);

                    // A negative ChangedTemplateId means no template change; zero still writes a
                    // name.
                    if (document.ChangedTemplateId >= 0)
                    {
                        documentElement.SetAttributeValue(DocumentXmlSchema.TemplateKey,
                                  _thumbnailPage.Templates.GetTemplateName(document.ChangedTemplateId));
                    }

                    // AddPageInformation repeats this check, so it also returns without output for
                    // ids of zero or below.
                    if (document.CurrentTemplateId > 0) // Doc is not spoiled
                    {
                        AddPageInformation(document, documentElement);
                    }

                    xmlResult.Add(documentElement);
                }                
            }
            return xmlResult;
        }

        private void AddPageInformation(DocumentControl document, XElement documentElement)
        {
            if (document.CurrentTemplateId <= 0)
            {
                return;
            }

            string templateName = _thumbnailPage.Templates.GetTemplateName(document.CurrentTemplateId);
            foreach (var page in document.Pages)
            {
                // Pages are skipped when their section is unchanged or has an empty name.
                if (page.InitialSectionName == page.SectionName || string.IsNullOrEmpty(page.SectionName))
                {
                    continue;
                }

                var pageElement = CreateElement(DocumentXmlSchema.PageNode);
                pageElement.SetAttributeValue(DocumentXmlSchema.IdKey, page.Id);
                // The section is written as the template name and section name joined by
                // TemplateSectionFormat.
                pageElement.SetAttributeValue(DocumentXmlSchema.SectionKey, string.Format(NonLocalizedStrings.TemplateSectionFormat, templateName, page.SectionName));

                documentElement.Add(pageElement);
            }
        }
	}
}
