/*
 * An immutable description of one request to the file service. It holds the service URI, session,
 * project and batch, the request kind, content type, object type, stream name, object id and
 * version, an optional XML payload, a request id and optional page coordinates. The constructor is
 * private, so instances come only from the static CreateFor methods, and each picks the object
 * type, stream name and version for its kind. Requests that upload XML get a multipart content
 * type built from the same id they carry as RequestId.
 */
namespace Torlatix.WelleLia.WebStations.Verification {
	using System;
	using System.Xml.Linq;
	using System.Threading;

	public class FileServiceRequestArguments {
		/// <summary>
		/// Object type codes sent with requests; the factories choose among them by request kind.
		/// </summary>
		private const int DocumentObjectType = 0;
		private const int PageImageObjectType = 1;
		private const int TemplateObjectType = 2;
		private const int InvoiceSettingsObjectType = 3;
		private const int PageThumbnailObjectType = 5;
		private const int TaskObjectType = 8;

		/// <summary>
		/// FirstVersion is used whenever a task object is addressed; ZeroVersion is used only for
		/// page text.
		/// </summary>
		private const int FirstVersion = 1;
		private const int ZeroVersion = 0;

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
		private XDocument _documentXml;
		private long _requestId;
		/// <summary>
		/// These stay -1 unless the page image or template page factory sets them.
		/// </summary>
		private int _pageTemplateId;
		private int _pageSectionId;
		private int _pageIndex;

		public Uri FileServiceUri { get { return _fileServiceUri; } }
		public int SessionId { get { return _sessionId; } }
		public int ProjectId { get { return _projectId; } }
		public int BatchId { get { return _batchId; } }
		public FileServiceRequestType Type { get { return _type; } }
		public string ContentType { get { return _contentType; } }
		public int ObjectType { get { return _objectType; } }
		public string StreamName { get { return _streamName; } }
		public int ObjectId { get { return _objectId; } }
		public int ObjectVersion { get { return _objectVersion; } }
		public bool IsColorPageImage { get { return _isColorPageImage; } }
		public XDocument DocumentXml { get { return _documentXml; } }
		public long RequestId { get { return _requestId; } }
		public int PageTemplateId { get { return _pageTemplateId; } }
		public int PageSectionId { get { return _pageSectionId; } }
		public int PageIndex { get { return _pageIndex; } }


		/// <summary>
		/// A taskId of zero or more switches the request from the document object to the task
		/// object, using taskId as the object id and FirstVersion instead of the document's id and
		/// version. The default -1 keeps document addressing.
		/// </summary>
		public static FileServiceRequestArguments CreateForLoadDocument(Uri fileServiceUri
			, int sessionId, int projectId, int batchId
			, int documentId, int documentVersion, int taskId = -1) {
			return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, batchId
				, FileServiceRequestType.LoadDocument, RequestStrings.DefaultContentType
				, (taskId < 0) ? DocumentObjectType : TaskObjectType
				, RequestStrings.DocumentStreamName
				, (taskId < 0) ? documentId : taskId, (taskId < 0) ? documentVersion : FirstVersion, false, null, FileServiceRequestArguments.generateRequestId());
		}

