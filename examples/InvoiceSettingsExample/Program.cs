// Example program for the 004 library (Torlatix.InvoiceSettingsSupport): loads the invoice-settings
// XML file named on the command line and prints the tax rates of a country on a date, whether a
// rate matches them, the reasons of a document status and whether a custom reason is allowed.
using System;
using System.Globalization;
using System.IO;
using Torlatix.InvoiceSettingsSupport;

internal static class Program
{
    private static int Main(string[] args)
    {
        if (args.Length < 1)
        {
            Console.Error.WriteLine("usage: InvoiceSettingsExample.exe <settings.xml> [country] [yyyy-MM-dd] [rate] [status]");
            return 2;
        }
        string country = args.Length > 1 ? args[1] : "DE";
        DateTime date = args.Length > 2 ? DateTime.ParseExact(args[2], "yyyy-MM-dd", CultureInfo.InvariantCulture) : DateTime.Today;
        double rate = args.Length > 3 ? double.Parse(args[3], CultureInfo.InvariantCulture) : 19;
        string status = args.Length > 4 ? args[4] : "Rejected";

        var settings = new InvoiceSettings(File.ReadAllBytes(args[0]));
        double[] rates = settings.GetTaxRatesForCountry(country, date);
        Console.WriteLine("Tax rates of {0} on {1:yyyy-MM-dd}: {2}", country, date, InvoiceSettings.FormatTaxRates(rates));
        Console.WriteLine("Rate {0} appropriate: {1}", rate.ToString(CultureInfo.InvariantCulture), settings.IsTaxRateAppropriate(rate, rates));
        Console.WriteLine("Reasons of status {0}: {1}", status, string.Join(" | ", settings.GetReasonsForStatus(status)));
        Console.WriteLine("Custom reason allowed for {0}: {1}", status, settings.IsCustomReasonAllowed(status));
        return 0;
    }
}
