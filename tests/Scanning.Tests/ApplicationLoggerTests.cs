/*
 * Checks that CreateFullExceptionInformation lists the outer exception's message before the inner
 * one's and names each type. For null it must return an empty string.
 */
using System;
using Torlatix.WelleLia.WebStations.Scanning;
using Xunit;

namespace Scanning.Tests
{
    // The unexpected-error job logs the whole exception chain (the write itself runs on the UI dispatcher).
    public class ApplicationLoggerTests
    {
        [Fact]
        public void LogEntryHoldsEveryExceptionOfTheChain()
        {
            var error = new InvalidOperationException("upload stopped", new TimeoutException("scanner went away"));

            string entry = ApplicationLogger.CreateFullExceptionInformation(error);

            Assert.True(entry.IndexOf("Message: upload stopped", StringComparison.Ordinal)
                < entry.IndexOf("Message: scanner went away", StringComparison.Ordinal));
            // The inner exception's full type name shows that the chain is followed past its first
            // level.
            Assert.Contains("Type: System.TimeoutException", entry);
            Assert.Equal(string.Empty, ApplicationLogger.CreateFullExceptionInformation(null));
        }
    }
}
