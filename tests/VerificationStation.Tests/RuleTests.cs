/*
 * Checks the helpers the station's pages rest on. These are RoleProperties packed into a string
 * and back, and queue stage ids joined into and split from an underscore string. It also covers
 * BatchTypeXmlParser on a full and on a sparse batch type, and NaturalSortComparer. Each test
 * calls the helper directly, with no server.
 */
using System.Linq;
using System.Xml.Linq;
using Torlatix.WelleLia.WebStations.Verification;
using Xunit;

namespace VerificationStation.Tests
{
    /// <summary>The rules that the station's jobs rest on.</summary>
    public class RuleTests
    {
        [Fact]
        public void RoleSurvivesItsPackedFormAndBadFormsGiveNone()
        {
            // 256 | 1024 are permission bits that the asserts identify as BatchListBrowsing and
            // BatchModification. PriorityChange is not among them.
            var role = RoleProperties.Deserialize(new RoleProperties(6, "Shift Lead", 256 | 1024).Serialize());
            Assert.Equal(6, role.Type);
            Assert.Equal("Shift Lead", role.Name);
            Assert.True(role.HasAllPermissions(RolePermissions.BatchListBrowsing | RolePermissions.BatchModification));
            Assert.False(role.HasAnyPermission(RolePermissions.PriorityChange));
            // A string holding only the type, a non-numeric type, or an empty string all
            // deserialize to null instead of throwing.
            Assert.Null(RoleProperties.Deserialize("6"));
            Assert.Null(RoleProperties.Deserialize("x 1 name"));
            Assert.Null(RoleProperties.Deserialize(""));
        }

        [Fact]
        public void QueueStageIdsRoundTripAndSkipJunk()
        {
            // Each id gets a leading underscore, so 100 and 200 give "_100_200", and splitting
            // gives back the same ids.
            Assert.Equal("_100_200", QueueDescription.StageIdsToString(new[] { 100, 200 }));
            Assert.Equal(new[] { 100, 200 }, QueueDescription.StringToStageIds("_100_200"));
            // The non-numeric piece x is skipped and 7 is kept.
            Assert.Equal(new[] { 7 }, QueueDescription.StringToStageIds("_x_7"));
            Assert.Empty(QueueDescription.StringToStageIds(string.Empty));
        }

        [Fact]
        public void BatchTypeDefinitionIsParsed()
        {
            XNamespace bt = "http://www.torlatix.com/WelleLia/BatchType";
            // A full batch type. The priority is written as the text "high". Stage 500 is a
            // verification stage with one edge to Exceptions stage 1000. There is also a Rotate90
            // option, one required registration property and one selected definition.
            var xml = new XDocument(new XElement(bt + "BatchType", new XAttribute("name", "Invoices"), new XAttribute("defaultPriority", "high"),
                new XElement(bt + "RoutingSchema", new XAttribute("deleteExportedDocumentsImmediately", "true"), new XAttribute("deleteExportedDocumentsDelay", "5"),
                    new XElement(bt + "Stages",
                        new XElement(bt + "Stage", new XAttribute("id", "500"), new XAttribute("type", "Verification"), new XAttribute("name", "Verification"),
                            new XElement(bt + "Edges", new XElement(bt + "Edge", new XAttribute("destination", "1000")))),
                        new XElement(bt + "Stage", new XAttribute("id", "1000"), new XAttribute("type", "Exceptions"), new XAttribute("name", "Exceptions")))),
                new XElement(bt + "ImageProcessingOptions", new XAttribute("rotate", "Rotate90")),
                new XElement(bt + "RegistrationProperties", new XElement(bt + "Property", new XAttribute("name", "Supplier"), new XAttribute("isRequired", "true"))),
                new XElement(bt + "SelectedDefinitions", new XElement(bt + "Definition", new XAttribute("id", "3"), new XAttribute("name", "Invoice")))));

            // The id 7 comes from the constructor, since the XML carries no id.
            BatchTypeProperties type = new BatchTypeXmlParser(xml, 7).Parse();

            Assert.Equal(7, type.Id);
            Assert.Equal("Invoices", type.Name);
            Assert.Equal(TaskPriority.High, type.DefaultPriority);
            Assert.Equal(PageRotation.Degree90, type.ImageRotation);
            // deleteExportedDocumentsImmediately in the routing schema is read into
            // DeleteProcessedBatchesImmediately.
            Assert.True(type.DeleteProcessedBatchesImmediately);
            // The edge's destination becomes stage 500's only routing exit.
            Assert.Equal(new[] { 1000 }, type.FindProcessingStage(500).RoutingExitIds.ToArray());
            Assert.Equal(ProcessingStageType.Exceptions, type.FindProcessingStage(1000).StageType);
            Assert.True(type.RegistrationProperties["Supplier"]);
            // SelectedDefinitions is keyed by the definition id, so id 3 gives the name Invoice.
            Assert.Equal("Invoice", type.SelectedDefinitions[3]);
        }

        [Fact]
        public void UnknownPriorityAndRotationFallBack()
        {
            XNamespace bt = "http://www.torlatix.com/WelleLia/BatchType";
            // "urgent" is not a known priority, and there is no ImageProcessingOptions or
            // RegistrationProperties element, so the fallbacks below are expected.
            var xml = new XDocument(new XElement(bt + "BatchType", new XAttribute("name", "Plain"), new XAttribute("defaultPriority", "urgent"),
                new XElement(bt + "RoutingSchema", new XAttribute("deleteExportedDocumentsImmediately", "false"),
                    new XElement(bt + "Stages", new XElement(bt + "Stage", new XAttribute("id", "100"), new XAttribute("type", "Import"), new XAttribute("name", "Import"))))));

            BatchTypeProperties type = new BatchTypeXmlParser(xml, 1).Parse();

            Assert.Equal(TaskPriority.Normal, type.DefaultPriority);
            Assert.Equal(PageRotation.None, type.ImageRotation);
            Assert.Empty(type.RegistrationProperties);
        }

        [Fact]
        public void NaturalSortPutsNumbersInOrder()
        {
            // A plain string sort would give page1, page10, page2. The comparer must compare digit
            // runs as numbers.
            var names = new[] { "page10", "page2", "page1" }.OrderBy(n => n, new NaturalSortComparer()).ToArray();
            Assert.Equal(new[] { "page1", "page2", "page10" }, names);
        }
    }
}
