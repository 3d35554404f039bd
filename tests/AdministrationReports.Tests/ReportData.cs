using System;
using Xunit;

namespace AdministrationReports.Tests
{
    /// <summary>
    /// The work that the reports count, made once through the stations: two scanned batches with their
    /// Supplier property, a data-verification task closed by the verifier and one sent to the exceptions stage.
    /// </summary>
    public sealed class ReportData
    {
        public const string Collection = "report data";

        public ReportData()
        {
            string tag = (DateTime.Now.Ticks % 1000000).ToString();
            BatchA = "Report batch A" + tag;
            BatchB = "Report batch B" + tag;
            SupplierA = "Acme" + tag;
            SupplierB = "Globex" + tag;
            Stations.NewBatch(BatchA, 2, SupplierA);
            Stations.NewBatch(BatchB, 1, SupplierB);
            Stations.VerifyNextTask();
            Stations.NewBatch("Report batch C" + tag, 1, "Initech" + tag);
            Stations.VerifyNextTask(1000);
        }

        public string BatchA { get; private set; }
        public string BatchB { get; private set; }
        public string SupplierA { get; private set; }
        public string SupplierB { get; private set; }
    }
}

namespace AdministrationReports.Tests
{
    /// <summary>The report tests share one set of data (made once, before the first of them).</summary>
    [CollectionDefinition(ReportData.Collection)]
    public class ReportDataCollection : ICollectionFixture<ReportData>
    {
    }
}
