/*
 * Drives the administration console's report pages through a Browser, as a user would: each test
 * loads a report's parameter page, posts it, follows the report window it opens, and checks the
 * rendered text or HTML. Several tests run a report twice. The first run uses the default period,
 * where the shared ReportData fixture's batches and tasks appear. The second comes after
 * PreviousMonth selects a period with no rows, where the page must show the NoData message. The
 * class belongs to the ReportData collection, so its assertions rest on the names and records that
 * fixture supplies.
 */
using System.Collections.Generic;
using Xunit;

namespace AdministrationReports.Tests
{
    /// <summary>The console's report jobs as a user runs them, once with the stations' data and once over a period that holds nothing.</summary>
    [Collection(ReportData.Collection)]
    public class ReportJobTests
    {
        /// <summary>
        /// The text the report window shows when the chosen period has no rows. Empty runs assert
        /// that it is present, and full runs assert that it is absent.
        /// </summary>
        private const string NoData = "No data for the chosen period.";
        /// <summary>
        /// The collection fixture, which xUnit passes to the constructor. It provides the seeded
        /// supplier and batch names (SupplierA, BatchA, BatchB) that the assertions look for.
        /// </summary>
        private readonly ReportData _data;

        public ReportJobTests(ReportData data)
        {
            _data = data;
        }

        /// <summary>
        /// Turns alternating name and value arguments into form fields, so Values("a", "1", "b",
        /// "2") gives {a=1, b=2}. The arguments must come in pairs. If a name repeats, its later
        /// value replaces the earlier one.
        /// </summary>
        private static Dictionary<string, string> Values(params string[] nameValues)
        {
            var d = new Dictionary<string, string>();
            // Steps by two so that each name at i takes the value at i + 1.
            for (int i = 0; i < nameValues.Length; i += 2)
                d[nameValues[i]] = nameValues[i + 1];
            return d;
        }

        /// <summary>The parameter page of a report with the previous month chosen (the date selector posts back on its own).</summary>
        private static Browser PreviousMonth(Browser b, string page)
        {
            b.Get(page);
            // Posting with target names the date selector as the control that raised the postback.
            // The returned Browser holds the reloaded parameter page, so callers chain the Show
            // Report post straight onto it.
            return b.Post(Values("ddlIntervalType", "4"), target: "DateIntervalSelector$ddlIntervalType");
        }

        [Fact]
        public void OperatorsReportCountsTheClosedTasksOfEachOperatorWithTheirDays()
        {
            using (var b = new Browser())
            {
                // chkDetails asks for the details subreport, which the OperatorsDetails
                // data-report marker on the page then proves.
                b.Get("OperatorsReport.aspx").Post(Values("chkDetails", "on"), button: "btnShowReport");
                // Show Report opens the report in a separate window, and the text is only read
                // after the browser moves there.
                b.FollowWindow();
                Assert.Contains("Operators Report", b.Text);
                Assert.Contains("verifier Verification Operator", b.Text);
                Assert.Contains("data-report=\"OperatorsDetails\"", b.Html);

                // The empty period must remove the operator rows as well, not only add the
                // message.
                PreviousMonth(b, "OperatorsReport.aspx").Post(button: "btnShowReport").FollowWindow();
                Assert.Contains(NoData, b.Text);
                Assert.DoesNotContain("Verification Operator", b.Text);
            }
        }

        [Fact]
        public void DocumentsReportCountsTheBatchesOfEachBatchType()
        {
            using (var b = new Browser())
            {
                // Documents report at its default period: the seeded batch type's name must appear
                // and the no-data text must not.
                b.Get("DocumentsReport.aspx").Post(button: "btnShowReport").FollowWindow();
                Assert.Contains("Supplier invoices", b.Text);
                Assert.DoesNotContain(NoData, b.Text);

                PreviousMonth(b, "DocumentsReport.aspx").Post(button: "btnShowReport").FollowWindow();
                Assert.Contains(NoData, b.Text);
            }
        }

