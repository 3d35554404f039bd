/*
 * Checks console code directly, with no running site: the SOAP proxy's default address, an XML
 * round trip of the documents report parameters, AES encryption of stored SMTP credentials, the
 * password hash format, and whether alternative member spellings compare equal.
 */
using System;
using Xunit;

namespace Administration.Tests
{
    /// <summary>The console's own rules, without the site.</summary>
    public class CodeTests
    {
        [Fact]
        public void ProxyBuildsWithOneBindingAndTheServersDefaultHandler()
        {
            // the SOAP client reflects over the whole proxy class when it is made
            var proxy = new WelleLiaWebServices.WelleLiaWebServices();
            // Only the end of Url is checked, so the host part may vary.
            Assert.EndsWith("/WelleLia11/Server/WebServices.dll?Handler=Default", proxy.Url);
        }

        [Fact]
        public void DocumentsReportParametersReachReportShowUnchanged()
        {
            // The nulls check that an absent value comes back null after the XML round trip, not
            // as an empty string.
            var sent = new DocumentsReportParameters(new DateTime(2026, 1, 2), null, null, null, "7", "Invoices", "Client", "42", "42",
                true, false, 1, "Invoices project");
            var received = Utility.XmlStringToObject<DocumentsReportParameters>(Utility.ObjectToXmlString(sent));
            Assert.Equal(sent.DateFrom, received.DateFrom);
            Assert.Null(received.DateTo);
            Assert.Null(received.SourceImagePath);
            Assert.Equal("7", received.BatchTypeId);
            Assert.Equal("Client", received.BatchParameterName);
            Assert.Equal("42", received.BatchParameterValue);
            Assert.True(received.IsBatchTypeDetails);
            Assert.Equal(1, received.ProjectId);
        }

        [Fact]
        public void SmtpCredentialsAreStoredEncrypted()
        {
            string stored = Utility.EncryptAES("mailer@example.org", "key");
            Assert.NotEqual("mailer@example.org", stored);
            Assert.Equal("mailer@example.org", Utility.DecryptAES(stored, "key"));
            // A wrong key must give some other text; if DecryptAES threw instead, the test would
            // fail.
            Assert.NotEqual("mailer@example.org", Utility.DecryptAES(stored, "other key"));
        }

        [Fact]
        public void PasswordHashIsTheOneTheServerChecks()
        {
            // SHA-1 of the UTF-16 password in hex, as the application server stores it
            Assert.Equal("7CE21DCDB8EC13A25E811390A9A0C2E441546AFD", Utility.GetPasswordHash("admin").ToUpperInvariant());
        }

        [Fact]
        public void CallerSpellingsOfPagesAndFiltersPointAtTheSameOnes()
        {
            // Each pair passes only when both spellings hold equal values, so callers using either
            // name reach the same page or filter.
            Assert.Equal(FCConstants.PageType.Batches, FCConstants.PageType.BATCHES);
            Assert.Equal(FCConstants.PageType.Events, FCConstants.PageType.EventLog);
            Assert.Equal(SqlDBManager.FilterType.Verificator, SqlDBManager.FilterType.VerificationBatch);
            Assert.Equal(SqlDBManager.FilterType.Batch, SqlDBManager.FilterType.BatchFilter);
            // a page of another code base is none of the console's pages
            Assert.NotEqual(FCConstants.PageType.Sessions, FCConstants.PageType.SessionStatistics);
        }
    }
}
