/*
 * Builds one exception that wraps another and checks that Tools.GetFullErrorDescription and
 * ApplicationLogger.CreateFullExceptionInformation both list the outer message before the inner
 * one, comparing the positions IndexOf finds. Tools gives the short type name and the logger the
 * namespace-qualified one. For a null exception, Tools returns an empty string.
 */
using System;
using Torlatix.WelleLia.WebStations.DataVerification;
using Xunit;

namespace DataVerificationApp.Tests
{
    // The page-error dialog's details and the log entry of an unexpected error list the whole exception chain.
    public class ErrorDetailsTests
    {
        [Fact]
        public void DetailsAndLogEntryHoldEveryExceptionOfTheChain()
        {
            var error = new InvalidOperationException("page p3 is missing", new TimeoutException("file service went away"));

            string details = Tools.GetFullErrorDescription(error);
            string entry = ApplicationLogger.CreateFullExceptionInformation(error);

            Assert.True(details.IndexOf("Message: page p3 is missing", StringComparison.Ordinal)
                < details.IndexOf("Message: file service went away", StringComparison.Ordinal));
            Assert.Contains("Type: TimeoutException", details);
            Assert.True(entry.IndexOf("Message: page p3 is missing", StringComparison.Ordinal)
                < entry.IndexOf("Message: file service went away", StringComparison.Ordinal));
            Assert.Contains("Type: System.TimeoutException", entry);
            Assert.Equal(string.Empty, Tools.GetFullErrorDescription(null));
        }
    }
}
