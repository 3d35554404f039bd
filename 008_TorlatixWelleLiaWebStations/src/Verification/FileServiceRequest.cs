/*
 * Sends one asynchronous HTTP POST to a file service and reports the outcome through one of the
 * events below, picked by the request type in the arguments. DoRequest sets up authentication (a
 * ticket cookie or Basic credentials) and calls BeginGetRequestStream. The callback writes either
 * a single formatted load body or a multipart save body carrying the document XML, then starts
 * BeginGetResponse with the handler that matches the type. Each handler turns the response into an
 * XDocument, a PageImage or nothing, and raises its event on App.Dispatcher. Failures raise the
 * same event with a null payload and the exception, and an instance serves only one request.
 */
using System;
using System.IO;
using System.Net;
using System.Text;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.Verification.Extensions;
using Torlatix.WelleLia.WebStations.Verification.Resources;

namespace Torlatix.WelleLia.WebStations.Verification
{
	public class FileServiceRequest
	{
		/// <summary>
		/// Each request fires at most one of these events, always through App.Dispatcher; when the
		/// error argument is set, the payload is null. If App.AppClosing is true before the
		/// response is requested, no event fires at all.
		/// </summary>
		public event EventHandler<XmlFileLoadedEventArgs> DocumentLoaded;
		public event EventHandler<RequestCompletedEventArgs> DocumentSaved;
		public event EventHandler<RequestCompletedEventArgs> DocumentSentToRuleCheck;
		public event EventHandler<XmlFileLoadedEventArgs> DocumentReceivedFromRuleCheck;
		public event EventHandler<RequestCompletedEventArgs> BatchSentToErrorCheck;
		public event EventHandler<XmlFileLoadedEventArgs> BatchReceivedFromErrorCheck;
		public event EventHandler<PageImageLoadedEventArgs> PageImageLoaded;
		public event EventHandler<PageThumbnailLoadedEventArgs> PageThumbnailLoaded;
		public event EventHandler<XmlFileLoadedEventArgs> PageTextLoaded;
		public event EventHandler<XmlFileLoadedEventArgs> TemplateLoaded;
		public event EventHandler<RequestCompletedEventArgs> RoutingInformationSaved;
		public event EventHandler<XmlFileLoadedEventArgs> InvoiceSettingsLoaded;
		public event EventHandler<XmlFileLoadedEventArgs> BatchTypeLoaded;

		/// <summary>
		/// One multipart form field: {0} is the boundary (RequestId), {1} the field name and {2}
		/// the value. With RequestId "b1", name "x" and value "7" the part is CRLF, "--b1", CRLF,
		/// the content-disposition line naming "x", a blank line, then "7".
		/// </summary>
		const string SaveRequestBodyFormat = "\r\n--{0}\r\ncontent-disposition: form-data; name=\"{1}\"\r\n\r\n{2}";
		/// <summary>
		/// Header of the final binary part; the document XML is written directly after it, under
		/// the fixed file name data.txt.
		/// </summary>
		const string SaveRequestBlobFormat = "\r\n--{0}\r\ncontent-disposition: form-data; name=\"blob\";filename=\"data.txt\"\r\n" +
			"Content-Type: application/octet-stream\r\nContent-Transfer-Encoding: binary\r\n\r\n";
		/// <summary>
		/// Closing delimiter "--{0}--", which ends the multipart body; it must follow the blob
		/// part.
		/// </summary>
		const string SaveRequestEndFormat = "\r\n--{0}--\r\n";

		/// <summary>
		/// Raised for LoadTemplatePage, after the image has been added to App.PageImages on the
		/// dispatcher thread.
		/// </summary>
		public event EventHandler<PageImageLoadedEventArgs> TemplatePageLoaded;

		public
		FileServiceRequest (FileServiceRequestArguments arguments)
		{
			Assertions.ArgumentNotNull (arguments != null);
			_arguments = arguments;
		}

