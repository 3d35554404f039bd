using System;
using System.ComponentModel;
using System.ServiceModel;
using System.ServiceModel.Channels;
using System.Threading;
using Torlatix.WelleLia.WebStations.GetTask.ApplicationServer;
using Xunit;

// one class at a time: run side by side, the test host under Mono at times fails every test ("Method has zero rva")
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace GetTask.Tests
{
    // Drives the app's own SOAP client against the application-server stand-in that ./start.sh serves, one
    // call at a time as ServerWrapper does: the Basic header on the outgoing message, the result from the
    // XxxCompleted event. (ServerWrapper itself can't run here: it reaches App, a WPF class Mono lacks.)
    static class AppServer
    {
        const string Url = "http://127.0.0.1/WelleLia11/Server/WebServices.dll?Handler=Version2";
        // The front-office operator of the stand-in's seed (user 2, project 1, batch type 1).
        public const int UserId = 2, ProjectId = 1, BatchTypeId = 1, FrontOfficeRole = 13, FrontOfficeStation = 11;

        public static T Call<T>(Action<WelleLiaWebServiceSoapClient, EventHandler<T>> subscribe, Action<WelleLiaWebServiceSoapClient> start)
            where T : AsyncCompletedEventArgs
        {
            return Call("scanner", subscribe, start);
        }

        /// <summary>One call as the given seed user (password = login).</summary>
        public static T Call<T>(string login, Action<WelleLiaWebServiceSoapClient, EventHandler<T>> subscribe, Action<WelleLiaWebServiceSoapClient> start)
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
                header.Headers[System.Net.HttpRequestHeader.Authorization] = "Basic " + Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(login + ":" + login));
                start(client);
            }
            Assert.True(done.Wait(30000), "no answer from " + Url);
            if (result.Error != null)
                throw result.Error;
            return result;
        }

        public static int OpenSession()
        {
            return Call<OpenSessionExCompletedEventArgs>((c, h) => c.OpenSessionExCompleted += h, c => c.OpenSessionExAsync(FrontOfficeRole, FrontOfficeStation)).Result;
        }

        public static void CloseSession(int sessionId)
        {
            Call<AsyncCompletedEventArgs>((c, h) => c.CloseSessionCompleted += h, c => c.CloseSessionAsync(sessionId));
        }

        /// <summary>A new batch of the operator's, as the scan plug-in would upload it.</summary>
        public static int NewBatch(string name, string supplier)
        {
            var batch = new Batch { Name = name, BatchTypeId = BatchTypeId, Priority = 0, Description = "", Properties = new Batch.PropertiesType() };
            batch.Properties.Add(new RegistrationProperty { Name = "Supplier", Value = supplier });
            int sessionId = OpenSession();
            int id = Call<AddNewBatchExtCompletedEventArgs>((c, h) => c.AddNewBatchExtCompleted += h, c => c.AddNewBatchExtAsync(sessionId, ProjectId, batch, UserId)).Result;
            CloseSession(sessionId);
            return id;
        }

        public static detailedBatches DetailedBatches()
        {
            return Call<GetDetailedBatchesCompletedEventArgs>((c, h) => c.GetDetailedBatchesCompleted += h, c => c.GetDetailedBatchesAsync(ProjectId, UserId, true)).Result;
        }

        public static Batch GetBatch(int id)
        {
            return Call<GetBatchCompletedEventArgs>((c, h) => c.GetBatchCompleted += h, c => c.GetBatchAsync(id)).Result;
        }
    }
}
