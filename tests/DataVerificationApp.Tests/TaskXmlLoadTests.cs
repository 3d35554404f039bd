/*
 * Feeds hand-built task XML through TaskXml.Load and checks what VerificationXmlProcessor makes of
 * it. The checks cover which symbols, fields and checkmark groups are offered, the rectangles
 * converted from corner lists, the per-character flags, the page map and the batch attributes, and
 * which malformed inputs throw. Each test builds its XML with the TaskXml helpers, loads it, and
 * asserts on the Parsed collections or the processor's reference tables.
 */
using System;
using System.Linq;
using System.Windows;
using Torlatix.WelleLia.WebStations.DataVerification;
using Xunit;
using static DataVerificationApp.Tests.TaskXml;

namespace DataVerificationApp.Tests
{
    // Start job, last step: the task XML is parsed into the group, checkmark and context stages.
    public class TaskXmlLoadTests
    {
        [Fact]
        public void TaskXmlGivesGroupedSymbolsFieldsCheckmarksAndPages()
        {
            // Two symbols share the value 7. In the checkmark group, box a is checked and box b is
            // unchecked and needs verification. Document d1 holds pages p1 and p2.
            var xml = Session(
                Group("7",
                    Symbol("F1_0", "Initial", "p1", "[12, 10, 20, 30]", Region("p1", "[10, 5, 100, 35]")),
                    Symbol("F1_3", "Initial", "p1", "[40, 10, 48, 30]", Region("p1", "[10, 5, 100, 35]"))),
                Context("VerifyUncertain",
                    TextField("F1", "Initial", "7a27", "1001", null, Region("p1", "[10, 5, 100, 35]")),
                    Checkmarks("C1", "Initial", new System.Xml.Linq.XElement(D + "choiceValue"),
                        Checkmark("a", true, false), Checkmark("b", false, true))),
                Document("d1", "Invoice 17", "p1", "p2"));

            Parsed task = Load(xml);

            GroupVerificationSet group = Assert.Single(task.Groups);
            Assert.Equal("7", group.OriginalSymbolValue);
            Assert.Equal(new[] { "F1_0", "F1_3" }, group.Symbols.Select(s => s.ReferenceString));
            // The corner list "[12, 10, 20, 30]" becomes x 12, y 10, width 20 - 12 = 8 and height
            // 30 - 10 = 20.
            Assert.Equal(new Rect(12, 10, 8, 20), group.Symbols[0].SymbolRect);
            Assert.Equal(new Rect(10, 5, 90, 30), group.Symbols[0].ContextRect);
            // The XML state "Initial" loads as NotVerified.
            Assert.All(group.Symbols, s => Assert.Equal(VerificationObjectState.NotVerified, s.State));

            ContextVerificationObject field = Assert.Single(Assert.Single(task.Contexts).Fields);
            Assert.Equal("7a27", field.Text);
            // The flags "1001" map character by character, 1 to Uncertain and 0 to None, which
            // gives the uncertain count of 2.
            Assert.Equal(new[] { SymbolProperties.Uncertain, SymbolProperties.None, SymbolProperties.None, SymbolProperties.Uncertain }, field.SymbolFlags.ToArray());
            Assert.Equal(2, field.InitialUncertainCharacterCount);
            // The reference table points to the same object as the parsed list.
            Assert.Same(field, task.Processor.FieldReferenceStrings["F1"]);

            CheckmarkGroupObject checkmarks = Assert.Single(Assert.Single(task.Checkmarks).CheckmarkGroups);
            // A choiceValue without bounds yields a minimum and a maximum of 1.
            Assert.Equal(1, checkmarks.MinSelectedCount);
            Assert.Equal(1, checkmarks.MaxSelectedCount);
            Assert.Equal(new[] { "C1_a", "C1_b" }, checkmarks.Checkmarks.Select(c => c.ReferenceString));
            Assert.Equal(new[] { true, false }, checkmarks.Checkmarks.Select(c => c.IsChecked));

            Assert.Equal(new[] { "p1", "p2" }, task.Pages.Keys.OrderBy(k => k));
            // Page p2 gets the title of the document that lists it, along with its colour-image
            // flag.
            Assert.Equal("Invoice 17", task.Pages["p2"].DocumentName);
            Assert.True(task.Pages["p2"].HasColorImage);
            Assert.Equal("March invoices", task.Processor.GetBatchName());
            Assert.True(task.Processor.HideAreaWithoutVerificationData);
        }