		/// <summary>
		/// Starts the request; nothing is raised if the app is already closing. Completion is
		/// reported only through the events.
		/// </summary>
		public void
		DoRequest ()
		{
			if (App.AppClosing) {
				return;
			}
			// The flag is cleared here and never set again, so a second call on the same instance
			// fails this assertion.
			Assertions.OperationValid (_canStartRequest);
			_canStartRequest = false;
			WebRequest request = WebRequest.Create (_arguments.FileServiceUri);
			request.Method = RequestStrings.PostMethod;
			// The ticket cookie is read only when UseClientHttp is set; otherwise the token is
			// empty and Basic authentication is tried instead.
			string token = App.GeneralInformation.UseClientHttp ?
				App.GetCookieValue (App.TicketCookieName, "") : "";
			if (!String.IsNullOrEmpty (token)) {
				// The cast assumes FileServiceUri creates an HTTP request. The cookie is
				// registered for scheme and host only, so the port and path of the service URI are
				// left out of the cookie's URI.
				HttpWebRequest httpRequest = (HttpWebRequest)request;
				httpRequest.CookieContainer = new CookieContainer ();
				httpRequest.CookieContainer.
					SetCookies (
						new Uri (_arguments.FileServiceUri.Scheme + Uri.SchemeDelimiter +
							_arguments.FileServiceUri.Host), App.TicketCookieName + "=" + token);
			} else if (App.GeneralInformation.UserPassword.Length > 0) {
				// The header value is the prefix followed by base64 of the UTF-8 bytes of login,
				// separator and password.
				byte[] bytes = Encoding.UTF8.GetBytes (App.GeneralInformation.UserDomainAndLogin
					+ NonLocalizedStrings.SoapLoginPasswordSeparator + App.GeneralInformation.UserPassword);
				string authValue = Convert.ToBase64String (bytes);
				request.Headers[HttpRequestHeader.Authorization] = NonLocalizedStrings.SoapBasicCredentials + authValue;
			}
			// The save bodies use RequestId as their multipart boundary, so for save-like types
			// this content type has to name that same boundary.
			request.ContentType = _arguments.ContentType;
			// The request itself is the async state; every later callback casts AsyncState back to
			// WebRequest.
			request.BeginGetRequestStream (fillRequestBodyAndSendRequest, request);
		}

		/// <summary>
		/// Runs on a callback thread once the request stream is available. Load-style types write
		/// the short load body. SaveDocument, SendToRuleCheck, SendToAssemblingErrorCheck and
		/// SaveRoutingInformation write the multipart body. Each type is paired with its own
		/// response handler.
		/// </summary>
		void
		fillRequestBodyAndSendRequest (IAsyncResult result)
		{
			try {
			switch (_arguments.Type) {
			case FileServiceRequestType.LoadDocument: {
					fillRequestBodyForLoadObject (result);
					sendRequest (responseReceivedForLoadDocument, result);
					break;
				}
			case FileServiceRequestType.SaveDocument: {
					fillRequestBodyForSaveObject (result);
					sendRequest (responseReceivedForSaveDocument, result);
					break;
				}
			case FileServiceRequestType.SendToRuleCheck: {
					fillRequestBodyForSaveObject (result);
					sendRequest (responseReceivedForSendToRuleCheck, result);
					break;
				}
			case FileServiceRequestType.ReceiveFromRuleCheck: {
					fillRequestBodyForLoadObject (result);
					sendRequest (responseReceivedForReceiveFromRuleCheck, result);
					break;
				}
			case FileServiceRequestType.SendToAssemblingErrorCheck: {
					fillRequestBodyForSaveObject (result);
					sendRequest (responseReceivedForSendToAssemblingErrorCheck, result);
					break;
				}
			case FileServiceRequestType.ReceiveFromAssemblingErrorCheck: {
					fillRequestBodyForLoadObject (result);
					sendRequest (responseReceivedForReceiveFromAssemblingErrorCheck, result);
					break;
				}
			case FileServiceRequestType.LoadPageImage: {
					fillRequestBodyForLoadObject (result);
					sendRequest (responseReceivedForLoadPageImage, result);
					break;
				}
			case FileServiceRequestType.LoadPageThumbnail: {
					fillRequestBodyForLoadObject (result);
					sendRequest (responseReceivedForLoadPageThumbnail, result);
					break;
				}
			case FileServiceRequestType.LoadPageText: {
					fillRequestBodyForLoadObject (result);
					sendRequest (responseReceivedForLoadPageText, result);
					break;
				}
			case FileServiceRequestType.LoadTemplate: {
					fillRequestBodyForLoadObject (result);
					sendRequest (responseReceivedForLoadTemplate, result);
					break;
				}
			case FileServiceRequestType.LoadTemplatePage: {
					fillRequestBodyForLoadObject (result);
					sendRequest (responseReceivedForLoadTemplatePage, result);
					break;
				}
			case FileServiceRequestType.SaveRoutingInformation: {
					fillRequestBodyForSaveObject (result);
					sendRequest (responseReceivedForSaveRoutingInformation, result);
					break;
				}
			case FileServiceRequestType.LoadInvoiceSettings: {
					fillRequestBodyForLoadObject (result);
					sendRequest (responseReceivedForLoadInvoiceSettings, result);
					break;
				}
			case FileServiceRequestType.LoadBatchType: {
					fillRequestBodyForLoadObject (result);
					sendRequest (responseReceivedForLoadBatchType, result);
					break;
				}
			default: {
					Assertions.ArgumentValid (false);
					break;
				}
			}
			} catch (Exception ex) {
				requestFailed (ex);
			}
		}

