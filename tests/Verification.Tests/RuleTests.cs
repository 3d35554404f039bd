/*
 * Loads the shared test document and checks how field rules report errors. Server errors and
 * warnings attach a ServerRule to the field their path names. The text format rule flags an
 * invoice number that is too long or empty. CalculateErrorCount then sorts all of these into
 * separate rule, warning, format and unmatched counts. Each test builds its document through
 * TestDocument.Xml and Load, then reads fields by their index under the root's first child.
 */
using System.Linq;
using Torlatix.WelleLia.WebStations.Verification;
using Xunit;

namespace Verification.Tests
{
    // Checking rules: the client format rules of the fields and the errors the server wrote into the document.
    public class RuleTests
    {
        /// <summary>
        /// Casts the descendant at index under the root's first child to a text field; the tests
        /// use index 0 for InvoiceNumber and 1 for Vendor, the order in which TestDocument.Xml
        /// writes them.
        /// </summary>
        static DocumentTextField Field(VerificationDocument document, int index)
        {
            return (DocumentTextField)document.Root.Descendants[0].GetDescendant(index);
        }

        [Fact]
        public void ServerErrorMarksItsFieldAndCountsAsRuleError()
        {
            // The path 1\12 joins the section id 1 and the Vendor field id 12 from TestDocument,
            // and the asserts expect the ServerRule to land on the vendor field.
            VerificationDocument document = TestDocument.Load(TestDocument.Xml("INV-0042",
                TestDocument.Error("Error", "RuleError", "Vendor is unknown", "1\\12")));

            var vendor = Field(document, 1);
            ServerRule rule = vendor.Rules.OfType<ServerRule>().Single();
            Assert.True(rule.HasError);
            Assert.Equal("Vendor is unknown", rule.ErrorMessage);
            Assert.Same(vendor, rule.ErroneousField);
            Assert.True(vendor.HasRuleError);
            Assert.True(document.DocumentXmlNeedsVerification);

            DocumentErrorCount count = document.CalculateErrorCount();
            // INV-0042 is 8 characters and fits the template's limit, so no format error is added
            // next to the server's rule error.
            Assert.Equal(1, count.RuleErrorCount);
            Assert.Equal(0, count.FormatErrorCount);
            Assert.Equal(1, count.UncertainCharacterCount); // "ACME" with the second symbol uncertain
        }

        [Fact]
        public void ServerWarningAndUnmatchedRegionAreCountedApart()
        {
            // The warning names Vendor (1\12) and the unmatched-region error names InvoiceNumber
            // (1\11). The Warning severity moves the first one out of RuleErrorCount, and the
            // UnmatchedRegionError type sends the second one to UnmatchedErrorCount.
            VerificationDocument document = TestDocument.Load(TestDocument.Xml("INV-0042",
                TestDocument.Error("Warning", "RuleError", "Check the vendor", "1\\12"),
                TestDocument.Error("Error", "UnmatchedRegionError", "Region not found", "1\\11")));

            DocumentErrorCount count = document.CalculateErrorCount();
            Assert.Equal(0, count.RuleErrorCount);
            Assert.Equal(1, count.RuleWarningCount);
            Assert.Equal(1, count.UnmatchedErrorCount);
            Assert.True(Field(document, 1).HasRuleError); // a warning is shown on the field too
            Assert.Equal(RuleErrorCriticality.Warning, Field(document, 1).Rules.OfType<ServerRule>().Single().ErrorCriticality);
        }

        [Theory]
        [InlineData("INV-000000042", true)]  // longer than the template's 10 characters
        [InlineData("", true)]               // the number may not be empty
        [InlineData("INV-0042", false)]
        public void FormatRuleChecksLengthAndEmptiness(string number, bool hasError)
        {
            // No server errors are passed, so only the text format rule can fail. The flags string
            // gets one '0' per character, so the empty number also gets empty flags.
            VerificationDocument document = TestDocument.Load(TestDocument.Xml(number));

            var field = Field(document, 0);
            RuleBase rule = field.Rules.OfType<TextFormatRule>().Single();
            Assert.Equal(hasError, rule.HasError);
            Assert.Equal(hasError, field.HasRuleError);
            Assert.Equal(hasError ? 1 : 0, document.CalculateErrorCount().FormatErrorCount);
            // The format error also shows on the field's parent, the section.
            Assert.Equal(hasError, field.Parent.HasFormatErrors());
        }

        [Fact]
        public void CheckRulesOfOneFieldLeavesTheOthersAlone()
        {
            // The empty invoice number breaks its format rule on load, and the vendor carries a
            // server error.
            VerificationDocument document = TestDocument.Load(TestDocument.Xml("",
                TestDocument.Error("Error", "RuleError", "Vendor is unknown", "1\\12")));
            var number = Field(document, 0);
            var vendor = Field(document, 1);

            // Only the vendor's rules run again. The number's format error, found on load, must
            // still be there afterwards.
            document.CheckRules(vendor);

            Assert.True(number.HasRuleError);
            Assert.True(vendor.Rules.OfType<ServerRule>().Single().HasError); // only the server checks it again
        }
    }
}