        [Fact]
        public void ClientDocumentsReportListsTheBatchesOfOneClientIdentifier()
        {
            using (var b = new Browser())
            {
                // The registration-parameter criterion is chosen by a postback of its own. That
                // postback reveals the parameter name and value fields, so it must come before the
                // post that fills them.
                b.Get("ClientDocumentsReport.aspx");
                b.Post(Values("ClientIdentifierSelector$ClientIdentifier", "rbtnRegParam"), target: "ClientIdentifierSelector$rbtnRegParam");
                b.Post(Values("txtParamName", "Supplier", "txtParamValue", _data.SupplierA, "chkDocumentTypeDetails", "on"), button: "btnShowReport");
                b.FollowWindow();
                Assert.Contains("Value " + _data.SupplierA, b.Text);
                // The report's row pairs the supplier with its batch. BatchB is absent because it
                // does not carry SupplierA's value, which shows that the parameter filters the
                // batches.
                Assert.Contains(_data.SupplierA + " " + _data.BatchA, b.Text);
                Assert.DoesNotContain(_data.BatchB, b.Text);

                // PreviousMonth reloads the page with a fresh Get, which resets the criterion, so
                // the criterion choice is posted again before the parameter values.
                PreviousMonth(b, "ClientDocumentsReport.aspx");
                b.Post(Values("ClientIdentifierSelector$ClientIdentifier", "rbtnRegParam"), target: "ClientIdentifierSelector$rbtnRegParam");
                b.Post(Values("txtParamName", "Supplier", "txtParamValue", _data.SupplierA), button: "btnShowReport").FollowWindow();
                Assert.Contains(NoData, b.Text);
            }
        }

        [Fact]
        public void ClientIdentifierAutoCompleteSuggestsParameterNamesAndValues()
        {
            using (var b = new Browser())
            {
                b.Get("ClientDocumentsReport.aspx");
                b.Post(Values("ClientIdentifierSelector$ClientIdentifier", "rbtnRegParam"), target: "ClientIdentifierSelector$rbtnRegParam");
                // the page hands the extenders the project (here <All projects>) as their context key
                Assert.Contains("contextKey:'-1'", b.Html);
                // a typed parameter name reaches the value suggestions' key
                b.Post(Values("txtParamName", "Supplier"), target: "ClientIdentifierSelector$txtParamName");
                // The value extender's key is the project id and the typed parameter name joined
                // by a space; the suggestion calls below pass it in that form.
                Assert.Contains("contextKey:'-1 Supplier'", b.Html);
                Assert.Contains("\"Supplier\"", AutoComplete.Suggest(b, "GetParamNames", "Sup", "-1"));
                // An empty prefix asks for every value of the Supplier parameter. This variant
                // puts "All" first in the JSON "d" array, ahead of the seeded values.
                string values = AutoComplete.Suggest(b, "GetParamValuesWithAllItem", "", "-1 Supplier");
                Assert.StartsWith("{\"d\":[\"All\",", values);
                Assert.Contains("\"" + _data.SupplierA + "\"", values);
                // A prefix that SupplierA's value does not start with must leave it out of the
                // plain value suggestions.
                Assert.DoesNotContain(_data.SupplierA, AutoComplete.Suggest(b, "GetParamValues", "Glo", "-1 Supplier"));
            }
        }

        [Fact]
        public void ExceptionsReportListsTheDocumentsAtTheExceptionsStage()
        {
            using (var b = new Browser())
            {
                // Exceptions report at its default period: the title and the seeded batch type
                // appear.
                b.Get("ExceptionsReport.aspx").Post(button: "btnShowReport").FollowWindow();
                Assert.Contains("Exceptions Report", b.Text);
                Assert.Contains("Supplier invoices", b.Text);

                PreviousMonth(b, "ExceptionsReport.aspx").Post(button: "btnShowReport").FollowWindow();
                Assert.Contains(NoData, b.Text);
            }
        }

        [Fact]
        public void WorkstationsReportCountsTheStationSessions()
        {
            // The verifier's session is opened before the report so that the report has a session
            // to count. The finally block closes it even when an assertion fails, so no open
            // session is left behind for the other tests.
            string session = Stations.OpenSession();
            try
            {
                using (var b = new Browser())
                {
                    b.Get("WorkstationsReport.aspx").Post(button: "btnShowReport").FollowWindow();
                    Assert.Contains("Workstation Sessions Operators", b.Text);
                    Assert.DoesNotContain(NoData, b.Text);

                    PreviousMonth(b, "WorkstationsReport.aspx").Post(button: "btnShowReport").FollowWindow();
                    Assert.Contains(NoData, b.Text);
                }
            }
            finally
            {
                Stations.CloseSession(session);
            }
        }

