/*
 * Runs the verification station's generated SOAP client against a running application server to
 * open sessions, get tickets, list stages and create and take tasks. Call wraps each asynchronous
 * operation with a Completed handler, Basic credentials on the outgoing HTTP request, and a wait
 * on a shared event. Scanning-side setup such as sessions, batches and documents goes through
 * Scanner, which posts hand-built SOAP envelopes. Sessions and documents must exist before the
 * task operations that use their ids.
 */
using System;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;
using Xunit;

namespace Verification.Tests
{
    // Opening a task begins with a session and a station ticket, through the station's own proxy and the
    // application-server stand-in that test.sh starts (credentials sent as AsyncApplicationServerBase sends them).
    public class ApplicationServerClientTests
    {
        /// <summary>
        /// The same endpoint serves both the generated client and the hand-built Scanner requests.
        /// </summary>
        const string Url = "http://127.0.0.1/WelleLia11/Server/WebServices.dll?Handler=Version2";

        /// <summary>
        /// The handler is attached before the call starts so a fast completion is not missed. The
        /// result delegate runs only after the wait, and callers here return 0 and read their
        /// captured event args instead.
        /// </summary>
        static T Call<T>(Action<WelleLiaWebServiceSoapClient> subscribe, Action<WelleLiaWebServiceSoapClient> start, Func<T> result, ManualResetEvent done)
        {
            var client = new WelleLiaWebServiceSoapClient(new BasicHttpBinding(), new EndpointAddress(Url));
            subscribe(client);
            // The HTTP header property added inside this scope applies to the call started in it,
            // so start must run inside the using block.
            using (new OperationContextScope(client.InnerChannel))
            {
                var property = new HttpRequestMessageProperty();
                property.Headers[HttpRequestHeader.Authorization] = "Basic " + Convert.ToBase64String(Encoding.UTF8.GetBytes("verifier:verifier"));
                OperationContext.Current.OutgoingMessageProperties.Add(HttpRequestMessageProperty.Name, property);
                start(client);
            }
            // WaitOne returns false after 60 seconds without a completion, which fails the test
            // with this message.
            Assert.True(done.WaitOne(TimeSpan.FromSeconds(60)), "no answer from the application server");
            return result();
        }

        [Fact]
        public void SessionOpensAndTheLicenceTicketIsRefused()
        {
            // Created unset. The event stays set after a completion, so it is Reset before each
            // later Call. Otherwise the next WaitOne would return at once and the test would read
            // args that are still null.
            var done = new ManualResetEvent(false);
            OpenSessionExCompletedEventArgs opened = null;
            Call(c => c.OpenSessionExCompleted += (s, e) => { opened = e; done.Set(); }, c => c.OpenSessionExAsync(3, 12), () => 0, done);
            Assert.Null(opened.Error);
            // A positive result is the new session id, which the ticket request then uses.
            Assert.True(opened.Result > 0);

            done.Reset();
            GetNewTicketCompletedEventArgs ticket = null;
            Call(c => c.GetNewTicketCompleted += (s, e) => { ticket = e; done.Set(); }, c => c.GetNewTicketAsync(opened.Result, 12), () => 0, done);
            Assert.Null(ticket.Error);
            // The call itself succeeds, and false is the refusal.
            Assert.False(ticket.Result);

            done.Reset();
            GetProcessingStagesExtCompletedEventArgs stages = null;
            Call(c => c.GetProcessingStagesExtCompleted += (s, e) => { stages = e; done.Set(); }, c => c.GetProcessingStagesExtAsync(1, -1, -1, string.Empty), () => 0, done);
            Assert.Null(stages.Error);
            Assert.Contains(stages.Result, stage => stage.ExternalId == 500); // the verification queue of the seeded project
        }

        [Fact]
        public void TheQueueBranchTakesATaskOfTheChosenQueue()
        {
            // a document sent to the verification queue (stage 7 of the seed) by the scanning operator
            int scanner = int.Parse(Scanner("OpenSessionEx", "<roleType>1</roleType><stationType>11</stationType>"));
            // Queues a task of one new document at the stage with external id 500. The test then
            // asks for a task from stage 7 and expects a non-zero result.
            Scanner("CreateTask", "<sessionId>" + scanner + "</sessionId><stageExternalId>500</stageExternalId><priority>0</priority><comment /><userId>0</userId>" +
                "<docIds><DocId>" + NewDocument(scanner) + "</DocId></docIds><setAsCurrentTask>false</setAsCurrentTask>");

            int session = OpenSession();
            var done = new ManualResetEvent(false);
            GetTaskByStageIdExtCompletedEventArgs taken = null;
            Call(c => c.GetTaskByStageIdExtCompleted += (s, e) => { taken = e; done.Set(); },
                c => c.GetTaskByStageIdExtAsync(session, 1, new stageIds { 7 }, true, false), () => 0, done);
            Assert.Null(taken.Error);
            Assert.NotEqual(0, taken.Result);
        }

