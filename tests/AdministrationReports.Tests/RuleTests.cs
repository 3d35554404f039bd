/*
 * Checks the choices behind the report pages rather than their figures. It tests which report type
 * Show Report opens for one operator or for all of them, and which subreport a criterion or
 * checkbox adds. It also tests what the report, print and custom-report pages do when they are
 * reached without their parameters. It shares the ReportData collection fixture with the report
 * job tests and reads batch names from it.
 */
using System.Collections.Generic;
using Xunit;

namespace AdministrationReports.Tests
{
    /// <summary>The rules the report jobs rest on: which report and subreports a choice gives, and the error paths.</summary>
    [Collection(ReportData.Collection)]
    public class RuleTests
    {
        private readonly ReportData _data;

        public RuleTests(ReportData data)
        {
            _data = data;
        }

        [Fact]
        public void OneOperatorGivesTheOperatorReportAndAllOperatorsTheOperatorsReport()
        {
            using (var b = new Browser())
            {
                // With no operator chosen, the page points its report window at report type 15.
                b.Get("OperatorsReport.aspx").Post(button: "btnShowReport");
                Assert.Contains("ReportShow.Aspx?reportType=15", b.Html);
                b.Get("OperatorsReport.aspx");
                // the verifier (id 3 in the seed) chosen: the operator list posts back on its own
                b.Post(new Dictionary<string, string> { { "ddlOperatorsList", "3" } }, target: "OperatorStageSelector$ddlOperatorsList");
                b.Post(new Dictionary<string, string> { { "chkDetails", "on" } }, button: "btnShowReport");
                Assert.Contains("ReportShow.Aspx?reportType=17", b.Html);
                b.FollowWindow();
                Assert.Contains("Operator verifier", b.Text);
                Assert.Contains("data-report=\"OperatorDetails\"", b.Html);
                Assert.DoesNotContain("data-report=\"OperatorErrorDetails\"", b.Html);
            }
        }

        [Fact]
        public void OperatorsReportLeavesOutTheDetailsUnlessAsked()
        {
            using (var b = new Browser())
            {
                // Without chkDetails, the report prints its details flag as False and leaves out
                // the details subreport.
                b.Get("OperatorsReport.aspx").Post(button: "btnShowReport").FollowWindow();
                Assert.Contains("ShowOperatorsDetails False", b.Text);
                Assert.DoesNotContain("data-report=\"OperatorsDetails\"", b.Html);
            }
        }

        [Fact]
        public void ClientDocumentDetailsComeByBatchTypeWhenABatchTypeIsTheCriterion()
        {
            using (var b = new Browser())
            {
                b.Get("ClientDocumentsReport.aspx");
                // With the batch type as the criterion, the details come from the by-batch-type
                // subreport instead of the general one, and the seeded batch appears.
                b.Post(new Dictionary<string, string> { { "ClientIdentifierSelector$ClientIdentifier", "rbtnBatchType" } }, target: "ClientIdentifierSelector$rbtnBatchType");
                b.Post(new Dictionary<string, string> { { "ddlBatchType", "1" }, { "chkDocumentTypeDetails", "on" } }, button: "btnShowReport").FollowWindow();
                Assert.Contains("data-report=\"ClientDocumentsDetailsByBatchType\"", b.Html);
                Assert.DoesNotContain("data-report=\"ClientDocumentsDetails\"", b.Html);
                Assert.Contains(_data.BatchA, b.Text);
            }
        }

        [Fact]
        public void ReportWindowWithoutChosenParametersSaysTheSessionExpired()
        {
            using (var b = new Browser())
            {
                // Opening the report windows directly, with no parameters left in the session by a
                // parameter page, gives the expired-session message.
                b.Get("ReportShow.aspx?reportType=15");
                Assert.Contains("Your session has been expired", b.Text);
                b.Get("CustomReportShow.aspx");
                Assert.Contains("Your session has been expired", b.Text);
            }
        }

        [Fact]
        public void PrintVersionWithoutReportTypeGoesToTheSummary()
        {
            using (var b = new Browser())
            {
                // Without a reportType, the print page redirects, and the final Url is the summary
                // page.
                b.Get("PrintVersion.aspx");
                Assert.EndsWith("/Summary.aspx", b.Url);
            }
        }

        [Fact]
        public void CustomReportOfAMissingDefinitionFails()
        {
            using (var b = new Browser())
            {
                // A definition file that does not exist yields the page's error text as the page
                // spells it.
                b.Get("CustomReport.aspx?file=Missing.xml");
                Assert.Contains("File no found", b.Text);
            }
        }
    }
}
