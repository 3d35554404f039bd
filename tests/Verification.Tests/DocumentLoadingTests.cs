/*
 * Loads the shared test document with and without its template and checks the resulting field
 * tree. It checks sections, fields, regions, repeated instances, path lookup and the
 * NextField/PreviousField chain that links fields in order.
 */
using System;
using System.Linq;
using System.Windows;
using Torlatix.WelleLia.WebStations.Verification;
using Xunit;

namespace Verification.Tests
{
    // Loading a document: the document XML and its template become the field tree the editor shows.
    public class DocumentLoadingTests
    {
        [Fact]
        public void DocumentXmlBecomesFieldTreeOfTheTemplate()
        {
            VerificationDocument document = TestDocument.Load(TestDocument.Xml());

            // A template is present, so the document counts as processed.
            Assert.False(document.IsUnprocessed);
            Assert.Equal(1, document.PageCount);
            // The root has exactly one child, a section that covers page 100.
            DocumentSection section = Assert.IsType<DocumentSection>(document.Root.Descendants.Single());
            Assert.Equal(new[] { 100 }, section.PageIds);
            Assert.Equal(new[] { "InvoiceNumber", "Vendor", "LineItems" }, section.Descendants.Select(f => f.Name));

            // GetDescendant takes the index into Descendants. Each field can reach both its
            // section and, through its root, the owning document.
            var number = (DocumentTextField)section.GetDescendant(0);
            Assert.Same(section, number.Section);
            Assert.Same(document, number.Root.Document);
            Assert.Equal("Invoice number", number.DisplayName);
            FieldRegion region = number.Regions.Single();
            Assert.True(region.IsMatched);
            Assert.Equal(new Rect(10, 20, 100, 20), region.Rectangles.Single());

            DocumentField lineItems = section.GetDescendant(2);
            Assert.Equal(TemplateFieldType.InstanceGroup, lineItems.TemplateField.Type);
            // LineItems is an instance group whose instances come from the XML. The second
            // instance reports index 1, and its Description field holds "Nuts".
            Assert.True(lineItems.HasInstancesInXml);
            DocumentField secondItem = lineItems.GetDescendant(1);
            Assert.True(secondItem.IsInstance);
            Assert.Equal(1, secondItem.GetIndex());
            Assert.Equal("Nuts", ((DocumentTextField)secondItem.GetDescendant(0)).Text);
            // The path string resolves to the very same Vendor object, not a copy.
            Assert.Same(section.GetDescendant(1), document.Root.FindFieldByPath(new DocumentFieldPath("1\\12")));
        }

        [Fact]
        public void NavigationChainVisitsFieldsInDocumentOrder()
        {
            VerificationDocument document = TestDocument.Load(TestDocument.Xml());

            var names = new System.Collections.Generic.List<string>();
            // The chain starts at the section and visits fields depth first. Each group comes
            // before its children, and each line-item instance has an empty name and is followed
            // by its Description.
            for (DocumentField field = document.Root.NextField; field != null; field = field.NextField)
                names.Add(field.Name);

            Assert.Equal(new[] { "Invoice", "InvoiceNumber", "Vendor", "LineItems", "", "Description", "", "Description" },
                names.ToArray());
            // Stepping back from the section's first field lands on the section itself.
            Assert.Same(document.Root.Descendants[0], document.Root.Descendants[0].GetDescendant(0).PreviousField);
        }

        [Fact]
        public void DocumentWithoutTemplateIsUnprocessed()
        {
            var xml = TestDocument.Xml();
            var information = TestDocument.Load(xml).Information;

            // A null template leaves the document unprocessed, with no field tree and nothing to
            // verify. Page information still comes from the document information: page 100 is
            // known and page 101 gives null.
            var document = new VerificationDocument(information, null, new DocumentXmlParser(xml), xml);

            Assert.True(document.IsUnprocessed);
            Assert.Null(document.Root);
            Assert.False(document.DocumentXmlNeedsVerification);
            Assert.NotNull(document.GetPageInformation(100));
            Assert.Null(document.GetPageInformation(101));
        }
    }
}
