// Data types of the application-server API that the proxy uses and the first commit lacks
// (the same wire shapes as the other web-reference proxy of the system).
namespace Torlatix.WelleLia.WebStations.Verification.ApplicationServerApi {

    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class Batch {
        /// <summary>
        /// Id and the other ints such as BatchTypeId are plain keys, not object links, so joining a
        /// Batch to its BatchType means matching BatchTypeId against BatchType.Id.
        /// </summary>
        public int Id { get; set; }
        public string Name { get; set; }
        public int BatchTypeId { get; set; }
        public int Priority { get; set; }
        public string Description { get; set; }
        /// <summary>
        /// IsNullable=true on the array makes a null Properties go out as an element marked xsi:nil
        /// instead of being left out, while IsNullable=false on the items keeps null entries from
        /// being written, so an array such as [a, null, b] comes back with two items.
        /// </summary>
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        public RegistrationProperty[] Properties { get; set; }
        /// <summary>
        /// Serialized as its own element; nothing in this class ties it to Properties.Length, so
        /// code that replaces or resizes Properties has to set this count as well if readers rely
        /// on it.
        /// </summary>
        public int PropertiesCount { get; set; }
    }

    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class BatchTypeIdentity {
        /// <summary>
        /// Carries only the two keys, with no name or property definitions; BatchType holds those,
        /// so matching on Id is how the two are joined.
        /// </summary>
        public int Id { get; set; }
        public int ProjectId { get; set; }
    }

    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class RegistrationPropertyDef {
        public int Id { get; set; }
        public string Name { get; set; }
        /// <summary>
        /// A bool defaults to false, so a definition whose XML lacks IsRequired deserializes as not
        /// required.
        /// </summary>
        public bool IsRequired { get; set; }
    }

    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class BatchType {
        public int Id { get; set; }
        public string Name { get; set; }
        public string Description { get; set; }
        [System.Xml.Serialization.XmlArrayItemAttribute(IsNullable=false)]
        [System.Xml.Serialization.XmlArrayAttribute(IsNullable=true)]
        public RegistrationPropertyDef[] PropertyDefs { get; set; }
        /// <summary>
        /// Like Batch.PropertiesCount, this count is separate from PropertyDefs.Length and must be
        /// kept in step by whoever fills the array.
        /// </summary>
        public int PropertyDefsCount { get; set; }
    }

    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class Template {
        public int Id { get; set; }
        public string Name { get; set; }
        public int Version { get; set; }
        /// <summary>
        /// When the XML has no IsDisabled element, the property keeps its default false, so the
        /// template reads as enabled.
        /// </summary>
        public bool IsDisabled { get; set; }
    }

    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class ProcessingStageExt {
        public int Id { get; set; }
        /// <summary>
        /// ExternalId is the only member ProcessingStage lacks; the two classes share no base type,
        /// so code that accepts both shapes needs separate paths or a copy between them.
        /// </summary>
        public int ExternalId { get; set; }
        public int ProjectId { get; set; }
        public int BatchTypeId { get; set; }
        public int Type { get; set; }
        public string Name { get; set; }
    }

    [System.SerializableAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(Namespace="urn:http://www.torlatix.com/WelleLia")]
    public partial class ProcessingStage {
        public int Id { get; set; }
        public int ProjectId { get; set; }
        public int BatchTypeId { get; set; }
        /// <summary>
        /// Type is a plain int; to compare it with ProcessingStageType, cast it:
        /// (ProcessingStageType)500 is Verification, and a code with no member, such as 250, casts
        /// without error to an unnamed value.
        /// </summary>
        public int Type { get; set; }
        public string Name { get; set; }
    }

    /// <summary>
    /// Processing stage type codes as the server reports them (TaskExt.StageType and the e-form
    /// stage). ManualDataEntry is the data-verification stage; eFormsVerification the verification
    /// of e-form tasks, which the data-verification application handles as well.
    /// </summary>
    public enum ProcessingStageType {
        /// <summary>
        /// Invalid is the only negative member and Any is 0, the default of the enum type, so an
        /// unset ProcessingStageType field reads as Any, not Invalid.
        /// </summary>
        Invalid = -1,
        Any = 0,
        Import = 100,
        Rescanning = 150,
        Recognition = 200,
        DocumentAssembly = 300,
        /// <summary>
        /// Pre- and post-processing codes sit 10 below and above their stage: 390, 400 and 410
        /// around ManualDataEntry, and 490, 500 and 510 around Verification, so a test such as code
        /// &gt;= 390 &amp;&amp; code &lt;= 410 takes in all three.
        /// </summary>
        ManualDataEntryPreProcessing = 390,
        ManualDataEntry = 400,
        ManualDataEntryPostProcessing = 410,
        VerificationPreProcessing = 490,
        Verification = 500,
        VerificationPostProcessing = 510,
        eFormsVerification = 550,
        BatchIntegrity = 600,
        ExportConfirmation = 700,
        Export = 800,
        Processed = 900,
        Exceptions = 1000,
        /// <summary>
        /// Values rise in the order declared, from Invalid at -1 to UserDefined at 2000, so numeric
        /// comparisons follow this listing.
        /// </summary>
        UserDefined = 2000,
    }
}
