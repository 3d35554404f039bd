/*
 * Builds verification-task XML documents in code for the parser tests and hands them to
 * VerificationXmlProcessor. Session wraps any mix of Group, Context and Document elements in a
 * session/workSet root. Group holds Symbol elements, and Context holds TextField and Checkmarks
 * elements, each carrying Region elements built from Rect strings. Load sets the document on a
 * fresh processor and lets ParseXml fill the lists and page map of a Parsed, which the tests then
 * inspect.
 */
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.DataVerification;

namespace DataVerificationApp.Tests
{
    // A verification task XML as the file service hands it to the station (stream "Verification" of the task),
    // built element by element in the task and document namespaces of TaskXmlSchema.resx.
    static class TaskXml
    {
        /// <summary>
        /// T names the task structure elements (session, workSet, verification, contextRegion). D
        /// names the value elements inside them (rectangle, textValue, boolValue, the choice and
        /// checkmark fields).
        /// </summary>
        public static readonly XNamespace T = "urn:http://www.torlatix.com/WelleLia/VerificationTask";
        public static readonly XNamespace D = "urn:http://www.torlatix.com/WelleLia/VerificationDocument";

        /// <summary>
        /// The content is params object[] so callers can pass any mix of elements. The batchName
        /// and hideAreaWithoutVerificationData values here are the ones the load test reads back.
        /// </summary>
        public static XDocument Session(params object[] workSetContent)
        {
            return new XDocument(new XElement(T + "session", new XAttribute("hideAreaWithoutVerificationData", "True"),
                new XElement(T + "workSet", new XAttribute("batchName", "March invoices"), workSetContent)));
        }

        /// <summary>
        /// The value is the text "[x1, y1, x2, y2]". The tests expect it back as a Rect of corner
        /// and size, so "[10, 5, 100, 35]" becomes Rect(10, 5, 90, 30).
        /// </summary>
        public static XElement Rect(string value) { return new XElement(D + "rectangle", value); }

        /// <summary>
        /// Called with no rectangles, it gives an empty region, which the tests use for a field
        /// with nothing to show.
        /// </summary>
        public static XElement Region(string pageId, params string[] rects)
        {
            return new XElement(T + "contextRegion", new XAttribute("pageId", pageId), rects.Select(Rect));
        }

        /// <summary>A group of symbols that were all recognised as the same value.</summary>
        public static XElement Group(string value, params XElement[] symbols)
        {
            // The group's reference attribute carries the shared recognised value, which is read
            // back as OriginalSymbolValue.
            return new XElement(T + "groupVerification", new XElement(T + "verificationGroup",
                new XAttribute("reference", value), new XAttribute("description", "Symbols '" + value + "'"), symbols));
        }

        /// <summary>
        /// charRect is the symbol's own rectangle and region is its surrounding context; the
        /// symbol's value attribute stays empty.
        /// </summary>
        public static XElement Symbol(string reference, string state, string pageId, string charRect, XElement region)
        {
            return new XElement(T + "verification", new XAttribute("field", "Total"), new XAttribute("reference", reference),
                new XAttribute("state", state), new XAttribute("value", ""), new XAttribute("pageId", pageId),
                new XAttribute("contextRectangle", charRect), region);
        }

        public static XElement Context(string mode, params XElement[] objects)
        {
            return new XElement(T + "contextVerification", new XElement(T + "verificationGroup",
                new XAttribute("description", "Header"), new XAttribute("verificationMode", mode), objects));
        }

        /// <summary>
        /// flags holds one digit per character of text, with "1" marking that character as
        /// uncertain. blockRects may be null; XElement drops null content, leaving the textValue
        /// without block rectangles.
        /// </summary>
        public static XElement TextField(string reference, string state, string text, string flags, XElement blockRects, params XElement[] regions)
        {
            return new XElement(T + "verification", new XAttribute("field", "Invoice number"), new XAttribute("reference", reference),
                new XAttribute("state", state),
                new XElement(T + "field", new XElement(D + "textValue", new XAttribute("text", text), new XAttribute("flags", flags), blockRects)),
                regions);
        }

        /// <summary>
        /// choice is the D choiceValue element, with or without selection bounds. Every group gets
        /// the same region on page p1.
        /// </summary>
        public static XElement Checkmarks(string reference, string state, XElement choice, params XElement[] checkmarks)
        {
            return new XElement(T + "verification", new XAttribute("field", "Paid"), new XAttribute("reference", reference),
                new XAttribute("state", state),
                new XElement(T + "field", choice, new XElement(D + "children", checkmarks)),
                Region("p1", "[0, 0, 200, 50]"));
        }

        /// <summary>
        /// The id is appended to the group reference, so checkmark "a" of group "C1" is read back
        /// as "C1_a".
        /// </summary>
        public static XElement Checkmark(string id, bool value, bool needVerification)
        {
            return new XElement(D + "field", new XAttribute("id", id), new XAttribute("name", "Box " + id),
                new XElement(D + "regions", new XElement(D + "region", new XAttribute("pageId", "p1"), Rect("[10, 10, 30, 30]"))),
                new XElement(D + "boolValue", new XAttribute("value", value ? "true" : "false"), new XAttribute("needVerification", needVerification ? "true" : "false")));
        }

        /// <summary>
        /// Each listed page id becomes a page with hasColorImage set, under the document's title.
        /// </summary>
        public static XElement Document(string id, string title, params string[] pages)
        {
            return new XElement(T + "document", new XAttribute("id", id), new XAttribute("title", title),
                pages.Select(p => new XElement(T + "page", new XAttribute("id", p), new XAttribute("version", "2"), new XAttribute("hasColorImage", "true"))));
        }

        /// <summary>
        /// The output lists and page map that ParseXml fills, kept next to the processor so tests
        /// can also query its reference tables.
        /// </summary>
        public class Parsed
        {
            public VerificationXmlProcessor Processor = new VerificationXmlProcessor();
            public List<GroupVerificationSet> Groups = new List<GroupVerificationSet>();
            public List<CheckmarkGroupSet> Checkmarks = new List<CheckmarkGroupSet>();
            public List<ContextVerificationSet> Contexts = new List<ContextVerificationSet>();
            public Dictionary<string, PageInformation> Pages = new Dictionary<string, PageInformation>();
        }

        /// <summary>Loads the XML as VerificationTask does after the file service answered.</summary>
        public static Parsed Load(XDocument xml)
        {
            var p = new Parsed();
            p.Processor.VerificationXml = xml;
            p.Processor.ParseXml(p.Groups, p.Checkmarks, p.Contexts, p.Pages);
            return p;
        }
    }
}