		/// <summary>
		/// Completes the stream request and writes one string built from seven argument values, in
		/// the order the load format expects.
		/// </summary>
		void
		fillRequestBodyForLoadObject (IAsyncResult result)
		{
			WebRequest request = (WebRequest)result.AsyncState;
			// Disposing the writer and stream flushes and closes the body before sendRequest calls
			// BeginGetResponse.
			using (Stream stream = request.EndGetRequestStream (result)) {
				using (StreamWriter writer = new StreamWriter (stream)) {
					writer.Write (String.Format (RequestStrings.LoadRequestBodyFormat,
						_arguments.SessionId, _arguments.ProjectId, _arguments.BatchId, _arguments.ObjectType,
						_arguments.StreamName, _arguments.ObjectId, _arguments.ObjectVersion));
				}
			}
		}

		/// <summary>
		/// Writes eight form fields in a fixed order (action, session, project, batch, object type,
		/// stream name, object id, version), then the blob header, the XML and the closing
		/// delimiter. All parts share the RequestId boundary.
		/// </summary>
		void
		fillRequestBodyForSaveObject (IAsyncResult result)
		{
			WebRequest request = (WebRequest)result.AsyncState;
			using (Stream stream = request.EndGetRequestStream (result)) {
				using (StreamWriter writer = new StreamWriter (stream)) {
					writer.Write (String.Format (SaveRequestBodyFormat, _arguments.RequestId,
						RequestStrings.Action, RequestStrings.Save));
					writer.Write (String.Format (SaveRequestBodyFormat, _arguments.RequestId,
						RequestStrings.SessionId, _arguments.SessionId));
					writer.Write (String.Format (SaveRequestBodyFormat, _arguments.RequestId,
						RequestStrings.ProjectId, _arguments.ProjectId));
					writer.Write (String.Format (SaveRequestBodyFormat, _arguments.RequestId,
						RequestStrings.BatchId, _arguments.BatchId));
					writer.Write (String.Format (SaveRequestBodyFormat, _arguments.RequestId,
						RequestStrings.ObjectType, _arguments.ObjectType));
					// The stream name is the only field that is base64-converted before it is
					// placed in the body.
					writer.Write (String.Format (SaveRequestBodyFormat, _arguments.RequestId,
						RequestStrings.StreamName, _arguments.StreamName.ConvertToBase64 ()));
					writer.Write (String.Format (SaveRequestBodyFormat, _arguments.RequestId,
						RequestStrings.ObjectId, _arguments.ObjectId));
					writer.Write (String.Format (SaveRequestBodyFormat, _arguments.RequestId,
						RequestStrings.ObjectVersion, _arguments.ObjectVersion));
					writer.Write (String.Format (SaveRequestBlobFormat, _arguments.RequestId));
					// The XML goes through the same StreamWriter, so it shares the writer's
					// encoding and lands between the blob header and the end delimiter.
					_arguments.DocumentXml.Save (writer);
					writer.Write (String.Format (SaveRequestEndFormat, _arguments.RequestId));
				}
			}
		}

