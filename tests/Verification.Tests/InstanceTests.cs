/*
 * Changes the loaded test document's line-item group and a field region. It checks that
 * AddInstance, RemoveInstance, AddGroupInstanceOperation's Undo and Redo, and FieldRegion's match,
 * unmatch and page methods keep the field tree, navigation chain and events consistent.
 */
using System;
using System.Linq;
using System.Windows;
using Torlatix.WelleLia.WebStations.Verification;
using Xunit;

namespace Verification.Tests
{
    // Adding and deleting instances of a repetitive group, with undo and redo, and region edits.
    public class InstanceTests
    {
        [Fact]
        public void AddedInstanceIsEmptyAndUndoRemovesIt()
        {
            VerificationDocument document = TestDocument.Load(TestDocument.Xml());
            // Descendants[0] is the section, and its third child is the LineItems group.
            var lineItems = (DocumentGroup)document.Root.Descendants[0].GetDescendant(2);
            int added = -1;
            lineItems.DescendantAdded += (s, e) => added = e.Index;

            // The new instance goes in at index 1, between Bolts and Nuts. The operation is
            // created after the insert only to record it, so the count is 3, not 4.
            DocumentField instance = lineItems.AddInstance(1, null);
            var operation = new AddGroupInstanceOperation(lineItems, instance, 1);

            Assert.Equal(1, added);
            Assert.Equal(3, lineItems.Descendants.Count);
            Assert.True(instance.IsInstance);
            var description = Assert.IsType<DocumentTextField>(instance.Descendants.Single());
            Assert.Equal(string.Empty, description.Text);
            Assert.Same(description, instance.NextField);
            // The chain is relinked: from the new Description it passes to the Nuts instance and
            // then to that instance's Description.
            Assert.Equal("Nuts", ((DocumentTextField)description.NextField.NextField).Text);

            operation.Undo();
            Assert.Equal(new[] { "Bolts", "Nuts" }, lineItems.Descendants.Select(i => ((DocumentTextField)i.GetDescendant(0)).Text));
            // Redo puts back the same instance object at the same index.
            operation.Redo();
            Assert.Same(instance, lineItems.GetDescendant(1));
        }

        [Fact]
        public void OnlyAnInstanceGroupTakesInstances()
        {
            VerificationDocument document = TestDocument.Load(TestDocument.Xml());
            var section = (DocumentGroup)document.Root.Descendants[0];

            // The section is a group but not an instance group, so both calls throw.
            Assert.Throws<InvalidOperationException>(() => section.AddInstance());
            Assert.Throws<InvalidOperationException>(() => section.RemoveInstance(0));
        }

        [Fact]
        public void RegionIsMatchedAndUnmatchedWithoutLosingItsPlace()
        {
            VerificationDocument document = TestDocument.Load(TestDocument.Xml());
            var number = document.Root.Descendants[0].GetDescendant(0);
            FieldRegion region = number.Regions[0];
            int changes = 0;
            number.RegionChanged += (s, e) => changes++;

            // MatchRegion returns a new region with the given rectangle but the same id and page.
            // Only SetRegion raises RegionChanged, so the count is 1.
            FieldRegion moved = region.MatchRegion(new[] { new Rect(15, 25, 100, 20) });
            number.SetRegion(moved, 0);
            // The unmatched copy is never set on the field, so the field keeps the moved region
            // and no further change event fires.
            FieldRegion unmatched = moved.UnmatchRegion();

            Assert.Equal(new[] { "r11", "r11" }, new[] { moved.Id, unmatched.Id });
            Assert.Equal(100, moved.PageId);
            Assert.Same(moved, number.Regions.Single());
            Assert.Equal(1, changes);
            Assert.False(unmatched.IsMatched);
            Assert.Equal(FieldRegionStatus.Unmatched, unmatched.Status);
            Assert.Empty(unmatched.Rectangles);

            // An empty id and page -1 make a region that has no page yet.
            var pageless = new FieldRegion("", -1, FieldRegionStatus.Matched, true, new Rect(0, 0, 1, 1));
            pageless.UpdatePageId(number);
            Assert.Equal(100, pageless.PageId); // the first page of the field's section
        }
    }
}
