/*
 * Uploads an XDocument to the server as a multipart/form-data POST, using the tick count taken at
 * construction as the boundary. writeToRequestStream writes form fields taken from the current
 * task's information, then the XML as a file part, then the closing boundary. getResponse ends the
 * call and closes any response it got. It then reports the outcome through ConnectionLost or
 * XmlSaved.
 */
namespace Torlatix.WelleLia.WebStations.DataVerification
{
    using System;
    using System.IO;
    using System.Net;
    using System.Xml.Linq;

    /// <summary>
    /// Saves Xml file which represents the data of a workset to a server.
    /// </summary>
    public class SaveXmlRequest : PostRequestBase
    {
        protected const string SaveXmlStream = "Verification";

        /// <summary>
        /// Sent as the streamName form field exactly as written here.
        /// </summary>
        protected const string SaveXmlStreamAsBase64 = "VgBlAHIAaQBmAGkAYwBhAHQAaQBvAG4A";

        private XDocument _doc;
        /// <summary>
        /// Serves as the multipart boundary both in the content type and in every part, so both
        /// places must read this one field.
        /// </summary>
        private long _tickCount;

        /// <summary>
        /// Initializes a new instance of the SaveXmlRequest class with required parameters.
        /// </summary>
        /// <param name="doc">An XDocument representation of an Xml which should be saved to a server.</param>
        public SaveXmlRequest(XDocument doc)
        {
            Assertions.ArgumentNotNull(doc != null);

            _doc = doc;
            _tickCount = DateTime.Now.Ticks;
        }

        /// <summary>
        /// Xml file is saved.
        /// </summary>
        public event EventHandler XmlSaved;

        /// <summary>
        /// Connection with server is lost.
        /// </summary>
        public event EventHandler ConnectionLost;

        protected override string getRequestContentType()
        {
            // For ticks 12345 the header reads "multipart/form-data, boundary=12345" and each body
            // part opens with the line "--12345".
            return String.Format("multipart/form-data, boundary={0}", _tickCount);
        }

        protected override void writeToRequestStream(StreamWriter writer)
        {
            // Every part starts with CRLF, "--" and the boundary, then a content-disposition line
            // naming the field, a blank line and the value; here the value is the literal Save.
            String request =
                String.Format("\r\n--{0}\r\n" +
                              "content-disposition: form-data; name=\"Action\"\r\n\r\nSave",
                              _tickCount);
            request += String.Format("\r\n--{0}\r\n" +
                                     "content-disposition: form-data; name=\"objectType\"\r\n\r\n{1}",
                                     _tickCount,
                                     "8");
            request += String.Format("\r\n--{0}\r\n" +
                                     "content-disposition: form-data; name=\"sessionId\"\r\n\r\n{1}",
                                     _tickCount,
                                     App.CurrentTask.TaskInformation.SessionId);
            request += String.Format("\r\n--{0}\r\n" +
                                     "content-disposition: form-data; name=\"projectId\"\r\n\r\n{1}",
                                     _tickCount,
                                     App.CurrentTask.TaskInformation.ProjectId);
            request += String.Format("\r\n--{0}\r\n" +
                                     "content-disposition: form-data; name=\"batchId\"\r\n\r\n{1}",
                                     _tickCount,
                                     App.CurrentTask.TaskInformation.BatchId);
            // The objectId field carries the task identifier.
            request += String.Format("\r\n--{0}\r\n" +
                                     "content-disposition: form-data; name=\"objectId\"\r\n\r\n{1}",
                                     _tickCount,
                                     App.CurrentTask.TaskInformation.TaskId);
            request += String.Format("\r\n--{0}\r\n" +
                                     "content-disposition: form-data; name=\"version\"\r\n\r\n{1}",
                                     _tickCount,
                                     "1");
            request += String.Format("\r\n--{0}\r\n" +
                                     "content-disposition: form-data; name=\"streamName\"\r\n\r\n{1}",
                                     _tickCount,
                                     SaveXmlStreamAsBase64);

            // The blob part's headers end with a blank line, so the XML saved next becomes its
            // body, followed by the boundary with a trailing "--" that ends the form.
            request += String.Format("\r\n--{0}\r\ncontent-disposition: " +
                                     "form-data; name=\"blob\";filename=\"data.txt\"\r\n" +
                                     "Content-Type: application/octet-stream\r\nContent-Transfer-Encoding: binary\r\n\r\n",
                                     _tickCount);

            writer.Write(request);
            _doc.Save(writer);
            writer.Write(string.Format("\r\n--{0}--\r\n", _tickCount));
        }

        protected override void getResponse(IAsyncResult result)
        {
            WebRequest request = (WebRequest)result.AsyncState;
            WebResponse response = null;
            // Only a WebException is turned into ConnectionLost, posted to the dispatcher; other
            // exceptions from EndGetResponse leave this method.
            try
            {
                response = request.EndGetResponse(result);
            }
            catch (WebException)
            {
                App.CurrentDispatcher.BeginInvoke(
                    () =>
                    {
                        if (ConnectionLost != null)
                        {
                            ConnectionLost(this, EventArgs.Empty);
                        }
                    });

                return;
            }
            finally
            {
                // On success this closes the response; after a WebException it is still null
                // because the assignment never completed.
                if (response != null)
                {
                    response.Close();
                }
            }

            // XmlSaved is raised on the thread running this callback, not through the dispatcher,
            // after the response is closed.
            if (XmlSaved != null)
            {
                XmlSaved(this, EventArgs.Empty);
            }
        }
    }
}