		/// <summary>
		/// Called after the body is written, possibly much later than DoRequest. If the app began
		/// closing in the meantime, the request is dropped and no event is raised.
		/// </summary>
		void
		sendRequest (AsyncCallback responseReceived, IAsyncResult result)
		{
			if (App.AppClosing) {
				return;
			}
			WebRequest request = (WebRequest)result.AsyncState;
			try {
				request.BeginGetResponse (responseReceived, request);
			} catch (Exception ex) {
				requestFailed (ex);
			}
		}

		/// <summary>
		/// Maps the request type to its fire method, passing a null payload. For page images and
		/// thumbnails, that fire method also clears App.PageImages.RequestProcessing.
		/// </summary>
		void
		requestFailed (Exception error)
		{
			switch (_arguments.Type) {
			case FileServiceRequestType.LoadDocument: {
					fireDocumentLoaded (null, error);
					break;
				}
			case FileServiceRequestType.SaveDocument: {
					fireDocumentSaved (error);
					break;
				}
			case FileServiceRequestType.SendToRuleCheck: {
					fireDocumentSentToRuleCheck (error);
					break;
				}
			case FileServiceRequestType.ReceiveFromRuleCheck: {
					fireDocumentReceivedFromRuleCheck (null, error);
					break;
				}
			case FileServiceRequestType.SendToAssemblingErrorCheck: {
					fireBatchSentToErrorCheck (error);
					break;
				}
			case FileServiceRequestType.ReceiveFromAssemblingErrorCheck: {
					fireBatchReceivedFromErrorCheck (null, error);
					break;
				}
			case FileServiceRequestType.LoadPageImage: {
					firePageImageLoaded (null, error);
					break;
				}
			case FileServiceRequestType.LoadPageThumbnail: {
					firePageThumbnailLoaded (null, error);
					break;
				}
			case FileServiceRequestType.LoadPageText: {
					firePageTextLoaded (null, error);
					break;
				}
			case FileServiceRequestType.LoadTemplate: {
					fireTemplateLoaded (null, error);
					break;
				}
			case FileServiceRequestType.LoadTemplatePage: {
					fireTemplatePageLoaded (null, error);
					break;
				}
			case FileServiceRequestType.SaveRoutingInformation: {
					fireRoutingInformationSaved (error);
					break;
				}
			case FileServiceRequestType.LoadInvoiceSettings: {
					fireInvoiceSettingsLoaded (null, error);
					break;
				}
			case FileServiceRequestType.LoadBatchType: {
					fireBatchTypeLoaded (null, error);
					break;
				}
			default: {
					Assertions.ArgumentValid (false);
					break;
				}
			}
		}

		/// <summary>
		/// Success means EndGetResponse did not throw and the body parsed as XML. Transport or HTTP
		/// status errors from EndGetResponse, and malformed XML from XDocument.Load, both reach the
		/// catch and are reported as the error.
		/// </summary>
		void
		responseReceivedForLoadDocument (IAsyncResult result)
		{
			try {
				WebRequest request = (WebRequest)result.AsyncState;
				XDocument documentXml = null;
				using (WebResponse response = request.EndGetResponse (result)) {
					using (Stream stream = response.GetResponseStream ()) {
						// The document is parsed completely while the response stream is open;
						// only the parsed XDocument leaves the using blocks.
						documentXml = XDocument.Load (stream);
					}
				}
				fireDocumentLoaded (documentXml, null);
			} catch (Exception e) {
				fireDocumentLoaded (null, e);
			}
		}

		/// <summary>
		/// The null check runs inside the dispatched lambda, so the subscribers present when the
		/// dispatcher runs it are the ones called, not those present when the response arrived.
		/// </summary>
		void
		fireDocumentLoaded (XDocument documentXml, Exception error)
		{
			App.Dispatcher.BeginInvoke (() => {
				if (DocumentLoaded != null) {
					DocumentLoaded (this, new XmlFileLoadedEventArgs (documentXml, error));
				}
			});
		}

		/// <summary>
		/// The response body is ignored. The empty using only disposes the response, and success
		/// just means EndGetResponse returned without throwing.
		/// </summary>
		void
		responseReceivedForSaveDocument (IAsyncResult result)
		{
			try {
				WebRequest request = (WebRequest)result.AsyncState;
				using (WebResponse response = request.EndGetResponse (result)) {
				}
				fireDocumentSaved (null);
			} catch (Exception e) {
				fireDocumentSaved (e);
			}
		}

