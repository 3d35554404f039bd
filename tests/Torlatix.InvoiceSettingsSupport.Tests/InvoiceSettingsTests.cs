/*
 * Checks how InvoiceSettings, built from UTF-8 bytes of one settings XML, answers tax-rate and
 * document-status questions. The country rates come from Tax entries whose StartDate and EndDate
 * bound the days they apply, and the status answers come from StatusValue and StatusReason
 * entries. All tests read one shared parsed instance, so none of them may change it.
 */
using System;
using System.Text;
using Torlatix.InvoiceSettingsSupport;
using Xunit;

public class InvoiceSettingsTests
{
    /// <summary>
    /// DE has 7 (no dates, so any day), 16 (2020-07-01 to 2020-12-31) and 19.5 (empty StartDate, so
    /// no lower bound, until 2020-06-30). The third StatusReason name uses a doubled quote so that
    /// its value can hold an apostrophe.
    /// </summary>
    private const string Xml = @"<InvoiceSettings xmlns='http://www.torlatix.com/InvoiceSettings/v1'>
<Countries><Country Alpha2='DE'><Amount><Taxes>
 <Tax><Percentage>7</Percentage></Tax>
 <Tax><Percentage>16</Percentage><StartDate>2020-07-01</StartDate><EndDate>2020-12-31</EndDate></Tax>
 <Tax><Percentage>19.5</Percentage><StartDate></StartDate><EndDate>2020-06-30</EndDate></Tax>
</Taxes></Amount></Country></Countries>
<DocumentStatus>
 <StatusValues>
  <StatusValue Name='Rejected'><IsCustomReasonAllowed>FALSE</IsCustomReasonAllowed></StatusValue>
  <StatusValue Name='OnHold'><IsCustomReasonAllowed>0</IsCustomReasonAllowed></StatusValue>
 </StatusValues>
 <StatusReasons>
  <StatusReason><StatusValue Name='Rejected'/><Description>Duplicate</Description></StatusReason>
  <StatusReason><StatusValue Name='Rejected'/><Description>Wrong recipient</Description></StatusReason>
  <StatusReason><StatusValue Name=""It's open""/><Description>Quoted</Description></StatusReason>
 </StatusReasons>
</DocumentStatus></InvoiceSettings>";

    /// <summary>
    /// Static, so the XML is parsed once for the whole class and every test sees the same settings.
    /// </summary>
    private static readonly InvoiceSettings Settings = new InvoiceSettings(Encoding.UTF8.GetBytes(Xml));

    [Fact]
    public void RatesOfCountryOnDateAreFormattedAndMatched()
    {
        // On 2020-08-15 the 16 window is open and the 19.5 window has closed, so the rates are 7
        // and 16, in the order they appear in the XML.
        double[] rates = Settings.GetTaxRatesForCountry("DE", new DateTime(2020, 8, 15));
        Assert.Equal("7, 16", InvoiceSettings.FormatTaxRates(rates));
        // 15.999999999 is accepted as 16, so the comparison allows a small tolerance rather than
        // needing exact equality.
        Assert.True(Settings.IsTaxRateAppropriate(15.999999999, rates));
        Assert.False(Settings.IsTaxRateAppropriate(19.5, rates));
        // An unknown country gives an empty array, not null or an exception.
        Assert.Empty(Settings.GetTaxRatesForCountry("FR", new DateTime(2020, 8, 15)));
    }

    [Theory]
    [InlineData("2020-06-30 23:59:59", "7, 19.5")] // EndDate is inclusive to the end of its day
    [InlineData("2020-07-01 00:00:00", "7, 16")]   // StartDate applies from its first moment
    [InlineData("2020-12-31 12:00:00", "7, 16")]
    [InlineData("2021-01-01 00:00:00", "7")]       // the day after EndDate
    public void RatesOnBoundaryDates(string when, string expected)
    {
        // Parsed with the invariant culture, so the InlineData strings read the same on any
        // machine.
        DateTime date = DateTime.Parse(when, System.Globalization.CultureInfo.InvariantCulture);
        Assert.Equal(expected, InvoiceSettings.FormatTaxRates(Settings.GetTaxRatesForCountry("DE", date)));
    }

    [Fact]
    public void ReasonsOfStatusIncludingQuotedName()
    {
        Assert.Equal(new[] { "Duplicate", "Wrong recipient" }, Settings.GetReasonsForStatus("Rejected"));
        Assert.Equal(new[] { "Quoted" }, Settings.GetReasonsForStatus("It's open"));
        Assert.Empty(Settings.GetReasonsForStatus("x' or '1'='1"));
    }

    [Theory]
    [InlineData("Rejected", false)] // boolean text in any case
    [InlineData("OnHold", true)]    // "0" is no boolean: default
    [InlineData("Unknown", true)]   // no setting: default
    public void CustomReasonAllowed(string status, bool expected)
    {
        // The boolean text is read without regard to case. Text that is not a boolean, such as
        // "0", and a status with no entry both fall back to true.
        Assert.Equal(expected, Settings.IsCustomReasonAllowed(status));
    }
}