		public static FileServiceRequestArguments CreateForSaveDocument(Uri fileServiceUri
			, int sessionId, int projectId, int batchId
			, int documentId, int documentVersion, XDocument documentXml, int taskId = -1) {
			// The id is generated once and used both in the multipart content type and as
			// RequestId, so the two match.
			long requestId = FileServiceRequestArguments.generateRequestId();
			return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, batchId
				, FileServiceRequestType.SaveDocument, string.Format(RequestStrings.MultipartContentTypeFormat, requestId)
				, (taskId < 0) ? DocumentObjectType : TaskObjectType
				, RequestStrings.DocumentStreamName
				, (taskId < 0) ? documentId : taskId
				, (taskId < 0) ? documentVersion : FirstVersion
				, false, documentXml, requestId);
		}

		/// <summary>
		/// Rule-check requests always address the task object at FirstVersion. The send variant
		/// carries XML in a multipart body; the receive variant uses the default content type and
		/// no payload.
		/// </summary>
		public static FileServiceRequestArguments CreateForSendToRuleCheck(Uri fileServiceUri
			, int sessionId, int projectId, int batchId, int taskId, XDocument documentXml) {
			long requestId = FileServiceRequestArguments.generateRequestId();
			return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, batchId
				, FileServiceRequestType.SendToRuleCheck, string.Format(RequestStrings.MultipartContentTypeFormat, requestId)
				, TaskObjectType, RequestStrings.RuleCheckStreamName, taskId, FirstVersion, false
				, documentXml, requestId);
		}

		public static FileServiceRequestArguments CreateForReceiveFromRuleCheck(Uri fileServiceUri
			, int sessionId, int projectId, int batchId, int taskId) {
			return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, batchId
				, FileServiceRequestType.ReceiveFromRuleCheck, RequestStrings.DefaultContentType
				, TaskObjectType, RequestStrings.RuleCheckStreamName, taskId
				, FirstVersion, false, null, FileServiceRequestArguments.generateRequestId());
		}

		/// <summary>
		/// isRequest chooses between the assembling-error-check stream and the batch item stream;
		/// both send batchXml with the same task addressing.
		/// </summary>
		public static FileServiceRequestArguments CreateForSendToAssemblingErrorCheck(Uri fileServiceUri
			, int sessionId, int projectId, int batchId, int taskId, XDocument batchXml, bool isRequest) {
			long requestId = FileServiceRequestArguments.generateRequestId();
			return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, batchId
				, FileServiceRequestType.SendToAssemblingErrorCheck, string.Format(RequestStrings.MultipartContentTypeFormat, requestId)
				, TaskObjectType, isRequest ? RequestStrings.AssemblingErrorCheckStreamName : RequestStrings.BatchItemStreamName
				, taskId, FirstVersion, false, batchXml, requestId);
		}

		public static FileServiceRequestArguments CreateForReceiveFromAssemblingErrorCheck(Uri fileServiceUri
			, int sessionId, int projectId, int batchId, int taskId) {
			return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, batchId
				, FileServiceRequestType.ReceiveFromAssemblingErrorCheck, RequestStrings.DefaultContentType
				, TaskObjectType, RequestStrings.AssemblingErrorCheckStreamName, taskId
				, FirstVersion, false, null, FileServiceRequestArguments.generateRequestId());
		}

		public static FileServiceRequestArguments CreateForLoadPageImage(Uri fileServiceUri
			, int sessionId, int projectId, int batchId
			, int pageId, int pageVersion, bool needColorPageImage
			, bool hasPageColorImage
			, int pageTemplateId, int pageSectionId, int pageIndex) {

			// This sets the shared App.PageImages processing flag before the arguments are even
			// built.
			App.PageImages.RequestProcessing = true;
			
			// The colour stream is used only when a colour image is both wanted and available;
			// otherwise the black-and-white stream is used. IsColorPageImage still records
			// needColorPageImage as passed.
			string streamName = ((needColorPageImage && (hasPageColorImage == true))
				? RequestStrings.ColorPageImageStreamName
				: RequestStrings.BlackWhitePageImageStreamName);
			return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, batchId
				, FileServiceRequestType.LoadPageImage, RequestStrings.DefaultContentType
				, PageImageObjectType, streamName, pageId, pageVersion, needColorPageImage, null, FileServiceRequestArguments.generateRequestId(), pageTemplateId, pageSectionId, pageIndex);
		}

		public static FileServiceRequestArguments CreateForLoadPageThumbnail(Uri fileServiceUri
			, int sessionId, int projectId, int batchId
			, int pageId, int pageVersion) {

			// Thumbnails are requested with an empty stream name and the page's own version.
			return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, batchId
				, FileServiceRequestType.LoadPageThumbnail, RequestStrings.DefaultContentType
				, PageThumbnailObjectType, string.Empty, pageId, pageVersion, false, null, FileServiceRequestArguments.generateRequestId());
		}


		public static FileServiceRequestArguments CreateForLoadPageText(Uri fileServiceUri
			, int sessionId, int projectId, int batchId
			, int pageId) {

			// Page text uses the page image object type with ZeroVersion, so no page version is
			// taken.
			return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, batchId
				, FileServiceRequestType.LoadPageText, RequestStrings.DefaultContentType
				, PageImageObjectType, RequestStrings.PageTextStreamName, pageId, ZeroVersion, false, null, FileServiceRequestArguments.generateRequestId());
		}

		public static FileServiceRequestArguments CreateForLoadTemplate(Uri fileServiceUri
			, int sessionId, int projectId, int templateId, int templateVersion) {
			// Template-level requests are not tied to a batch, so batch id 0 is sent.
			return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, 0
				, FileServiceRequestType.LoadTemplate, RequestStrings.DefaultContentType
				, TemplateObjectType, RequestStrings.TemplateStreamName, templateId
				, templateVersion, false, null, FileServiceRequestArguments.generateRequestId());
		}

		public static FileServiceRequestArguments CreateForLoadTemplatePage(Uri fileServiceUri
			, int sessionId, int projectId, int templateId, int templateVersion, int pageSectionId, int pageIndex) {
			// The stream name is built from section and page: section 2, page 0 gives
			// ImageForOverlaySection2Page0. The template id is also stored as PageTemplateId.
			return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, 0
				, FileServiceRequestType.LoadTemplatePage, RequestStrings.DefaultContentType
				, TemplateObjectType, "ImageForOverlaySection" + pageSectionId.ToString() + "Page" + pageIndex.ToString(),
				templateId, templateVersion, false, null, FileServiceRequestArguments.generateRequestId(), templateId, pageSectionId, pageIndex);
		}

		public static FileServiceRequestArguments CreateForLoadFormLayout(Uri fileServiceUri
			, int sessionId, int projectId, int templateId, int templateVersion) {
			// Uses the same request type and object type as CreateForLoadTemplate; only the stream
			// name differs.
			return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, 0
				, FileServiceRequestType.LoadTemplate, RequestStrings.DefaultContentType
				, TemplateObjectType, RequestStrings.FormLayoutStreamName, templateId, templateVersion, false, null, FileServiceRequestArguments.generateRequestId());
		}

		public static FileServiceRequestArguments CreateForLoadLocalization(Uri fileServiceUri
			, int sessionId, int projectId, int templateId, int templateVersion) {
			// The stream name is the localization stream name plus a suffix chosen by the current
			// UI language.
			return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, 0
				, FileServiceRequestType.LoadTemplate, RequestStrings.DefaultContentType
				, TemplateObjectType, RequestStrings.LocalizationStreamName + FileServiceRequestArguments.getCurLanguageSuffix(), templateId, templateVersion, false, null, FileServiceRequestArguments.generateRequestId());
		}

		/// <summary>
		/// Maps the current UI culture's two-letter language code to the suffix appended to the
		/// localization stream name. A German UI culture yields "2", and any unlisted language gets
		/// the same suffix as English, "0".
		/// </summary>
		private static string getCurLanguageSuffix() {
			switch (Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName) {
				case "en":
					return "0";
				case "ru":
					return "1";
				case "de":
					return "2";
				case "fr":
					return "3";
				case "es":
					return "5";
				case "it":
					return "6";
				case "pl":
					return "15";
				case "cs":
					return "16";
				case "hu":
					return "17";
				case "pt":
					return "27";
				case "sr":
					return "43";
				case "ar":
					return "61";
				case "ko":
					return "63";
				case "zh":
					return "64";

				default:
					return "0";
			}
		}

		/// <summary>
		/// Routing information is saved against the task object at FirstVersion, with routingXml in
		/// a multipart body.
		/// </summary>
		public static FileServiceRequestArguments CreateForSaveRoutingInformation(Uri fileServiceUri
			, int sessionId, int projectId, int batchId, int taskId, XDocument routingXml) {
			long requestId = FileServiceRequestArguments.generateRequestId();
			return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, batchId
				, FileServiceRequestType.SaveRoutingInformation, string.Format(RequestStrings.MultipartContentTypeFormat, requestId)
				, TaskObjectType, RequestStrings.RoutingStreamName, taskId, FirstVersion
				, false, routingXml, requestId);
		}


		/// <summary>
		/// Invoice settings have their own object type but are addressed by template id and
		/// version, with batch id 0.
		/// </summary>
		public static FileServiceRequestArguments CreateForLoadInvoiceSettings(Uri fileServiceUri
			, int sessionId, int projectId, int templateId, int templateVersion) {
			return new FileServiceRequestArguments(fileServiceUri, sessionId, projectId, 0
				, FileServiceRequestType.LoadInvoiceSettings, RequestStrings.DefaultContentType
				, InvoiceSettingsObjectType, RequestStrings.InvoiceSettingsStreamName, templateId, templateVersion, false, null, FileServiceRequestArguments.generateRequestId());
		}


		/// <summary>
		/// The trailing page parameters default to -1 for requests that are not about a page.
		/// </summary>
		private FileServiceRequestArguments(Uri fileServiceUri
			, int sessionId, int projectId, int batchId
			, FileServiceRequestType type, string contentType
			, int objectType, string streamName
			, int objectId, int objectVersion, bool isColorPageImage, XDocument documentXml, long requestId
			, int pageTemplateId = -1, int pageSectionId = -1, int pageIndex = -1) {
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
		/// Request ids are the current local time in ticks.
		/// </summary>
		private static long generateRequestId() {
			return DateTime.Now.Ticks;
		}
	}
}
