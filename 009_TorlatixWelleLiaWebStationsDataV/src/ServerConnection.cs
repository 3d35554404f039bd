/*
 * Sends POST requests to the task's file service and hands the results back on the UI thread.
 * PostRequestBase.DoRequest attaches credentials and starts an asynchronous chain.
 * getRequestStream writes the body through the subclass and then requests the response, which the
 * subclass reads in getResponse. LoadXmlRequest posts a form-encoded load of the task's
 * verification stream and raises XmlLoaded with the parsed document, while its failures switch the
 * application to the InvalidXml stage. The callbacks run off the UI thread, so results and errors
 * go through App.CurrentDispatcher.
 */
using System;
using System.IO;
using System.Net;
using System.Text;
using System.Xml.Linq;
using System.Windows.Threading;

namespace Torlatix.WelleLia.WebStations.DataVerification
{
    public class XmlLoadedEventArgs : EventArgs
    {
        private XDocument _document;

        public XmlLoadedEventArgs(XDocument document)
        {
            _document = document;
        }

        public XDocument Document
        {
            get { return _document; }
        }
    }

    /// <summary>
    /// Asserts a non-null page image, while XmlLoadedEventArgs accepts any document.
    /// </summary>
    public class LoadPageImageEventArgs : EventArgs
    {
        private PageImage _pageImage;

        public LoadPageImageEventArgs(PageImage pageImage)
        {
            Assertions.ArgumentNotNull(pageImage != null);
            _pageImage = pageImage;
        }

        public PageImage PageImage
        {
            get { return _pageImage; }
        }
    }

    public class PageImageLoadingException : Exception
    {
        public PageImageLoadingException() : base() { }

        public PageImageLoadingException(string message) : base(message) { }

        public PageImageLoadingException(string message, Exception innerException)
            : base(message, innerException) { }
    }

    public abstract class PostRequestBase
    {
        /// <summary>
        /// objectType and version values for createLoadRequestString. LoadXmlRequest uses
        /// TaskObjectType with FirstVersion.
        /// </summary>
        protected const string TaskObjectType = "8";
        protected const string PageImageObjectType = "1";

        protected const string FirstVersion = "1";

        /// <summary>
        /// The cookie named by TicketCookieName is read only when UseClientHttp is set, and it is
        /// sent only when its value is non-empty, scoped to the service's scheme and host.
        /// Otherwise a non-empty password adds Basic authentication, the Base64 of UTF-8
        /// "login:password". With neither, the request carries no credentials.
        /// </summary>
        public void DoRequest()
        {
            WebRequest webRequest = WebRequest.Create(App.CurrentTask.TaskInformation.FileServiceUri);
            webRequest.Method = "POST";
            string ticket = App.CurrentTask.TaskInformation.UseClientHttp ? App.GetCookieValue(App.TicketCookieName, "") : "";
            if (!string.IsNullOrEmpty(ticket))
            {
                HttpWebRequest httpRequest = (HttpWebRequest)webRequest;
                httpRequest.CookieContainer = new CookieContainer();
                httpRequest.CookieContainer.SetCookies(
                    new Uri(App.CurrentTask.TaskInformation.FileServiceUri.Scheme + Uri.SchemeDelimiter + App.CurrentTask.TaskInformation.FileServiceUri.Host),
                    App.TicketCookieName + "=" + ticket);
            }
            else if (App.CurrentTask.TaskInformation.UserPassword.Length > 0)
            {
                byte[] passwordBytes = UTF8Encoding.UTF8.GetBytes(App.CurrentTask.TaskInformation.UserLogin + ":" + App.CurrentTask.TaskInformation.UserPassword);
                string base64Password = System.Convert.ToBase64String(passwordBytes);
                webRequest.Headers["Authorization"] = "Basic " + base64Password;
            }
            webRequest.ContentType = getRequestContentType();
            // The request object is passed as the async state, and both callbacks cast it back
            // from AsyncState.
            webRequest.BeginGetRequestStream(getRequestStream, webRequest);
        }