		void
		fireDocumentSaved (Exception error)
		{
			App.Dispatcher.BeginInvoke (() => {
				if (DocumentSaved != null) {
					DocumentSaved (this, new RequestCompletedEventArgs (error));
				}
			});
		}

		void
		responseReceivedForSendToRuleCheck (IAsyncResult result)
		{
			try {
				WebRequest request = (WebRequest)result.AsyncState;
				using (WebResponse response = request.EndGetResponse (result)) {
				}
				fireDocumentSentToRuleCheck (null);
			} catch (Exception e) {
				fireDocumentSentToRuleCheck (e);
			}
		}

		void
		fireDocumentSentToRuleCheck (Exception error)
		{
			App.Dispatcher.BeginInvoke (() => {
				if (DocumentSentToRuleCheck != null) {
					DocumentSentToRuleCheck (this, new RequestCompletedEventArgs (error));
				}
			});
		}

		void
		responseReceivedForReceiveFromRuleCheck (IAsyncResult result)
		{
			try {
				WebRequest request = (WebRequest)result.AsyncState;
				XDocument documentXml = null;
				using (WebResponse response = request.EndGetResponse (result)) {
					using (Stream stream = response.GetResponseStream ()) {
						documentXml = XDocument.Load (stream);
					}
				}
				fireDocumentReceivedFromRuleCheck (documentXml, null);
			} catch (Exception e) {
				fireDocumentReceivedFromRuleCheck (null, e);
			}
		}

		void
		fireDocumentReceivedFromRuleCheck (XDocument documentXml, Exception error)
		{
			App.Dispatcher.BeginInvoke (() => {
				if (DocumentReceivedFromRuleCheck != null) {
					DocumentReceivedFromRuleCheck (this, new XmlFileLoadedEventArgs (documentXml, error));
				}
			});
		}

		void
		responseReceivedForSendToAssemblingErrorCheck (IAsyncResult result)
		{
			try {
				WebRequest request = (WebRequest)result.AsyncState;
				using (WebResponse response = request.EndGetResponse (result)) {
				}
				fireBatchSentToErrorCheck (null);
			} catch (Exception e) {
				fireBatchSentToErrorCheck (e);
			}
		}

		void
		fireBatchSentToErrorCheck (Exception error)
		{
			App.Dispatcher.BeginInvoke (() => {
				if (BatchSentToErrorCheck != null) {
					BatchSentToErrorCheck (this, new RequestCompletedEventArgs (error));
				}
			});
		}

		void
		responseReceivedForReceiveFromAssemblingErrorCheck (IAsyncResult result)
		{
			try {
				WebRequest request = (WebRequest)result.AsyncState;
				XDocument documentXml = null;
				using (WebResponse response = request.EndGetResponse (result)) {
					using (Stream stream = response.GetResponseStream ()) {
						documentXml = XDocument.Load (stream);
					}
				}
				fireBatchReceivedFromErrorCheck (documentXml, null);
			} catch (Exception e) {
				fireBatchReceivedFromErrorCheck (null, e);
			}
		}

		void
		fireBatchReceivedFromErrorCheck (XDocument batchXml, Exception error)
		{
			App.Dispatcher.BeginInvoke (() => {
				if (BatchReceivedFromErrorCheck != null) {
					BatchReceivedFromErrorCheck (this, new XmlFileLoadedEventArgs (batchXml, error));
				}
			});
		}

		/// <summary>
		/// The PageImage is built from the stream while it is still open, tagged with the object id
		/// and the template, section and page index from the arguments.
		/// </summary>
		void
		responseReceivedForLoadPageImage (IAsyncResult result)
		{
			try {
				WebRequest request = (WebRequest)result.AsyncState;
				PageImage pageImage = null;
				using (WebResponse response = request.EndGetResponse (result)) {
					using (Stream stream = response.GetResponseStream ()) {
						pageImage = new PageImage (_arguments.ObjectId, stream, _arguments.PageTemplateId,
							_arguments.PageSectionId, _arguments.PageIndex);
					}
				}
				// The success path does its own dispatch instead of calling firePageImageLoaded.
				// It clears the processing flag, stores the image with its color flag in
				// App.PageImages, and only then raises PageImageLoaded, so subscribers find the
				// image already cached.
				App.Dispatcher.BeginInvoke (() => {
					App.PageImages.RequestProcessing = false;
					App.PageImages.AddPageImage (pageImage, _arguments.IsColorPageImage);
					if (PageImageLoaded != null) {
						PageImageLoaded (this, new PageImageLoadedEventArgs (pageImage, null,
							_arguments.PageTemplateId, _arguments.PageSectionId, _arguments.PageIndex));
					}
				});
			} catch (Exception e) {
				firePageImageLoaded (null, e);
			}
		}