        /// <summary>A report page of the Other Reports list (or a monitoring grid): its grid, its print version and its CSV file.</summary>
        [Theory]
        // the grids show an operator's full name; the print versions of the productivity reports their log-in
        [InlineData("VerificatorsFullReport.aspx", "Verification Operator", "verifier")]
        [InlineData("VerificatorsGeneralReport.aspx", "Verification Operator", "verifier")]
        [InlineData("CorrectorFullReport.aspx", "Verification Operator", "verifier")]
        [InlineData("CorrectorGeneralReport.aspx", "Verification Operator", "verifier")]
        [InlineData("CorrectorPerBatchReport.aspx", "Verification Operator", "Verification Operator")]
        [InlineData("ScannersFullReport.aspx", "Scanning Operator", "Scanning Operator")]
        [InlineData("BatchesReport.aspx", "Data Verification", "Data Verification")]
        [InlineData("MonitoringBatches.aspx", "Supplier invoices", "Supplier invoices")]
        public void ReportPageShowsItsGridItsPrintVersionAndItsCsvFile(string page, string expected, string printed)
        {
            using (var b = new Browser())
            {
                // Each step reopens the page through ChooseProject, because the print version
                // leaves the browser in its own window.
                b.ChooseProject(page);
                Assert.Contains(expected, b.Text);
                // The print version opens in a window of its own, and the expected column text
                // there is the printed value (a log-in for some rows), not the grid's.
                b.Post(button: "btnPrintVersion").FollowWindow();
                Assert.Contains("Print version", b.Text);
                Assert.Contains(printed, b.Text);

                b.ChooseProject(page);
                // Only pages whose markup has a btnSave control get the CSV check; the others stop
                // after the print version.
                if (b.Html.Contains("btnSave\""))
                {
                    b.Post(button: "btnSave");
                    // The save response is the file itself rather than a page. It has no html
                    // markup, it contains the grid's value, and its first line uses semicolons as
                    // separators.
                    Assert.DoesNotContain("<html", b.Html);
                    Assert.Contains(expected, b.Html);
                    Assert.Contains(";", b.Html.Split('\n')[0]);
                }
            }
        }

        [Fact]
        public void ReportPageFilteredToAnEmptyPeriodPrintsNothing()
        {
            using (var b = new Browser())
            {
                b.ChooseProject("VerificatorsFullReport.aspx");
                // The view switch is posted before the dates, and btnApply then limits the grid to
                // January 2020, a period without the operator's rows.
                b.Post(target: "btnSwitchView");
                b.Post(Values("dateFrom$txtDate", "1/1/2020", "dateTo$txtDate", "1/31/2020"), button: "btnApply");
                Assert.Contains("Start Date 1/1/2020", b.Text);
                Assert.DoesNotContain("Verification Operator", b.Text);
                b.Post(button: "btnPrintVersion");
                // The print link carries IsTemporary=True, and the window it opens shows the
                // no-data text for the filtered period.
                Assert.Contains("IsTemporary=True", b.Html);
                b.FollowWindow();
                Assert.Contains(NoData, b.Text);
            }
        }

        [Fact]
        public void SlaBoxLeadsToTheBatchesUnderADeadline()
        {
            using (var b = new Browser())
            {
                b.ChooseProject("Summary.aspx");
                // The summary page must link to the SLA batches page, which the test then opens
                // directly.
                Assert.Contains("SLABatches.aspx", b.Html);
                b.ChooseProject("SLABatches.aspx");
                // the store keeps no processing deadlines, so no batch is under one
                Assert.Contains("No batches with a processing deadline", b.Text);
            }
        }

        [Fact]
        public void CustomReportsRunTheirSqlTextAndTheirStoredProcedure()
        {
            using (var b = new Browser())
            {
                // The list page links each report definition file by name through
                // CustomReport.aspx.
                b.Get("CustomReports.aspx");
                Assert.Contains("CustomReport.aspx?file=BatchesByName.xml", b.Html);
                Assert.Contains("CustomReport.aspx?file=BatchesByStage.xml", b.Html);

                b.Get("CustomReport.aspx?file=BatchesByName.xml");
                // The search text is BatchA's name without its first seven characters, so the
                // report must match on part of the name. The name must be longer than seven
                // characters for Substring to succeed.
                b.Post(Values("element$txtText", _data.BatchA.Substring(7)), button: "btnRunReport").FollowWindow();
                Assert.Contains("Batches by name", b.Text);
                Assert.Contains(_data.BatchA + " Supplier invoices 2", b.Text);
                Assert.DoesNotContain(_data.BatchB, b.Text);

                b.Get("CustomReport.aspx?file=BatchesByStage.xml");
                // The stored-procedure report without dates lists the batches with their stage.
                b.Post(button: "btnRunReport").FollowWindow();
                Assert.Contains("Data Verification", b.Text);
                // The page is loaded again because the browser is now on the report window. The
                // ctl01 and ctl02 prefixes are the field names of the two date elements.
                b.Get("CustomReport.aspx?file=BatchesByStage.xml");
                b.Post(Values("ctl01$element$dsDate$txtDate", "1/1/2020", "ctl02$element$dsDate$txtDate", "1/31/2020"), button: "btnRunReport").FollowWindow();
                Assert.Contains(NoData, b.Text);
            }
        }
    }
}