        protected abstract string getRequestContentType();
        protected abstract void writeToRequestStream(StreamWriter writer);

        protected abstract void getResponse(IAsyncResult result);

        /// <summary>
        /// Builds the form body. Session, project and batch ids come from the current task, and the
        /// other values come from the caller.
        /// </summary>
        protected string createLoadRequestString(string objectType, string objectId, string objectVersion, string streamName)
        {
            return string.Format("Action=Load&sessionId={0}&objectType={1}&projectId={2}&batchId={3}&objectId={4}&version={5}&streamName={6}",
                   App.CurrentTask.TaskInformation.SessionId, objectType, App.CurrentTask.TaskInformation.ProjectId,
                   App.CurrentTask.TaskInformation.BatchId, objectId, objectVersion, streamName);
        }

        private void getRequestStream(IAsyncResult result)
        {
            try
            {
                WebRequest webRequest = (WebRequest)result.AsyncState;
                // The writer and the stream are disposed before BeginGetResponse, so the whole
                // body has been written when the response is requested.
                using (var requestStream = webRequest.EndGetRequestStream(result))
                {
                    using (var writer = new StreamWriter(requestStream))
                    {
                        writeToRequestStream(writer);
                    }
                }
                webRequest.BeginGetResponse(getResponse, webRequest);
            }
            catch (Exception exc) when (this is LoadXmlRequest)
            {
                // Reported as a failed task XML response is; a save or page image request that fails
                // here is not turned into an invalid task.
                App.CurrentDispatcher.BeginInvoke(() =>
                {
                    App.SetInvalidXmlError(exc);
                    App.ChangeVerificationStage(VerificationStage.InvalidXml);
                });
            }
        }
    }

    /// <summary>
    /// Subscribers to XmlLoaded receive the loaded document on the UI thread.
    /// </summary>
    public class LoadXmlRequest : PostRequestBase
    {
        protected const string LoadXmlStream = "Verification";
        protected const string LoadXmlStreamAsBase64 = "VgBlAHIAaQBmAGkAYwBhAHQAaQBvAG4A";

        public event EventHandler<XmlLoadedEventArgs> XmlLoaded;

        protected override string getRequestContentType()
        {
            return "application/x-www-form-urlencoded";
        }

        protected override void writeToRequestStream(StreamWriter writer)
        {
            writer.Write(createLoadRequestString(TaskObjectType, App.CurrentTask.TaskInformation.TaskId.ToString(), FirstVersion, LoadXmlStream));
        }

        /// <summary>
        /// An empty response body yields an empty XDocument rather than an error, so XmlLoaded
        /// handlers may receive a document with no root. Any exception from the response or from
        /// parsing is passed to App.SetInvalidXmlError and switches the stage to InvalidXml.
        /// </summary>
        protected override void getResponse(IAsyncResult result)
        {
            try
            {
                XDocument doc = null;
                WebRequest webRequest = (WebRequest)result.AsyncState;
                using (var response = webRequest.EndGetResponse(result))
                {
                    using (var responseStream = response.GetResponseStream())
                    {
                        if (responseStream.Length > 0)
                            doc = XDocument.Load(responseStream);
                        else
                            doc = new XDocument();
                    }
                }

                // Processing the response on the UI thread
                App.CurrentDispatcher.BeginInvoke(() =>
                {
                    // The null check runs inside the dispatched call, so it sees the handlers
                    // attached when the call runs.
                    if (XmlLoaded != null)
                        XmlLoaded(this, new XmlLoadedEventArgs(doc));
                });
            }
            catch (Exception exc)
            {
                App.CurrentDispatcher.BeginInvoke(() =>
                {
                    App.SetInvalidXmlError(exc);
                    App.ChangeVerificationStage(VerificationStage.InvalidXml);
                });
            }
        }
    }
}