		/// <summary>
		/// Used for failures, and clears RequestProcessing so the page image cache is not left
		/// marked busy after an error.
		/// </summary>
		void
		firePageImageLoaded (PageImage pageImage, Exception error)
		{
			App.Dispatcher.BeginInvoke (() => {
				App.PageImages.RequestProcessing = false;
				if (PageImageLoaded != null) {
					PageImageLoaded (this, new PageImageLoadedEventArgs (pageImage, error,
						_arguments.PageTemplateId, _arguments.PageSectionId, _arguments.PageIndex));
				}
			});
		}

		/// <summary>
		/// Thumbnails are built with -1 for template, section and index and are not added to
		/// App.PageImages here.
		/// </summary>
		void
		responseReceivedForLoadPageThumbnail (IAsyncResult result)
		{
			try {
				WebRequest request = (WebRequest)result.AsyncState;
				PageImage pageThumbnail = null;
				using (WebResponse response = request.EndGetResponse (result)) {
					using (Stream stream = response.GetResponseStream ()) {
						pageThumbnail = new PageImage (_arguments.ObjectId, stream, -1, -1, -1);
					}
				}
				firePageThumbnailLoaded (pageThumbnail, null);
			} catch (Exception e) {
				firePageThumbnailLoaded (null, e);
			}
		}

		/// <summary>
		/// Clears RequestProcessing on success and on failure alike before raising
		/// PageThumbnailLoaded.
		/// </summary>
		void
		firePageThumbnailLoaded (PageImage pageThumbnail, Exception error)
		{
			App.Dispatcher.BeginInvoke (() => {
				App.PageImages.RequestProcessing = false;
				if (PageThumbnailLoaded != null) {
					PageThumbnailLoaded (this, new PageThumbnailLoadedEventArgs (pageThumbnail, error));
				}
			});
		}

		void
		responseReceivedForLoadPageText (IAsyncResult result)
		{
			try {
				WebRequest request = (WebRequest)result.AsyncState;
				XDocument pageTextXml = null;
				using (WebResponse response = request.EndGetResponse (result)) {
					using (Stream stream = response.GetResponseStream ()) {
						pageTextXml = XDocument.Load (stream);
					}
				}
				firePageTextLoaded (pageTextXml, null);
			} catch (Exception e) {
				firePageTextLoaded (null, e);
			}
		}

		void
		firePageTextLoaded (XDocument pageTextXml, Exception error)
		{
			App.Dispatcher.BeginInvoke (() => {
				if (PageTextLoaded != null) {
					PageTextLoaded (this, new XmlFileLoadedEventArgs (pageTextXml, error));
				}
			});
		}

		void
		responseReceivedForLoadTemplate (IAsyncResult result)
		{
			try {
				WebRequest request = (WebRequest)result.AsyncState;
				XDocument templateXml = null;
				using (WebResponse response = request.EndGetResponse (result)) {
					using (Stream stream = response.GetResponseStream ()) {
						templateXml = XDocument.Load (stream);
					}
				}
				fireTemplateLoaded (templateXml, null);
			} catch (Exception e) {
				fireTemplateLoaded (null, e);
			}
		}

		/// <summary>
		/// Template page images are built with -1 as the object id plus the template, section and
		/// index from the arguments; RequestProcessing is not touched on this path.
		/// </summary>
		void
		responseReceivedForLoadTemplatePage (IAsyncResult result)
		{
			try {
				WebRequest request = (WebRequest)result.AsyncState;
				PageImage templateImage = null;
				using (WebResponse response = request.EndGetResponse (result)) {
					using (Stream stream = response.GetResponseStream ()) {
						templateImage = new PageImage (-1, stream, _arguments.PageTemplateId,
							_arguments.PageSectionId, _arguments.PageIndex);
					}
				}
				// The image is added on the dispatcher, and fireTemplatePageLoaded then queues a
				// second dispatch. The event therefore runs after the add, one dispatcher turn
				// later.
				App.Dispatcher.BeginInvoke (() => {
					App.PageImages.AddTemplateImage (templateImage);
					fireTemplatePageLoaded (templateImage, null);
				});
			} catch (Exception e) {
				fireTemplatePageLoaded (null, e);
			}
		}