        [Fact]
        public void OnlyObjectsNotYetVerifiedAreOffered()
        {
            // The lowercase "initial" of F1_1 still loads. Symbols already Confirmed or Postponed,
            // and fields Confirmed or Deleted, are dropped.
            var xml = Session(
                Group("5",
                    Symbol("F1_0", "Confirmed", "p1", "[12, 10, 20, 30]", Region("p1", "[10, 5, 100, 35]")),
                    Symbol("F1_1", "initial", "p1", "[22, 10, 30, 30]", Region("p1", "[10, 5, 100, 35]"))),
                Group("8",
                    Symbol("F2_0", "Postponed", "p1", "[12, 10, 20, 30]", Region("p1", "[10, 5, 100, 35]"))),
                Context("VerifyAlways",
                    TextField("F1", "Confirmed", "55", "00", null, Region("p1", "[10, 5, 100, 35]")),
                    TextField("F2", "Deleted", "8", "1", null, Region("p1", "[10, 5, 100, 35]"))));

            Parsed task = Load(xml);

            // the set whose only symbol was postponed before is not published at all
            Assert.Equal("F1_1", Assert.Single(Assert.Single(task.Groups).Symbols).ReferenceString);
            // Both fields were already settled, so no context set is created at all, not even an
            // empty one.
            Assert.Empty(task.Contexts);
        }

        [Fact]
        public void SymbolIsKeptOnlyInsideARegionOfItsPage()
        {
            // F1_0 reaches x 110, past the region's 100, and F1_1's only region is on p2. F1_2's
            // rectangle equals its region, so matching edges count as inside.
            var xml = Session(Group("1",
                // the character rectangle straddles the right edge of the only region on its page
                Symbol("F1_0", "Initial", "p1", "[95, 10, 110, 30]", Region("p1", "[10, 5, 100, 35]")),
                // a region on another page does not count
                Symbol("F1_1", "Initial", "p1", "[12, 10, 20, 30]", Region("p2", "[10, 5, 100, 35]")),
                Symbol("F1_2", "Initial", "p3", "[10, 5, 100, 35]", Region("p3", "[10, 5, 100, 35]"))));

            GroupVerificationObject symbol = Assert.Single(Assert.Single(Load(xml).Groups).Symbols);

            Assert.Equal("F1_2", symbol.ReferenceString);
            Assert.Equal("p3", symbol.PageId);
        }

        [Fact]
        public void FieldRegionsMergeAndBlockRectanglesArePaddedFromThem()
        {
            // A D rectangle element with a pageId groups the block rectangles of that page. The
            // text and its flags both have five characters.
            var blocks = new System.Xml.Linq.XElement(D + "rectangle", new System.Xml.Linq.XAttribute("pageId", "p1"), Rect("[10, 5, 60, 20]"));
            var xml = Session(Context("VerifyAlways",
                TextField("F1", "Initial", "ab\uE019cd", "00000", blocks,
                    Region("p1", "[0, 0, 10, 10]", "[5, 5, 15, 15]"), Region("p2", "[1, 2, 3, 4]")),
                // a field with no region rectangle is not shown
                TextField("F2", "Initial", "x", "1", null, Region("p1"))));

            ContextVerificationObject field = Assert.Single(Assert.Single(Load(xml).Contexts).Fields);

            // The two overlapping p1 regions merge into their bounding box, 0 to 15 on both axes.
            // The p2 region [1, 2, 3, 4] stays separate as Rect(1, 2, 2, 2).
            Assert.Equal(new[] { new Rect(0, 0, 15, 15), new Rect(1, 2, 2, 2) }, field.ContextRects.Select(r => r.Coordinates));
            // On p1 the paragraph rectangle is the block's [10, 5, 60, 20]. p2 has no block
            // rectangle and keeps its region rectangle.
            Assert.Equal(new[] { new Rect(10, 5, 50, 15), new Rect(1, 2, 2, 2) }, field.ParagraphRects.Select(r => r.Coordinates));
            Assert.Equal("p2", field.ParagraphRects[1].PageId);
        }