        [Fact]
        public void SendingDocumentsToAStageMakesATaskOfThem()
        {
            int scanner = int.Parse(Scanner("OpenSessionEx", "<roleType>1</roleType><stationType>11</stationType>"));
            // Two separate documents, each in its own new batch.
            var sent = new docIds { NewDocument(scanner), NewDocument(scanner) };

            int session = OpenSession();
            var done = new ManualResetEvent(false);
            CreateTaskCompletedEventArgs created = null;
            Call(c => c.CreateTaskCompleted += (s, e) => { created = e; done.Set(); },
                c => c.CreateTaskAsync(session, 500, 0, "to verification", 0, sent, false), () => 0, done);
            Assert.Null(created.Error);

            done.Reset();
            GetTaskDocumentsCompletedEventArgs documents = null;
            // The result of CreateTask is the task id whose documents are listed.
            Call(c => c.GetTaskDocumentsCompleted += (s, e) => { documents = e; done.Set(); }, c => c.GetTaskDocumentsAsync(created.Result), () => 0, done);
            Assert.Null(documents.Error);
            // Both sides are sorted, so the check ignores the order in which the server returns
            // the documents.
            Assert.Equal(sent.OrderBy(id => id), documents.Result.Documents.Select(d => d.DocumentId).OrderBy(id => id));
        }

        /// <summary>
        /// Opens a session for the station with the same arguments as the first test and returns
        /// its id. It reads Result without checking Error first.
        /// </summary>
        static int OpenSession()
        {
            var done = new ManualResetEvent(false);
            OpenSessionExCompletedEventArgs opened = null;
            Call(c => c.OpenSessionExCompleted += (s, e) => { opened = e; done.Set(); }, c => c.OpenSessionExAsync(3, 12), () => 0, done);
            return opened.Result;
        }

        /// <summary>A one-page document of a new batch that the scanning operator sends to processing (plain SOAP:
        /// the station's client has no scanning operations); it waits in the data verification queue.</summary>
        static int NewDocument(int scanner)
        {
            // Id 0 in the batch element asks for a new batch. The return value is the id the
            // server gave it.
            int batchId = int.Parse(Scanner("AddNewBatchExt", "<sessionId>" + scanner + "</sessionId><projectId>1</projectId>" +
                "<batch><Id>0</Id><Name>Verification app test</Name><BatchTypeId>1</BatchTypeId><Priority>0</Priority><Description>test</Description><PropertiesCount>0</PropertiesCount></batch><ownerId>0</ownerId>"));
            // The page's image bytes are sent inline, base64 encoded in the Bytes element.
            int documentId = int.Parse(Scanner("AddNewDocumentEx", "<sessionId>" + scanner + "</sessionId><batchId>" + batchId + "</batchId><document /><file><Name>page.png</Name>" +
                "<Bytes>iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAAAAAA6fptVAAAACklEQVR4nGNgAAAAAgABSK+kcQAAAABJRU5ErkJggg==</Bytes></file><excludeFromAutomaticAssembling>false</excludeFromAutomaticAssembling>"));
            // ProcessBatch sends the batch on. The document id from the previous step is what
            // callers use.
            Scanner("ProcessBatch", "<sessionId>" + scanner + "</sessionId><batchId>" + batchId + "</batchId>");
            return documentId;
        }

        /// <summary>
        /// Builds a SOAP 1.1 envelope around op and posts it with the scanner account's Basic
        /// credentials, blocking on the result. The parameters text is inserted without escaping,
        /// so callers must pass well-formed XML.
        /// </summary>
        static string Scanner(string op, string parameters)
        {
            using (var http = new HttpClient())
            {
                var request = new HttpRequestMessage(HttpMethod.Post, Url);
                request.Headers.Add("SOAPAction", "\"#" + op + "\"");
                request.Headers.Authorization = new System.Net.Http.Headers.AuthenticationHeaderValue("Basic", Convert.ToBase64String(Encoding.UTF8.GetBytes("scanner:scanner")));
                request.Content = new StringContent("<s:Envelope xmlns:s=\"http://schemas.xmlsoap.org/soap/envelope/\"><s:Body><" + op +
                    " xmlns=\"urn:http://www.torlatix.com/WelleLia\">" + parameters + "</" + op + "></s:Body></s:Envelope>", Encoding.UTF8, "text/xml");
                HttpResponseMessage response = http.SendAsync(request).Result;
                string text = response.Content.ReadAsStringAsync().Result;
                Assert.True(response.IsSuccessStatusCode, op + ": " + text);
                // Takes the text of the first return element. With no match the value is an empty
                // string, and a caller's int.Parse then throws.
                return Regex.Match(text, "<return>([^<]*)</return>").Groups[1].Value;
            }
        }
    }
}