		void
		fireTemplateLoaded (XDocument templateXml, Exception error)
		{
			App.Dispatcher.BeginInvoke (() => {
				if (TemplateLoaded != null) {
					TemplateLoaded (this, new XmlFileLoadedEventArgs (templateXml, error));
				}
			});
		}

		void
		fireTemplatePageLoaded (PageImage pageImage, Exception error)
		{
			App.Dispatcher.BeginInvoke (() => {
				if (TemplatePageLoaded != null) {
					TemplatePageLoaded (this, new PageImageLoadedEventArgs (pageImage, error,
						_arguments.PageTemplateId, _arguments.PageSectionId, _arguments.PageIndex));
				}
			});
		}

		/// <summary>
		/// Same load pattern as the other XML handlers; the parsed settings document, or the
		/// exception, goes to InvoiceSettingsLoaded.
		/// </summary>
		void
		responseReceivedForLoadInvoiceSettings (IAsyncResult result)
		{
			try {
				WebRequest request = (WebRequest)result.AsyncState;
				XDocument xml = null;
				using (WebResponse response = request.EndGetResponse (result)) {
					using (Stream stream = response.GetResponseStream ()) {
						xml = XDocument.Load (stream);
					}
				}
				fireInvoiceSettingsLoaded (xml, null);
			} catch (Exception e) {
				fireInvoiceSettingsLoaded (null, e);
			}
		}

		void
		fireInvoiceSettingsLoaded (XDocument xml, Exception error)
		{
			App.Dispatcher.BeginInvoke (() => {
				if (InvoiceSettingsLoaded != null) {
					InvoiceSettingsLoaded (this, new XmlFileLoadedEventArgs (xml, error));
				}
			});
		}

		/// <summary>
		/// Like the document save handler, the body is ignored and only the absence of an exception
		/// counts as success.
		/// </summary>
		void
		responseReceivedForSaveRoutingInformation (IAsyncResult result)
		{
			try {
				WebRequest request = (WebRequest)result.AsyncState;
				using (WebResponse response = request.EndGetResponse (result)) {
				}
				fireRoutingInformationSaved (null);
			} catch (Exception e) {
				fireRoutingInformationSaved (e);
			}
		}

		void
		fireRoutingInformationSaved (Exception error)
		{
			App.Dispatcher.BeginInvoke (() => {
				if (RoutingInformationSaved != null) {
					RoutingInformationSaved (this, new RequestCompletedEventArgs (error));
				}
			});
		}

		/// <summary>
		/// The parsed batch type XML, or the exception from the request or from parsing, is
		/// reported through BatchTypeLoaded.
		/// </summary>
		void
		responseReceivedForLoadBatchType (IAsyncResult result)
		{
			try {
				WebRequest request = (WebRequest)result.AsyncState;
				XDocument batchTypeXml = null;

				using (WebResponse response = request.EndGetResponse (result)) {
					using (Stream stream = response.GetResponseStream ()) {
						batchTypeXml = XDocument.Load (stream);
					}
				}
				fireBatchTypeLoaded (batchTypeXml, null);
			} catch (Exception e) {
				fireBatchTypeLoaded (null, e);
			}
		}

		void
		fireBatchTypeLoaded (XDocument batchTypeXml, Exception error)
		{
			App.Dispatcher.BeginInvoke (() => {
				if (BatchTypeLoaded != null) {
					BatchTypeLoaded (this, new XmlFileLoadedEventArgs (batchTypeXml, error));
				}
			});
		}

		/// <summary>
		/// Set once in the constructor and then read from background callbacks and dispatcher
		/// lambdas alike.
		/// </summary>
		FileServiceRequestArguments _arguments;
		/// <summary>
		/// One-shot guard consumed by DoRequest.
		/// </summary>
		bool _canStartRequest = true;
	}
}
