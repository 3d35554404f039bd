/*
 * Drives the running console as a browser would, through Site, and first makes server-side work
 * through Stations when a page needs data. Most tests log on as Administrator and choose project 1
 * by posting back the project list, because the pages show project data only once a project is
 * chosen. Batch and filter names carry six characters of a new GUID, so runs against the same
 * database do not find each other's rows.
 */
using System.Net;
using Xunit;

namespace Administration.Tests
{
    /// <summary>The console's jobs, as a user does them in the running site.</summary>
    public class JobTests
    {
        [Fact]
        public void AdministratorIsTakenFromTheDefaultPageToTheSummary()
        {
            using (var site = new Site("Administrator", "admin"))
            {
                // Site.Get follows the redirect, so Url ends up as the summary page rather than
                // the page that was asked for.
                site.Get("DefaultPage.aspx");
                Assert.Equal(HttpStatusCode.OK, site.Status);
                Assert.EndsWith("Summary.aspx", site.Url);
                // the dashboard shows once a project is chosen
                site.PostBack("projectsList", "projectsList", "1");
                Assert.Equal(HttpStatusCode.OK, site.Status);
                Assert.Contains("Productivity", site.Text);
                // no licence is held: the licence box says so
                Assert.Contains("Inaccessible data", site.Text);
            }
        }

        [Fact]
        public void BareAddressOpensTheConsole()
        {
            using (var site = new Site("Administrator", "admin"))
            {
                // An empty page name asks for Site.Root itself.
                site.Get("");
                Assert.Equal(HttpStatusCode.OK, site.Status);
                Assert.EndsWith("Summary.aspx", site.Url);
            }
        }

        [Fact]
        public void EveryBatchesHeaderSorts()
        {
            string tag = System.Guid.NewGuid().ToString("N").Substring(0, 6);
            // The two batches differ in type, so the sort by batch type puts them in a known
            // order.
            Stations.NewBatch("Sort A " + tag, 1); // Supplier invoices
            Stations.NewBatch("Sort B " + tag, 2); // Contracts
            using (var site = new Site("Administrator", "admin"))
            {
                site.Get("Summary.aspx").PostBack("projectsList", "projectsList", "1");
                site.Get("MonitoringBatches.aspx");
                // The grid's full post-back name is read from an HTML-encoded __doPostBack call
                // ending in batchesView, because the sort argument must be posted with that
                // target.
                string grid = System.Text.RegularExpressions.Regex.Match(site.Html, "__doPostBack\\(&#39;([^&]*batchesView)&#39;").Groups[1].Value;
                foreach (string header in new[] { "vBatches.Id", "vBatches.Name", "vBatches.CreationDate", "vBatches.Priority", "ProcessingStage.Type", "BatchType.Name" })
                {
                    // The last header in the list is BatchType.Name, so the order checked after
                    // the loop is the one from the batch-type sort.
                    site.PostBack(grid, "__EVENTARGUMENT", "Sort$" + header);
                    Assert.Contains("Sort A " + tag, site.Text);
                }
                // by batch type: Contracts before Supplier invoices
                Assert.True(site.Text.IndexOf("Sort B " + tag) < site.Text.IndexOf("Sort A " + tag));
                // the sort is kept for the next visit
                site.Get("MonitoringBatches.aspx");
                Assert.True(site.Text.IndexOf("Sort B " + tag) < site.Text.IndexOf("Sort A " + tag));
                // Sorting by name then reverses the order, because "Sort A" comes before "Sort B".
                site.PostBack(grid, "__EVENTARGUMENT", "Sort$vBatches.Name");
                Assert.True(site.Text.IndexOf("Sort A " + tag) < site.Text.IndexOf("Sort B " + tag));
            }
        }

        [Fact]
        public void CaptureStationWorkIsShownUnderTheConsolesNames()
        {
            string name = "Names " + System.Guid.NewGuid().ToString("N").Substring(0, 6);
            Stations.NewBatch(name, 1);
            // The session stays open while the pages are read, so that Sessions.aspx lists the
            // scanner. It is closed in finally even when an assertion fails.
            string session = Stations.OpenSession();
            try
            {
                using (var site = new Site("Administrator", "admin"))
                {
                    site.Get("Summary.aspx").PostBack("projectsList", "projectsList", "1");
                    site.Get("EventLog.aspx");
                    // The expected strings rely on Site.Text putting one space between cell texts.
                    Assert.Contains("Batch is processing Task created at stage Data Verification scanner", site.Text);
                    // a waiting task of Normal priority
                    site.Get("Tasks.aspx");
                    Assert.Contains("Average " + name + " 1(1) Data Verification Waiting", site.Text);
                    site.Get("Sessions.aspx");
                    Assert.Contains("scanner Batch Creation Front Office Operator", site.Text);
                }
            }
            finally
            {
                Stations.CloseSession(session);
            }
        }

        [Fact]
        public void SavedTaskFilterIsCreatedAppliedAndDeleted()
        {
            string name = "Urgent " + System.Guid.NewGuid().ToString("N").Substring(0, 6);
            using (var site = new Site("Administrator", "admin"))
            {
                site.Get("Summary.aspx").PostBack("projectsList", "projectsList", "1");
                site.Get("Tasks.aspx").PostBack("btnNew");
                Assert.Contains("New Filter Creation", site.Text);
                // Saving should send the browser back to the task list, where the new filter's
                // name appears.
                site.PostBack("btnSave", "txtFilterName", name);
                Assert.EndsWith("Tasks.aspx", site.Url);
                Assert.Contains(name, site.Text);
                site.PostBack("btnDelete");
                Assert.DoesNotContain(name, site.Text);
            }
        }

        [Fact]
        public void UserWithoutMonitoringPermissionIsDenied()
        {
            using (var site = new Site("scanner", "scanner"))
            {
                // These are the same scanner credentials that Stations uses; the page answers but
                // shows no dashboard.
                site.Get("Summary.aspx");
                Assert.Contains("no permission", site.Text);
                Assert.DoesNotContain("Productivity", site.Text);
            }
        }

        [Fact]
        public void WrongPasswordIsRefused()
        {
            using (var site = new Site("Administrator", "wrong"))
            {
                site.Get("Summary.aspx");
                // A 401 ends Get's loop at once, so the refusal is the status of the first answer.
                Assert.Equal(HttpStatusCode.Unauthorized, site.Status);
            }
        }
    }
}
