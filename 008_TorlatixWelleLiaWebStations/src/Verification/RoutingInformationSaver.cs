using System.Collections.Generic;
using System.Windows.Browser;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.TaskView;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
  /// <summary>
  /// Provides functionality to save the current routing information in one xml document.
  /// </summary>
  public class RoutingInformationSaver
  {
    private ThumbnailPage _thumbnailPage;
    private int _stageId;
    private bool _sendNonChangedDocuments;
    private bool _createTask;
    private int _userId;
    private TaskPriority _priority;
    private string _comment;

    /// <summary>
    /// Initializes a new instance of the <see cref="RoutingInformationSaver"/> class.
    /// </summary>
    /// <param name="thumbnailPage">Thumbnail page with information about routing changes.</param>
    /// <param name="stageId">The identifier of the stage to route documents to.</param>
    /// <param name="sendNonChangedDocuments">Determine whether to send non-changed documents or not.</param>
    /// <param name="createTask">Determine whether to create new task or not.</param>
    /// <param name="userId">The identifier of assigned user.</param>
    /// <param name="priority">Task priority.</param>
    /// <param name="comment">Task comment.</param>
    public RoutingInformationSaver(ThumbnailPage thumbnailPage, int stageId, bool sendNonChangedDocuments,
      bool createTask, int userId, TaskPriority priority, string comment)
    {
      _stageId = stageId;
      _sendNonChangedDocuments = sendNonChangedDocuments;
      _createTask = createTask;
      _userId = userId;
      _priority = priority;
      _comment = comment;

      Assertions.ArgumentNotNull(thumbnailPage != null);
      _thumbnailPage = thumbnailPage;
    }

    /// <summary>
    /// Initializes a new instance of the <see cref="RoutingInformationSaver"/> class.
    /// </summary>
    /// <param name="thumbnailPage">Thumbnail page with information about routing changes.</param>
    /// <param name="stageId">The identifier of the stage to route documents to.</param>
    /// <param name="sendNonChangedDocuments">Determine whether to send non-changed documents or not.</param>
    public RoutingInformationSaver(ThumbnailPage thumbnailPage, int stageId, bool sendNonChangedDocuments)
      : this(thumbnailPage, stageId, sendNonChangedDocuments, false, 0, TaskPriority.Auto, string.Empty)
    {
    }

    /// <summary>
    /// Saves routing information to xml document.
    /// </summary>
    /// <returns>Information about routing changes.</returns>
    public XDocument SaveInformationToXml()
    {
      // The root declares the routing namespace prefix so every child element created with that
      // namespace shares it.
      XElement rootNode = createElement(DocumentXmlSchema.RoutingInformationNode);
      // All elements come from createElement, so they share this namespace.
      rootNode.SetAttributeValue(XNamespace.Xmlns + DocumentXmlSchema.RoutingInformationNamespacePrefix, DocumentXmlSchema.RoutingInformationNamespace);
      rootNode.Add(createDocumentGroup(_thumbnailPage.DocumentControls, _stageId));

      return new XDocument(new object[] { rootNode });
    }

    private static XElement createElement(string elementName)
    {
      return new XElement(XElementExtensions.RoutingInformationNamespace + elementName);
    }

    private XElement createDocumentGroup(IEnumerable<DocumentControl> documents, int stageId)
    {
      XElement documentGroupNode = createElement(DocumentXmlSchema.RouteToStageNode);
      documentGroupNode.SetAttributeValue(DocumentXmlSchema.StageIdKey, stageId);
      documentGroupNode.SetAttributeValue(DocumentXmlSchema.CreateTaskKey, _createTask.ToString());
      documentGroupNode.SetAttributeValue(DocumentXmlSchema.TaskUserIdKey, _userId.ToString());
      documentGroupNode.SetAttributeValue(DocumentXmlSchema.TaskPriorityKey, ((int)_priority).ToString());
      // The comment is HTML-encoded before it becomes an attribute.
      documentGroupNode.SetAttributeValue(DocumentXmlSchema.TaskCommentKey, HttpUtility.HtmlEncode(_comment));

      foreach (DocumentControl document in documents)
      {
        // A document is sent when all are requested, when its template version is outdated, or
        // when changed and not new; Id 0 marks a new document, which a change alone does not send.
        if (_sendNonChangedDocuments || !document.IsLastTemplateVersion || document.IsChanged && document.Id != 0) // document.Id == 0 new document
        {
          XElement tableNode = createElement(DocumentXmlSchema.DocumentNode);
          tableNode.SetAttributeValue(DocumentXmlSchema.IdKey, document.Id);
          // A negative ChangedTemplateId means the template was not reassigned, so no template
          // attribute is written.
          if (document.ChangedTemplateId >= 0)
          {
            tableNode.SetAttributeValue(DocumentXmlSchema.TemplateKey, _thumbnailPage.Templates.GetTemplateName(document.ChangedTemplateId));
          }

          // Page sections are written only for documents with a positive current template id.
          if (document.CurrentTemplateId > 0)
          {
            addPageInformation(document, tableNode);
          }

          documentGroupNode.Add(tableNode);
        }
      }

      return documentGroupNode;
    }

    private void addPageInformation(DocumentControl document, XElement documentElement)
    {
      if (document.CurrentTemplateId <= 0)
      {
        return;
      }
      string templateName = _thumbnailPage.Templates.GetTemplateName(document.CurrentTemplateId);
      
      foreach (PageControl page in document.Pages)
      {
        // Only pages whose section was changed to a non-empty name are listed; a cleared section
        // is not sent.
        if (page.InitialSectionName != page.SectionName && !string.IsNullOrEmpty(page.SectionName))
        {
          XElement pageNode = createElement(DocumentXmlSchema.PageNode);
          pageNode.SetAttributeValue(DocumentXmlSchema.IdKey, page.Id);
          pageNode.SetAttributeValue(DocumentXmlSchema.SectionKey, string.Format(NonLocalizedStrings.TemplateSectionFormat, templateName, page.SectionName));
          documentElement.Add(pageNode);
        }
      }
    }
  }
}