        [Fact]
        public void CheckmarkGroupTakesItsSelectionBoundsAndNeedsCheckmarks()
        {
            var xml = Session(Context("VerifyAlways",
                Checkmarks("C1", "Initial", new System.Xml.Linq.XElement(D + "choiceValue",
                    new System.Xml.Linq.XAttribute("minSelectedCount", "0"), new System.Xml.Linq.XAttribute("maxSelectedCount", "3")),
                    Checkmark("a", false, true)),
                Checkmarks("C2", "Initial", new System.Xml.Linq.XElement(D + "choiceValue"))));

            Parsed task = Load(xml);

            // C2 has no checkmarks, so only C1 is loaded, with the bounds from its attributes.
            CheckmarkGroupObject group = Assert.Single(Assert.Single(task.Checkmarks).CheckmarkGroups);
            Assert.Equal("C1", group.ReferenceString);
            Assert.Equal(0, group.MinSelectedCount);
            Assert.Equal(3, group.MaxSelectedCount);
            // needVerification "true" loads the checkmark as not yet verified.
            Assert.False(group.Checkmarks[0].IsVerified);
            Assert.False(task.Processor.CheckmarkGroupReferenceStrings.ContainsKey("C2"));
        }

        [Fact]
        public void FieldWithDoubleVerificationErrorCarriesItsMessage()
        {
            var field = TextField("F1", "Initial", "12", "00", null, Region("p1", "[0, 0, 10, 10]"));
            // Of the two errors, the one typed "doubleverificationerror" supplies the message
            // checked below; with both present, HasErrors is expected to be true.
            field.Add(new System.Xml.Linq.XElement(T + "errors",
                new System.Xml.Linq.XElement(D + "error", new System.Xml.Linq.XAttribute("type", "Format"), new System.Xml.Linq.XAttribute("message", "bad")),
                new System.Xml.Linq.XElement(D + "error", new System.Xml.Linq.XAttribute("type", "doubleverificationerror"), new System.Xml.Linq.XAttribute("message", "The two entries differ"))));

            ContextVerificationObject parsed = Assert.Single(Assert.Single(Load(Session(Context("VerifyUncertain", field))).Contexts).Fields);

            Assert.True(parsed.HasErrors);
            Assert.Equal("The two entries differ", parsed.DoubleVerificationError);
        }

        /// <summary>
        /// The mode VerifyNever throws InvalidOperationException, while the other three inputs
        /// throw ArgumentException.
        /// </summary>
        [Fact]
        public void MalformedTaskXmlIsRefused()
        {
            // each of these makes the start job go to the InvalidXml stage (the task is sent to exceptions)
            Assert.Throws<InvalidOperationException>(() => Load(Session(Context("VerifyNever",
                TextField("F1", "Initial", "1", "1", null, Region("p1", "[0, 0, 10, 10]"))))));
            // An unknown state name throws.
            Assert.Throws<ArgumentException>(() => Load(Session(Group("1",
                Symbol("F1_0", "Reviewed", "p1", "[1, 1, 2, 2]", Region("p1", "[0, 0, 10, 10]"))))));
            // A corner list of three numbers instead of four throws.
            Assert.Throws<ArgumentException>(() => Load(Session(Group("1",
                Symbol("F1_0", "Initial", "p1", "[1, 1, 2]", Region("p1", "[0, 0, 10, 10]"))))));
            // Two fields with the same reference F1 throw.
            Assert.Throws<ArgumentException>(() => Load(Session(Context("VerifyAlways",
                TextField("F1", "Initial", "1", "1", null, Region("p1", "[0, 0, 10, 10]")),
                TextField("F1", "Initial", "2", "1", null, Region("p1", "[0, 0, 10, 10]"))))));
        }
    }
}
