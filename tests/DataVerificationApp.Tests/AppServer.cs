using System;
using System.ComponentModel;
using System.Linq;
using System.Net.Http;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using Torlatix.WelleLia.WebStations.DataVerification.AppSvrApi;
using Xunit;

// one class at a time: run side by side, the test host under Mono at times crashes or fails every test ("Method has zero rva")
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace DataVerificationApp.Tests
{
    // Drives the station's own SOAP client (AppSvrApi) against the application-server stand-in that ./start.sh
    // serves, one call at a time as AsyncApplicationServerBase does: Basic header on the outgoing message, result
    // from the XxxCompleted event. (AsyncApplicationServer itself can't run here: it reaches App, a WPF class Mono lacks.)
    static class AppServer
    {
        const string Url = "http://127.0.0.1/WelleLia11/Server/WebServices.dll?Handler=Version2";
        // The data verifier of the stand-in's seed: user 3 (role 2 in project 1).
        public const int UserId = 3, ProjectId = 1, DataVerificatorRole = 2;

        public static T Call<T>(Action<WelleLiaWebServiceSoapClient, EventHandler<T>> subscribe, Action<WelleLiaWebServiceSoapClient> start)
            where T : AsyncCompletedEventArgs
        {
            var client = new WelleLiaWebServiceSoapClient(new BasicHttpBinding { MaxReceivedMessageSize = int.MaxValue }, new EndpointAddress(Url));
            T result = null;
            var done = new ManualResetEventSlim();
            subscribe(client, (s, e) => { result = e; done.Set(); });
            using (new OperationContextScope(client.InnerChannel))
            {
                var header = new HttpRequestMessageProperty();
                OperationContext.Current.OutgoingMessageProperties.Add(HttpRequestMessageProperty.Name, header);
                header.Headers[System.Net.HttpRequestHeader.Authorization] = "Basic " + Convert.ToBase64String(Encoding.UTF8.GetBytes("verifier:verifier"));
                start(client);
            }
            Assert.True(done.Wait(30000), "no answer from " + Url);
            if (result.Error != null)
                throw result.Error;
            return result;
        }

        /// <summary>
        /// A batch of one one-page document, sent to processing by the scanning operator (plain SOAP: the station's
        /// client has no scanning operations), so that it waits in the data verification queue. Returns its id.
        /// </summary>
        public static int NewWaitingBatch()
        {
            int sessionId = int.Parse(Scanner("OpenSessionEx", "<roleType>1</roleType><stationType>11</stationType>"));
            int batchId = int.Parse(Scanner("AddNewBatchExt", "<sessionId>" + sessionId + "</sessionId><projectId>1</projectId>" +
                "<batch><Id>0</Id><Name>DV app test</Name><BatchTypeId>1</BatchTypeId><Priority>0</Priority><Description>test</Description><PropertiesCount>0</PropertiesCount></batch><ownerId>0</ownerId>"));
            Scanner("AddNewDocumentEx", "<sessionId>" + sessionId + "</sessionId><batchId>" + batchId + "</batchId><document /><file><Name>page.png</Name>" +
                "<Bytes>iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAAAAAA6fptVAAAACklEQVR4nGNgAAAAAgABSK+kcQAAAABJRU5ErkJggg==</Bytes></file><excludeFromAutomaticAssembling>false</excludeFromAutomaticAssembling>");
            Scanner("ProcessBatch", "<sessionId>" + sessionId + "</sessionId><batchId>" + batchId + "</batchId>");
            Scanner("CloseSession", "<sessionId>" + sessionId + "</sessionId>");
            return batchId;
        }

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
                return Regex.Match(text, "<return>([^<]*)</return>").Groups[1].Value;
            }
        }

        /// <summary>The station's start, as openDataVerificationTaskSequence makes it for a task given by the page.</summary>
        public static int OpenSession()
        {
            int sessionId = Call<OpenSessionExCompletedEventArgs>((c, h) => c.OpenSessionExCompleted += h,
                c => c.OpenSessionExAsync(DataVerificatorRole, 12)).Result;
            Call<AsyncCompletedEventArgs>((c, h) => c.SetSettingValueCompleted += h,
                c => c.SetSettingValueAsync(UserId, ProjectId, 0, "VerificationLastOpenedSessionID", sessionId.ToString()));
            return sessionId;
        }

        /// <summary>The waiting data-verification task of the batch, found in the queue as the page would name it.</summary>
        public static int TaskOf(int sessionId, int batchId)
        {
            TaskListExt tasks = Call<GetAvailableTasksExtCompletedEventArgs>((c, h) => c.GetAvailableTasksExtCompleted += h,
                c => c.GetAvailableTasksExtAsync(sessionId, ProjectId, 400, false)).Result;
            return tasks.Tasks.Where(t => t.BatchId == batchId).Select(t => t.Id).SingleOrDefault();
        }

        public static void CloseSession(int sessionId)
        {
            Call<AsyncCompletedEventArgs>((c, h) => c.CloseSessionCompleted += h, c => c.CloseSessionAsync(sessionId));
        }
    }
}
