/*
 * Checks that TemplateXmlParser reads a numeric field's minValue and maxValue, written with a dot
 * in the XML, as the same doubles when the thread culture uses a comma as its decimal separator.
 * The test builds a template of one section with one field in the template namespace, and it swaps
 * the thread culture only around the parse.
 */
using System.Globalization;
using System.Linq;
using System.Threading;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.Verification;
using Xunit;

namespace Verification.Tests
{
    // Reading the template XML the file service hands the station.
    public class TemplateParsingTests
    {
        [Fact]
        public void NumericLimitsReadTheSameUnderACommaDecimalCulture()
        {
            XNamespace ns = "http://www.torlatix.com/WelleLia/Template";
            var xml = new XDocument(new XElement(ns + "DocumentTemplate", new XAttribute("name", "Invoice"),
                new XElement(ns + "Section", new XAttribute("type", "Section"), new XAttribute("id", 1), new XAttribute("name", "Invoice"),
                    new XElement(ns + "Field", new XAttribute("type", "Field"), new XAttribute("id", 11), new XAttribute("name", "Total"),
                        new XElement(ns + "TemplateValue",
                            new XElement(ns + "TemplateValueBase", new XAttribute("type", "Number")),
                            new XElement(ns + "TemplateNumeric", new XAttribute("isInteger", false),
                                new XAttribute("minValue", "0.5"), new XAttribute("maxValue", "99.95")))))));

            // The old culture is saved so that the finally block restores it even when an
            // assertion fails. Otherwise de-DE would stay on this thread for whatever runs next.
            CultureInfo culture = Thread.CurrentThread.CurrentCulture;
            Thread.CurrentThread.CurrentCulture = new CultureInfo("de-DE");
            try
            {
                // Under de-DE a culture-dependent parse would read the dot as a group separator
                // and turn "99.95" into 9995. An exact match therefore shows that the parser reads
                // these attributes without the current culture.
                var total = (TemplateNumericField)new TemplateXmlParser(xml).CreateTemplateSections().Single().Children.Single();
                Assert.Equal(0.5, total.MinValue);
                Assert.Equal(99.95, total.MaxValue);
            }
            finally
            {
                Thread.CurrentThread.CurrentCulture = culture;
            }
        }
    }
}
