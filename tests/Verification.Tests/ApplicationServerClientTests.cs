using System;
using System.Net;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Text;
using System.Threading;
using Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi;
using Xunit;

namespace Verification.Tests
{
    // Opening a task begins with a session and a station ticket, through the station's own proxy and the
    // application-server stand-in that test.sh starts (credentials sent as AsyncApplicationServerBase sends them).
    public class ApplicationServerClientTests
    {
        const string Url = "http://127.0.0.1/WelleLia11/Server/WebServices.dll?Handler=Version2";

        static T Call<T>(Action<WelleLiaWebServiceSoapClient> subscribe, Action<WelleLiaWebServiceSoapClient> start, Func<T> result, ManualResetEvent done)
        {
            var client = new WelleLiaWebServiceSoapClient(new BasicHttpBinding(), new EndpointAddress(Url));
            subscribe(client);
            using (new OperationContextScope(client.InnerChannel))
            {
                var property = new HttpRequestMessageProperty();
                property.Headers[HttpRequestHeader.Authorization] = "Basic " + Convert.ToBase64String(Encoding.UTF8.GetBytes("verifier:verifier"));
                OperationContext.Current.OutgoingMessageProperties.Add(HttpRequestMessageProperty.Name, property);
                start(client);
            }
            Assert.True(done.WaitOne(TimeSpan.FromSeconds(60)), "no answer from the application server");
            return result();
        }

        [Fact]
        public void SessionOpensAndTheLicenceTicketIsRefused()
        {
            var done = new ManualResetEvent(false);
            OpenSessionExCompletedEventArgs opened = null;
            Call(c => c.OpenSessionExCompleted += (s, e) => { opened = e; done.Set(); }, c => c.OpenSessionExAsync(3, 12), () => 0, done);
            Assert.Null(opened.Error);
            Assert.True(opened.Result > 0);

            done.Reset();
            GetNewTicketCompletedEventArgs ticket = null;
            Call(c => c.GetNewTicketCompleted += (s, e) => { ticket = e; done.Set(); }, c => c.GetNewTicketAsync(opened.Result, 12), () => 0, done);
            Assert.Null(ticket.Error);
            Assert.False(ticket.Result);

            done.Reset();
            GetProcessingStagesExtCompletedEventArgs stages = null;
            Call(c => c.GetProcessingStagesExtCompleted += (s, e) => { stages = e; done.Set(); }, c => c.GetProcessingStagesExtAsync(1, -1, -1, string.Empty), () => 0, done);
            Assert.Null(stages.Error);
            Assert.Contains(stages.Result, stage => stage.ExternalId == 500); // the verification queue of the seeded project
        }
    }
}
