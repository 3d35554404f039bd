/*
 * Builds immutable descriptions of requests to a file service, one static factory per request
 * kind. Each factory picks the request type, content type, numeric object type, stream name,
 * object id and version, and hands them to the single private constructor with a fresh request id.
 * Requests that carry XML use a multipart content type that embeds that same id, so the id is
 * generated first and reused. Page-image and template-page requests also fill the page template,
 * section and index, which every other request leaves at -1. Loading a page image also sets a flag
 * on the application's page image store as a side effect.
 */
using System;
using System.Windows;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
  /// <summary>
  /// Exposes only getters, so every value is fixed when a factory creates the instance.
  /// </summary>
  public class FileServiceRequestArguments
  {
    #region Constants

    /// <summary>
    /// Numeric object type codes written into each request; whenever a task id is supplied, the
    /// task code replaces the document code.
    /// </summary>
    private const int DocumentObjectType = 0;
    private const int PageImageObjectType = 1;
    private const int TemplateObjectType = 2;
    private const int InvoiceSettingsObjectType = 3;
    private const int DefaultBatchTypeObjectType = 3;
    private const int BatchTypeObjectType = 4;
    private const int PageThumbnailObjectType = 5;
    private const int TaskObjectType = 8;

    /// <summary>
    /// FirstVersion is the version for every task-addressed request and for batch types;
    /// ZeroVersion is used only for page text.
    /// </summary>
    private const int FirstVersion = 1;
    private const int ZeroVersion = 0;
    #endregion

    #region Private fields

    /// <summary>
    /// Backing fields for the read-only properties below, all assigned once in the constructor.
    /// </summary>
    private Uri _fileServiceUri;
    private int _sessionId;
    private int _projectId;
    private int _batchId;
    private FileServiceRequestType _type;
    private string _contentType;
    private int _objectType;
    private string _streamName;
    private int _objectId;
    private int _objectVersion;
    private bool _isColorPageImage;
    /// <summary>
    /// Payload for save and send requests; null for every load and receive request.
    /// </summary>
    private XDocument _documentXml;
    /// <summary>
    /// Also embedded in the multipart content type of requests that carry XML.
    /// </summary>
    private long _requestId;
    /// <summary>
    /// The three page fields stay -1 unless a page image or template page request sets them.
    /// </summary>
    private int _pageTemplateId;
    private int _pageSectionId;
    private int _pageIndex;

    #endregion

    #region Public properties

    public Uri FileServiceUri
    {
      get { return _fileServiceUri; }
    }

    public int SessionId
    {
      get { return _sessionId; }
    }

    public int ProjectId
    {
      get { return _projectId; }
    }

    public int BatchId
    {
      get { return _batchId; }
    }

    public FileServiceRequestType Type
    {
      get { return _type; }
    }

    public string ContentType
    {
      get { return _contentType; }
    }

    public int ObjectType
    {
      get { return _objectType; }
    }

    public string StreamName
    {
      get { return _streamName; }
    }

    public int ObjectId
    {
      get { return _objectId; }
    }

    public int ObjectVersion
    {
      get { return _objectVersion; }
    }

    public bool IsColorPageImage
    {
      get { return _isColorPageImage; }
    }

    public XDocument DocumentXml
    {
      get { return _documentXml; }
    }

    public long RequestId
    {
      get { return _requestId; }
    }

    public int PageTemplateId
    {
      get { return _pageTemplateId; }
    }

    public int PageSectionId
    {
      get { return _pageSectionId; }
    }

    public int PageIndex
    {
      get { return _pageIndex; }
    }
    #endregion

    #region Initialization

    /// <summary>
    /// With the default taskId of -1 the request addresses the document by its id and version; with
    /// taskId 12 it addresses object 12 with the task object type at version 1, ignoring documentId
    /// and documentVersion.
    /// </summary>
    public static FileServiceRequestArguments CreateForLoadDocument(Uri fileServiceUri, int sessionId, int projectId,
      int batchId, int documentId, int documentVersion, int taskId = -1)
    {
      return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, batchId, FileServiceRequestType.LoadDocument, RequestStrings.DefaultContentType, (taskId < 0) ? DocumentObjectType : TaskObjectType, RequestStrings.DocumentStreamName, (taskId < 0) ? documentId : taskId, (taskId < 0) ? documentVersion : FirstVersion, false, null, generateRequestId());
    }

    /// <summary>
    /// Same document-or-task choice as loading, but carries the XML and a multipart content type
    /// built from the request id, so one id is generated and used in both places.
    /// </summary>
    public static FileServiceRequestArguments CreateForSaveDocument(Uri fileServiceUri, int sessionId, int projectId,
      int batchId, int documentId, int documentVersion, XDocument documentXml, int taskId = -1)
    {
      long requestId = generateRequestId();

      return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, batchId, FileServiceRequestType.SaveDocument, string.Format(RequestStrings.MultipartContentTypeFormat, requestId), (taskId < 0) ? DocumentObjectType : TaskObjectType, RequestStrings.DocumentStreamName, (taskId < 0) ? documentId : taskId, (taskId < 0) ? documentVersion : FirstVersion, false, documentXml, requestId);
    }

    /// <summary>
    /// Rule check requests always address the task at version 1 and use the rule check stream,
    /// sending and receiving alike.
    /// </summary>
    public static FileServiceRequestArguments CreateForSendToRuleCheck(Uri fileServiceUri, int sessionId,
      int projectId, int batchId, int taskId, XDocument documentXml)
    {
      long requestId = generateRequestId();

      return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, batchId, FileServiceRequestType.SendToRuleCheck, string.Format(RequestStrings.MultipartContentTypeFormat, requestId), TaskObjectType, RequestStrings.RuleCheckStreamName, taskId, FirstVersion, false, documentXml, requestId);
    }

    public static FileServiceRequestArguments CreateForReceiveFromRuleCheck(Uri fileServiceUri, int sessionId,
      int projectId, int batchId, int taskId)
    {
      return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, batchId, FileServiceRequestType.ReceiveFromRuleCheck, RequestStrings.DefaultContentType, TaskObjectType, RequestStrings.RuleCheckStreamName, taskId, FirstVersion, false, null, generateRequestId());
    }

    /// <summary>
    /// isRequest picks the stream: the assembling error check stream when true, the batch item
    /// stream when false; the receive factory below always reads the assembling error check stream.
    /// </summary>
    public static FileServiceRequestArguments CreateForSendToAssemblingErrorCheck(Uri fileServiceUri, int sessionId,
      int projectId, int batchId, int taskId, XDocument batchXml, bool isRequest)
    {
      long requestId = generateRequestId();

      return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, batchId, FileServiceRequestType.SendToAssemblingErrorCheck, string.Format(RequestStrings.MultipartContentTypeFormat, requestId), TaskObjectType, isRequest ? RequestStrings.AssemblingErrorCheckStreamName : RequestStrings.BatchItemStreamName, taskId, FirstVersion, false, batchXml, requestId);
    }

    public static FileServiceRequestArguments CreateForReceiveFromAssemblingErrorCheck(Uri fileServiceUri,
      int sessionId, int projectId, int batchId, int taskId)
    {
      return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, batchId, FileServiceRequestType.ReceiveFromAssemblingErrorCheck, RequestStrings.DefaultContentType, TaskObjectType, RequestStrings.AssemblingErrorCheckStreamName, taskId, FirstVersion, false, null, generateRequestId());
    }

    /// <summary>
    /// Sets RequestProcessing on the shared page image store before the arguments are built, so
    /// calling this factory has an effect even if the request is never sent.
    /// </summary>
    public static FileServiceRequestArguments CreateForLoadPageImage(Uri fileServiceUri, int sessionId, int projectId,
      int batchId, int pageId, int pageVersion, bool needColorPageImage, bool hasPageColorImage, int pageTemplateId, int pageSectionId, int pageIndex)
    {
      App.PageImages.RequestProcessing = true;
      // The colour stream is chosen only when colour is both wanted and available; with
      // needColorPageImage true and hasPageColorImage false the black-and-white stream is
      // requested while IsColorPageImage still reports true, because the constructor receives
      // needColorPageImage.
      string streamName = needColorPageImage && hasPageColorImage
        ? RequestStrings.ColorPageImageStreamName
        : RequestStrings.BlackWhitePageImageStreamName;

      return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, batchId, FileServiceRequestType.LoadPageImage, RequestStrings.DefaultContentType, PageImageObjectType, streamName, pageId, pageVersion, needColorPageImage, null, generateRequestId(), pageTemplateId, pageSectionId, pageIndex);
    }

    /// <summary>
    /// Thumbnails use an empty stream name and their own object type.
    /// </summary>
    public static FileServiceRequestArguments CreateForLoadPageThumbnail(Uri fileServiceUri, int sessionId,
      int projectId, int batchId, int pageId, int pageVersion)
    {
      return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, batchId, FileServiceRequestType.LoadPageThumbnail, RequestStrings.DefaultContentType, PageThumbnailObjectType, String.Empty, pageId, pageVersion, false, null, generateRequestId());
    }

    /// <summary>
    /// Page text is read from the page image object type with version 0, whatever the page's
    /// current version.
    /// </summary>
    public static FileServiceRequestArguments CreateForLoadPageText(Uri fileServiceUri, int sessionId, int projectId,
      int batchId, int pageId)
    {
      return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, batchId, FileServiceRequestType.LoadPageText, RequestStrings.DefaultContentType, PageImageObjectType, RequestStrings.PageTextStreamName, pageId, ZeroVersion, false, null, generateRequestId());
    }

    /// <summary>
    /// The batch is sent as 0 for all template-scoped requests, so batchId has no effect on the
    /// request.
    /// </summary>
    public static FileServiceRequestArguments CreateForLoadTemplate(Uri fileServiceUri, int sessionId,
      int projectId, int batchId, int templateId, int templateVersion)
    {
      return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, /*batchId*/0, FileServiceRequestType.LoadTemplate, RequestStrings.DefaultContentType, TemplateObjectType, RequestStrings.TemplateStreamName, templateId, templateVersion, false, null, generateRequestId());
    }

    /// <summary>
    /// The stream name is composed from section and page, e.g. section 2 and index 0 give
    /// "ImageForOverlaySection2Page0"; templateId is also stored as PageTemplateId so the page
    /// fields identify the image.
    /// </summary>
    public static FileServiceRequestArguments CreateForLoadTemplatePage(Uri fileServiceUri, int sessionId,
      int projectId, int templateId, int templateVersion, int pageSectionId, int pageIndex)
    {
      return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, /*batchId*/0, FileServiceRequestType.LoadTemplatePage, RequestStrings.DefaultContentType, TemplateObjectType, "ImageForOverlaySection" + pageSectionId.ToString() + "Page" + pageIndex.ToString(), templateId, templateVersion, false, null, generateRequestId(), templateId, pageSectionId, pageIndex);
    }  
    
    /// <summary>
    /// Form layout and localization share the LoadTemplate request type and template object type,
    /// differing only in stream name.
    /// </summary>
    public static FileServiceRequestArguments CreateForLoadFormLayout(Uri fileServiceUri, int sessionId,
      int projectId, int templateId, int templateVersion)
    {
      return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, /*batchId*/0, FileServiceRequestType.LoadTemplate, RequestStrings.DefaultContentType, TemplateObjectType, RequestStrings.FormLayoutStreamName, templateId, templateVersion, false, null, generateRequestId());
    }

    /// <summary>
    /// The localization stream name is the base name followed by a suffix chosen from the current
    /// UI culture.
    /// </summary>
    public static FileServiceRequestArguments CreateForLoadLocalization(Uri fileServiceUri, int sessionId,
      int projectId, int templateId, int templateVersion)
    {
      return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, /*batchId*/0, FileServiceRequestType.LoadTemplate, RequestStrings.DefaultContentType, TemplateObjectType, RequestStrings.LocalizationStreamName + getCurLanguageSuffix(), templateId, templateVersion, false, null, generateRequestId());
    }

    /// <summary>
    /// Matches only the two-letter ISO language name, so regional variants of one language share a
    /// suffix; any language not listed gets the same suffix as English.
    /// </summary>
    private static string getCurLanguageSuffix() // gets suffix for localization file attached to template
    {
      switch ( System.Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName )
      {
        case "en": return "0";
        case "ru": return "1";
        case "de": return "2";
        case "fr": return "3";
        case "es": return "5";
        case "it": return "6";
        case "pl": return "15";
        case "cs": return "16";
        case "hu": return "17";
        case "pt": return "27";
        case "sr": return "43";
        case "ko": return "63";
        case "zh": return "64";
        default:  return "0";
      }
    }

    /// <summary>
    /// Routing data is saved against the task at version 1 as multipart XML, like the other send
    /// requests.
    /// </summary>
    public static FileServiceRequestArguments CreateForSaveRoutingInformation(Uri fileServiceUri, int sessionId,
      int projectId, int batchId, int taskId, XDocument routingXml)
    {
      long requestId = generateRequestId();

      return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, batchId, FileServiceRequestType.SaveRoutingInformation, string.Format(RequestStrings.MultipartContentTypeFormat, requestId), TaskObjectType, RequestStrings.RoutingStreamName, taskId, FirstVersion, false, routingXml, requestId);
    }

    /// <summary>
    /// Invoice settings are addressed by template id and version under their own object type.
    /// </summary>
    public static FileServiceRequestArguments CreateForLoadInvoiceSettings(Uri fileServiceUri, int sessionId,
      int projectId, int templateId, int templateVersion)
    {
      return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, /*batchId*/0, FileServiceRequestType.LoadInvoiceSettings, RequestStrings.DefaultContentType, InvoiceSettingsObjectType, RequestStrings.InvoiceSettingsStreamName, templateId, templateVersion, false, null, generateRequestId());
    }

    /// <summary>
    /// A batch type id of 0 switches to the default batch type object type and addresses the
    /// project instead: project 7 with batchTypeId 0 yields object id 7, while batchTypeId 12
    /// yields object id 12 with BatchTypeObjectType; version is always 1.
    /// </summary>
    public static FileServiceRequestArguments CreateForLoadBatchType(Uri fileServiceUri, int sessionId, int projectId,
      int batchTypeId)
    {
      int objectType = (batchTypeId == 0) ? DefaultBatchTypeObjectType : BatchTypeObjectType;
      int objectId = (batchTypeId == 0) ? projectId : batchTypeId;

      return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, /*batchId*/0, FileServiceRequestType.LoadBatchType, RequestStrings.DefaultContentType, objectType, RequestStrings.BatchTypeStreamName, objectId, FirstVersion, false, null, generateRequestId());
    }
    
    #endregion

    #region Private constructor and utilities

    /// <summary>
    /// Copies its arguments into the fields without validation; the page parameters default to -1
    /// so non-page factories can omit them.
    /// </summary>
    private FileServiceRequestArguments(Uri fileServiceUri, int sessionId, int projectId, int batchId,
      FileServiceRequestType type, string contentType, int objectType, string streamName, int objectId,
      int objectVersion, bool isColorPageImage, XDocument documentXml, long requestId, int pageTemplateId = -1, int pageSectionId = -1, int pageIndex = -1)
    {
      _fileServiceUri = fileServiceUri;
      _sessionId = sessionId;
      _projectId = projectId;
      _batchId = batchId;
      _type = type;
      _contentType = contentType;
      _objectType = objectType;
      _streamName = streamName;
      _objectId = objectId;
      _objectVersion = objectVersion;
      _isColorPageImage = isColorPageImage;
      _documentXml = documentXml;
      _requestId = requestId;

      _pageTemplateId = pageTemplateId;
      _pageSectionId = pageSectionId;
      _pageIndex = pageIndex;
    }

    /// <summary>
    /// Uses the current local time in ticks, a 100-nanosecond count, so ids from separate moments
    /// increase with the clock.
    /// </summary>
    private static long generateRequestId()
    {
      return  DateTime.Now.Ticks;
    }
    
    #endregion
  }

}
