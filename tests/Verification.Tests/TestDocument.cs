/*
 * Builds in memory the template and the matching document XML that the Verification tests load,
 * and joins them into a VerificationDocument. Template gives the fields ids 11, 12, 20 and 21. Xml
 * writes fields with the same ids and names, so the parser can pair each document field with its
 * template field. Error builds the server error elements that Xml places under Errors, and Load
 * hands one XDocument to both the parser and the document, together with Template.
 */
using System.Linq;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.Verification;
using Xunit;

// one class at a time: run side by side, the test host under Mono at times crashes or fails every test ("Method has zero rva")
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Verification.Tests
{
    // A template of one section (Header: InvoiceNumber, Vendor; LineItems: repetitive group of Description)
    // and the document XML the file service hands the station for it.
    static class TestDocument
    {
        /// <summary>
        /// Every element made by Xml, Text and Error is in this namespace, which differs from the
        /// namespace TemplateParsingTests uses for templates.
        /// </summary>
        public static readonly XNamespace Ns = "http://www.torlatix.com/WelleLia/Document";

        public static DocumentTemplate Template()
        {
            // The two settings differ only in their first argument. InvoiceNumber uses settings,
            // with false there, and the format rule tests expect its empty value to be an error.
            var settings = new TemplateFieldRuleSettings(false, false, true, false);
            var optional = new TemplateFieldRuleSettings(true, false, true, false);
            // The 1 and 10 after the flags set the number's length limits. The format rule test
            // expects 13 characters ("INV-000000042") to fail and 8 ("INV-0042") to pass.
            var number = new TemplateTextField(11, "InvoiceNumber", "Invoice number", false, false, true, false, 1, 10, settings);
            var vendor = new TemplateTextField(12, "Vendor", "Vendor", false, false, true, false, 1, 0, optional);
            var description = new TemplateTextField(21, "Description", "Description", false, false, true, false, 1, 0, optional);
            // Group 20 has Description as its only child. In Xml it appears as two Instances, each
            // a Field with id 20 that wraps its own Description.
            var lineItems = new TemplateGroup(20, "LineItems", "Line items", true, true, false, true, 0,
                new TemplateFieldBase[] { description }, new DatabaseCheckRule[0]);
            var section = new TemplateSection(1, "Invoice", false, false, new TemplateFieldBase[] { number, vendor, lineItems }, new DatabaseCheckRule[0]);
            // Template id 5, version 1 and name Invoice match the templateId, templateVersion and
            // templateName attributes that Xml writes on the Document element.
            return new DocumentTemplate(5, 1, "Invoice", 0, 0, new[] { section }, null, null);
        }

        /// <summary>
        /// Writes the value together with its per-character flags and needVerification. When region
        /// is given, it also writes one Matched region on page 100 whose Rect holds the coordinates
        /// as one space-separated string.
        /// </summary>
        static XElement Text(int id, string name, string text, string flags, bool needVerification, string region = null)
        {
            var field = new XElement(Ns + "Field", new XAttribute("id", id), new XAttribute("name", name),
                new XElement(Ns + "TextValue", new XAttribute("text", text), new XAttribute("flags", flags),
                    new XAttribute("needVerification", needVerification)));
            if (region != null)
                field.Add(new XElement(Ns + "Regions", new XElement(Ns + "Region", new XAttribute("id", "r" + id),
                    new XAttribute("pageId", 100), new XAttribute("status", "Matched"), new XElement(Ns + "Rect", region))));
            return field;
        }

        /// <summary>
        /// The InvoiceNumber flags are one '0' per character, so they always match the text's
        /// length; a null invoiceNumber would throw at .Length. Vendor's flags 0100 mark its second
        /// character, which the rule test counts as uncertain. The errors go under Errors in the
        /// order given.
        /// </summary>
        public static XDocument Xml(string invoiceNumber = "INV-0042", params XElement[] errors)
        {
            return new XDocument(new XElement(Ns + "Document", new XAttribute("id", 7), new XAttribute("templateId", 5),
                new XAttribute("templateVersion", 1), new XAttribute("templateName", "Invoice"),
                new XElement(Ns + "Pages", new XElement(Ns + "Page", new XAttribute("id", 100), new XAttribute("modification", 1),
                    new XAttribute("pageImageResolution", 300), new XAttribute("hasColorImage", false))),
                new XElement(Ns + "Errors", errors),
                new XElement(Ns + "Sections",
                    new XElement(Ns + "Field", new XAttribute("id", 1), new XAttribute("name", "Invoice"),
                        new XElement(Ns + "Pages", new XElement(Ns + "Page", new XAttribute("id", 100))),
                        new XElement(Ns + "Children",
                            Text(11, "InvoiceNumber", invoiceNumber, new string('0', invoiceNumber.Length), false, "10 20 110 40"),
                            Text(12, "Vendor", "ACME", "0100", true),
                            new XElement(Ns + "Field", new XAttribute("id", 20), new XAttribute("name", "LineItems"),
                                new XElement(Ns + "Instances",
                                    new XElement(Ns + "Field", new XAttribute("id", 20), new XElement(Ns + "Children", Text(21, "Description", "Bolts", "00000", false))),
                                    new XElement(Ns + "Field", new XAttribute("id", 20), new XElement(Ns + "Children", Text(21, "Description", "Nuts", "0000", false))))))))));
        }

        /// <summary>
        /// focusedFieldPath takes the first path, or an empty string when no path is given. Each
        /// path also becomes its own FieldPath child.
        /// </summary>
        public static XElement Error(string severity, string type, string message, params string[] paths)
        {
            return new XElement(Ns + "Error", new XAttribute("severity", severity), new XAttribute("type", type),
                new XAttribute("message", message), new XAttribute("focusedFieldPath", paths.FirstOrDefault() ?? ""),
                paths.Select(p => new XElement(Ns + "FieldPath", p)));
        }

        public static VerificationDocument Load(XDocument xml)
        {
            // Built from fixed strings; none of the tests in this project read these values back.
            var information = new DocumentInformation("http://127.0.0.1/", "{00000000-0000-0000-0000-000000000001}", "1", "2",
                "{00000000-0000-0000-0000-000000000002}", "3", "7", "1", "-1", "4", "verifier", "host", "verifier", "", "");
            // The same XDocument is passed both to the parser and to the document.
            return new VerificationDocument(information, Template(), new DocumentXmlParser(xml), xml);
        }
    }
}
