' Declares the message types that a SOAP web-service client exchanges with an application server,
' and the argument objects handed to callbacks when its asynchronous calls finish. The data
' classes (documents, pages, batches, batch types, templates, processing stages, files) are plain
' property bags: each public property reads or writes one private field with no checks, and
' XmlSerializer maps them to and from XML elements in one shared XML namespace. Each
' event-argument class wraps the object array from a finished asynchronous call. Reading its
' Result first rethrows any stored error or cancellation, then casts the first array element to
' the call's return type. No class keeps counts, flags or identifiers consistent with each other,
' so the caller and the server own those rules.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ApplicationServerApi
    
    ''' <summary>
    ''' Serializable lets the class go through binary or remoting serialization as well as XML.
    ''' DebuggerStepThrough makes the debugger step over these trivial accessors.
    ''' DesignerCategory("code") keeps Visual Studio from opening the class in a designer. XmlType
    ''' places the type's elements in the service's XML namespace, and every class below uses the
    ''' same namespace, so a changed namespace in one place would stop that type from matching what
    ''' the server sends.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:http://www.torlatix.com/WelleLia")>  _
    Public Class Document2
        
        ''' <summary>
        ''' Every private field here is a backing store for exactly one public property. The
        ''' accessors below only copy the value in or out, with no validation, conversion or change
        ''' notification.
        ''' </summary>
        Private idField As Integer
        
        Private batchIdField As Integer
        
        Private docIndexField As Integer
        
        ''' <summary>
        ''' Holds the array reference exactly as assigned. Because VB assigns arrays by reference, a
        ''' caller that keeps the array and edits it later also changes what this object will
        ''' serialize.
        ''' </summary>
        Private pagesField() As Page2
        
        ''' <summary>
        ''' Nothing links this count to the length of pagesField. Assigning a three-item Pages array
        ''' leaves PageCount at whatever it held before (0 on a new object), so whoever fills the
        ''' object must set both.
        ''' </summary>
        Private pageCountField As Integer
        
        ''' <summary>
        ''' IsProcessed, HasProcessingErrors and HasDocumentErrors are separate booleans. Any
        ''' combination, including processed and error flags both True, can be stored and sent.
        ''' </summary>
        Private isProcessedField As Boolean
        
        Private hasProcessingErrorsField As Boolean
        
        Private hasDocumentErrorsField As Boolean
        
        ''' <summary>
        ''' As a reference type with no IsNullable setting, a Nothing value here makes XmlSerializer
        ''' leave the ErrorText element out entirely, and a missing element reads back as Nothing.
        ''' </summary>
        Private errorTextField As String
        
        ''' <summary>
        ''' Unlike most identifiers in this class, this one is a String, so it can carry non-numeric
        ''' values and can be Nothing (omitted from the XML), while the Integer ids always have a
        ''' value.
        ''' </summary>
        Private externalIdField As String
        
        ''' <summary>
        ''' Same storage rule as pagesField: the array is kept by reference, and its length is not
        ''' tied to propertiesCountField.
        ''' </summary>
        Private propertiesField() As RegistrationProperty
        
        ''' <summary>
        ''' Kept independently of the Properties array. For example, two RegistrationProperty items
        ''' with PropertiesCount left at 0 are serialized as exactly that, with no correction.
        ''' </summary>
        Private propertiesCountField As Integer
        
        Private priorityField As Integer
        
        Private fileVersionField As Integer
        
        Private ownerIdField As Integer
        
        ''' <summary>
        ''' An Integer, in contrast to the String ExternalId above. Its value is passed through
        ''' unchanged and is never checked against any stage list here.
        ''' </summary>
        Private stageExternalIdField As Integer
        
        Private taskIdField As Integer
        
        ''' <summary>
        ''' The three symbol counters are stored independently. Values such as Uncertain 7,
        ''' Verification 12 and Total 5 are accepted and serialized as given, because nothing
        ''' compares them or requires the parts to fit within the total.
        ''' </summary>
        Private uncertainSymbolsField As Integer
        
        Private verificationSymbolsField As Integer
        
        Private totalSymbolsField As Integer
        
        ''' <summary>
        ''' HasErrors is not computed from HasProcessingErrors, HasDocumentErrors or
        ''' HasAssemblingErrors. Each flag is whatever was last assigned or deserialized.
        ''' </summary>
        Private hasErrorsField As Boolean
        
        Private hasWarningsField As Boolean
        
        Private hasAssemblingErrorsField As Boolean
        
        Private hasAttachmentsField As Boolean
        
        ''' <summary>
        ''' A plain Integer carried through untouched. No bit in it is read or interpreted by any
        ''' code in these classes.
        ''' </summary>
        Private flagsField As Integer
        
        ''' <summary>
        ''' Integer and Boolean properties have no companion Specified member, so XmlSerializer
        ''' always writes them. A value left at its default is sent as 0 or false, and the receiver
        ''' cannot tell it apart from an explicit 0 or false.
        ''' </summary>
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property BatchId() As Integer
            Get
                Return Me.batchIdField
            End Get
            Set
                Me.batchIdField = value
            End Set
        End Property
        
        Public Property DocIndex() As Integer
            Get
                Return Me.docIndexField
            End Get
            Set
                Me.docIndexField = value
            End Set
        End Property
        
        ''' <summary>
        ''' IsNullable on the array means a Nothing Pages value is written as an empty element
        ''' marked xsi:nil rather than omitted. IsNullable:=false on the items means Nothing entries
        ''' inside the array are skipped. For example, an array of {page, Nothing, page} serializes
        ''' as two Page2 elements, so the received array has length 2, not 3.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false),  _
         System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true)>  _
        Public Property Pages() As Page2()
            Get
                Return Me.pagesField
            End Get
            Set
                Me.pagesField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A reader should not assume PageCount equals Pages.Length. The two arrive as separate XML
        ''' elements and are stored without comparison.
        ''' </summary>
        Public Property PageCount() As Integer
            Get
                Return Me.pageCountField
            End Get
            Set
                Me.pageCountField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Default False on a new object. Because Booleans are always serialized, an unset flag is
        ''' still sent as false.
        ''' </summary>
        Public Property IsProcessed() As Boolean
            Get
                Return Me.isProcessedField
            End Get
            Set
                Me.isProcessedField = value
            End Set
        End Property
        
        Public Property HasProcessingErrors() As Boolean
            Get
                Return Me.hasProcessingErrorsField
            End Get
            Set
                Me.hasProcessingErrorsField = value
            End Set
        End Property
        
        Public Property HasDocumentErrors() As Boolean
            Get
                Return Me.hasDocumentErrorsField
            End Get
            Set
                Me.hasDocumentErrorsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Free text stored verbatim. It can be set whether or not any error flag is True, because
        ''' the code links neither to the other.
        ''' </summary>
        Public Property ErrorText() As String
            Get
                Return Me.errorTextField
            End Get
            Set
                Me.errorTextField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Replacing the value only swaps the string reference. Strings are immutable in .NET, so
        ''' no other holder of the old value is affected.
        ''' </summary>
        Public Property ExternalId() As String
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Carries the same nil and item rules as Pages. The order in which the two attributes are
        ''' listed has no effect on serialization.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
         System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property Properties() As RegistrationProperty()
            Get
                Return Me.propertiesField
            End Get
            Set
                Me.propertiesField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Independent of Properties.Length, in the same way as PageCount. Keep the two in step by
        ''' hand when building a Document2 to send.
        ''' </summary>
        Public Property PropertiesCount() As Integer
            Get
                Return Me.propertiesCountField
            End Get
            Set
                Me.propertiesCountField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored as any Integer, including negatives or zero. No range or ordering meaning is
        ''' enforced here.
        ''' </summary>
        Public Property Priority() As Integer
            Get
                Return Me.priorityField
            End Get
            Set
                Me.priorityField = value
            End Set
        End Property
        
        Public Property FileVersion() As Integer
            Get
                Return Me.fileVersionField
            End Get
            Set
                Me.fileVersionField = value
            End Set
        End Property
        
        Public Property OwnerId() As Integer
            Get
                Return Me.ownerIdField
            End Get
            Set
                Me.ownerIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Setting this only stores the number. Nothing here checks that a matching stage exists.
        ''' </summary>
        Public Property StageExternalId() As Integer
            Get
                Return Me.stageExternalIdField
            End Get
            Set
                Me.stageExternalIdField = value
            End Set
        End Property
        
        Public Property TaskId() As Integer
            Get
                Return Me.taskIdField
            End Get
            Set
                Me.taskIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Counts can be negative or exceed TotalSymbols, because the setter accepts any Integer.
        ''' Any percentage worked out from them must guard against TotalSymbols being 0.
        ''' </summary>
        Public Property UncertainSymbols() As Integer
            Get
                Return Me.uncertainSymbolsField
            End Get
            Set
                Me.uncertainSymbolsField = value
            End Set
        End Property
        
        Public Property VerificationSymbols() As Integer
            Get
                Return Me.verificationSymbolsField
            End Get
            Set
                Me.verificationSymbolsField = value
            End Set
        End Property
        
        Public Property TotalSymbols() As Integer
            Get
                Return Me.totalSymbolsField
            End Get
            Set
                Me.totalSymbolsField = value
            End Set
        End Property
        
        Public Property HasErrors() As Boolean
            Get
                Return Me.hasErrorsField
            End Get
            Set
                Me.hasErrorsField = value
            End Set
        End Property
        
        Public Property HasWarnings() As Boolean
            Get
                Return Me.hasWarningsField
            End Get
            Set
                Me.hasWarningsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Like the other Has flags, this is stored independently and is not derived from ErrorText
        ''' or any count.
        ''' </summary>
        Public Property HasAssemblingErrors() As Boolean
            Get
                Return Me.hasAssemblingErrorsField
            End Get
            Set
                Me.hasAssemblingErrorsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Not tied to any array or file member in this class. It is whatever value the sender
        ''' supplied.
        ''' </summary>
        Public Property HasAttachments() As Boolean
            Get
                Return Me.hasAttachmentsField
            End Get
            Set
                Me.hasAttachmentsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Reading Flags returns the raw Integer. Bit tests such as Flags And mask have to be done
        ''' by the caller, since no helper here defines masks.
        ''' </summary>
        Public Property Flags() As Integer
            Get
                Return Me.flagsField
            End Get
            Set
                Me.flagsField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds the same Id, page and status members as Document2 by name, but the two classes share
    ''' no base type and use different page types (Page and Page2). Converting between them means
    ''' copying the matching properties one by one, and the extra Document2 members have nowhere to
    ''' go.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:http://www.torlatix.com/WelleLia")>  _
    Public Class Document
        
        ''' <summary>
        ''' Backing field for Id. Always written to XML, so 0 is sent when unset.
        ''' </summary>
        Private idField As Integer
        
        ''' <summary>
        ''' Typed as Page, not Page2, so a Page2 array cannot be assigned here without converting
        ''' each element.
        ''' </summary>
        Private pagesField() As Page
        
        Private pageCountField As Integer
        
        Private isProcessedField As Boolean
        
        Private hasProcessingErrorsField As Boolean
        
        Private hasDocumentErrorsField As Boolean
        
        Private errorTextField As String
        
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Serializes as an xsi:nil element when Nothing. Nothing items inside a non-empty array
        ''' are dropped, which can shorten the array the other side receives.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true),  _
         System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false)>  _
        Public Property Pages() As Page()
            Get
                Return Me.pagesField
            End Get
            Set
                Me.pagesField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Not recalculated when Pages changes. A client reading results should decide whether to
        ''' trust PageCount or Pages.Length.
        ''' </summary>
        Public Property PageCount() As Integer
            Get
                Return Me.pageCountField
            End Get
            Set
                Me.pageCountField = value
            End Set
        End Property
        
        Public Property IsProcessed() As Boolean
            Get
                Return Me.isProcessedField
            End Get
            Set
                Me.isProcessedField = value
            End Set
        End Property
        
        Public Property HasProcessingErrors() As Boolean
            Get
                Return Me.hasProcessingErrorsField
            End Get
            Set
                Me.hasProcessingErrorsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Stored separately from HasProcessingErrors and ErrorText. No combination is rejected.
        ''' </summary>
        Public Property HasDocumentErrors() As Boolean
            Get
                Return Me.hasDocumentErrorsField
            End Get
            Set
                Me.hasDocumentErrorsField = value
            End Set
        End Property
        
        Public Property ErrorText() As String
            Get
                Return Me.errorTextField
            End Get
            Set
                Me.errorTextField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Pairs a name string with raw content bytes. Neither member is checked, so a File can carry a
    ''' Nothing name, an empty array or Nothing bytes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:http://www.torlatix.com/WelleLia")>  _
    Public Class File
        
        Private nameField As String
        
        ''' <summary>
        ''' The byte array is held by reference. Changing its contents after assignment changes what
        ''' will be encoded when the object is serialized.
        ''' </summary>
        Private bytesField() As Byte
        
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataType base64Binary makes XmlSerializer write the bytes as one Base64 text element.
        ''' Every 3 bytes become 4 characters, with '=' padding on the final group: 3 bytes give 4
        ''' characters, 5 bytes give 8, and 1 MB grows by about a third on the wire.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property Bytes() As Byte()
            Get
                Return Me.bytesField
            End Get
            Set
                Me.bytesField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Describes a batch with identifying data, a priority and registration properties. Like the
    ''' other classes, every member is a plain stored value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:http://www.torlatix.com/WelleLia")>  _
    Public Class Batch
        
        ''' <summary>
        ''' Backing field for Id. A new Batch has 0 here until it is set or read from a response.
        ''' </summary>
        Private idField As Integer
        
        Private nameField As String
        
        ''' <summary>
        ''' Stored as a bare Integer. Nothing here looks it up or checks it against any BatchType.
        ''' </summary>
        Private batchTypeIdField As Integer
        
        ''' <summary>
        ''' Any Integer is accepted. No default other than 0 is applied.
        ''' </summary>
        Private priorityField As Integer
        
        ''' <summary>
        ''' A Nothing description is omitted from the XML. An empty string is written as an empty
        ''' element, so the two read back differently.
        ''' </summary>
        Private descriptionField As String
        
        ''' <summary>
        ''' Same rules as Document2's properties array: kept by reference and not tied to the count
        ''' field.
        ''' </summary>
        Private propertiesField() As RegistrationProperty
        
        Private propertiesCountField As Integer
        
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        Public Property BatchTypeId() As Integer
            Get
                Return Me.batchTypeIdField
            End Get
            Set
                Me.batchTypeIdField = value
            End Set
        End Property
        
        Public Property Priority() As Integer
            Get
                Return Me.priorityField
            End Get
            Set
                Me.priorityField = value
            End Set
        End Property
        
        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A Nothing array is sent as a nil element, and Nothing entries in a non-empty array are
        ''' left out of the output.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false),  _
         System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true)>  _
        Public Property Properties() As RegistrationProperty()
            Get
                Return Me.propertiesField
            End Get
            Set
                Me.propertiesField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Must be kept in step with Properties by whoever builds the object. Sending three
        ''' properties with a count of 2 is neither corrected nor detected here.
        ''' </summary>
        Public Property PropertiesCount() As Integer
            Get
                Return Me.propertiesCountField
            End Get
            Set
                Me.propertiesCountField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds only two integers, so it is a lightweight key rather than a full description of a
    ''' batch type. Both default to 0 when not supplied.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:http://www.torlatix.com/WelleLia")>  _
    Public Class BatchTypeIdentity
        
        Private idField As Integer
        
        Private projectIdField As Integer
        
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property ProjectId() As Integer
            Get
                Return Me.projectIdField
            End Get
            Set
                Me.projectIdField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Defines one registration property slot: its id, its name and whether it is marked required.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:http://www.torlatix.com/WelleLia")>  _
    Public Class RegistrationPropertyDef
        
        Private idField As Integer
        
        Private nameField As String
        
        ''' <summary>
        ''' Only records the requirement. Nothing here checks that a Batch or Document2 actually
        ''' carries a value for a definition whose flag is True.
        ''' </summary>
        Private isRequiredField As Boolean
        
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        Public Property IsRequired() As Boolean
            Get
                Return Me.isRequiredField
            End Get
            Set
                Me.isRequiredField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Combines a batch type's identity and text with its list of property definitions.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:http://www.torlatix.com/WelleLia")>  _
    Public Class BatchType
        
        Private idField As Integer
        
        Private nameField As String
        
        Private descriptionField As String
        
        ''' <summary>
        ''' Held by reference like the other arrays. Its length and propertyDefsCountField are
        ''' independent.
        ''' </summary>
        Private propertyDefsField() As RegistrationPropertyDef
        
        Private propertyDefsCountField As Integer
        
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        Public Property Description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Definitions arrive as a nullable array whose Nothing items are skipped on output. A
        ''' received array therefore never contains Nothing entries, though the array itself may be
        ''' Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute(IsNullable:=false),  _
         System.Xml.Serialization.XmlArrayAttribute(IsNullable:=true)>  _
        Public Property PropertyDefs() As RegistrationPropertyDef()
            Get
                Return Me.propertyDefsField
            End Get
            Set
                Me.propertyDefsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Not derived from PropertyDefs.Length. For example, five definitions can arrive alongside
        ''' a count of 0 if the sender set it that way.
        ''' </summary>
        Public Property PropertyDefsCount() As Integer
            Get
                Return Me.propertyDefsCountField
            End Get
            Set
                Me.propertyDefsCountField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Stores an id, a name, a version number and a disabled flag. No member depends on another.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:http://www.torlatix.com/WelleLia")>  _
    Public Class Template
        
        Private idField As Integer
        
        Private nameField As String
        
        ''' <summary>
        ''' Version is just an Integer. Nothing here orders or compares versions.
        ''' </summary>
        Private versionField As Integer
        
        ''' <summary>
        ''' Setting this only records the flag. It does not stop a disabled template from being
        ''' referenced elsewhere.
        ''' </summary>
        Private isDisabledField As Boolean
        
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        Public Property Version() As Integer
            Get
                Return Me.versionField
            End Get
            Set
                Me.versionField = value
            End Set
        End Property
        
        Public Property IsDisabled() As Boolean
            Get
                Return Me.isDisabledField
            End Get
            Set
                Me.isDisabledField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds the same members as ProcessingStage plus ExternalId, again without inheritance. Code
    ''' that handles both types must treat them separately.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:http://www.torlatix.com/WelleLia")>  _
    Public Class ProcessingStageExt
        
        Private idField As Integer
        
        ''' <summary>
        ''' An Integer here, unlike Document2.ExternalId, which is a String. Moving values between
        ''' the two needs an explicit conversion.
        ''' </summary>
        Private externalIdField As Integer
        
        Private projectIdField As Integer
        
        Private batchTypeIdField As Integer
        
        ''' <summary>
        ''' Stored as a raw Integer with no enumeration attached. Its meaning is not interpreted in
        ''' this code.
        ''' </summary>
        Private typeField As Integer
        
        Private nameField As String
        
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property ExternalId() As Integer
            Get
                Return Me.externalIdField
            End Get
            Set
                Me.externalIdField = value
            End Set
        End Property
        
        Public Property ProjectId() As Integer
            Get
                Return Me.projectIdField
            End Get
            Set
                Me.projectIdField = value
            End Set
        End Property
        
        Public Property BatchTypeId() As Integer
            Get
                Return Me.batchTypeIdField
            End Get
            Set
                Me.batchTypeIdField = value
            End Set
        End Property
        
        Public Property Type() As Integer
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' The plain stage type, without the ExternalId member that ProcessingStageExt adds. Every
    ''' member is stored as given.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.36392"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:http://www.torlatix.com/WelleLia")>  _
    Public Class ProcessingStage
        
        Private idField As Integer
        
        Private projectIdField As Integer
        
        Private batchTypeIdField As Integer
        
        ''' <summary>
        ''' Raw Integer, serialized even when 0. No enumeration constrains it.
        ''' </summary>
        Private typeField As Integer
        
        Private nameField As String
        
        Public Property Id() As Integer
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
        
        Public Property ProjectId() As Integer
            Get
                Return Me.projectIdField
            End Get
            Set
                Me.projectIdField = value
            End Set
        End Property
        
        Public Property BatchTypeId() As Integer
            Get
                Return Me.batchTypeIdField
            End Get
            Set
                Me.batchTypeIdField = value
            End Set
        End Property
        
        Public Property Type() As Integer
            Get
                Return Me.typeField
            End Get
            Set
                Me.typeField = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Each class from here down follows one pattern. The client builds it when an asynchronous
    ''' call finishes, passing the call's object results, any exception, a cancelled flag and the
    ''' caller's user state. Callbacks then read Result. AsyncCompletedEventArgs supplies the Error,
    ''' Cancelled and UserState members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class OpenSessionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' The reply values from the completed call. Only element 0 is ever read, so any further
        ''' elements are kept but ignored.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend restricts construction to the same assembly. The array is stored by reference
        ''' without copying or checks, so a Nothing or empty array fails only later, when Result
        ''' indexes it.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Reading Result when the call failed or was cancelled throws instead of returning a
        ''' value, so check Error and Cancelled first if a throw is not wanted.
        ''' </summary>
        Public ReadOnly Property Result() As Integer
            Get
                ' AsyncCompletedEventArgs throws InvalidOperationException if Cancelled is True,
                ' and TargetInvocationException wrapping Error if Error is set. Without this step,
                ' callers could read a meaningless default after a failure.
                Me.RaiseExceptionIfNecessary
                ' CType on a boxed Integer unboxes it. A Nothing element converts to 0, so a
                ' missing value reads as 0 rather than throwing.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class OpenSessionExCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Same pattern as the other event-argument classes. The exception and cancellation state
        ''' go to the base class, and the results stay here for Result.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns the first reply value as an Integer, with Nothing mapped to 0.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetProjectsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Stores the array for later casting. No work happens at construction, so a bad element
        ''' shows up only when Result is read.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Project()
            Get
                Me.RaiseExceptionIfNecessary
                ' An array result is cast by reference. Nothing stays Nothing and is not turned
                ' into an empty array, so callers must handle both Nothing and length 0.
                Return CType(Me.results(0),Project())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetProjectsForUserCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Project()
            Get
                Me.RaiseExceptionIfNecessary
                ' Same shape as GetProjects. The element must be a Project array, or the cast
                ' raises InvalidCastException.
                Return CType(Me.results(0),Project())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetProcessingStagesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ProcessingStage()
            Get
                Me.RaiseExceptionIfNecessary
                ' The cast returns the same array instance stored in results, so edits through
                ' Result are visible to anyone else holding it.
                Return CType(Me.results(0),ProcessingStage())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetProcessingStagesExtCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As ProcessingStageExt()
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns ProcessingStageExt items, which carry ExternalId. The plain
                ' GetProcessingStages result uses a different array type, so the two are not
                ' interchangeable.
                Return CType(Me.results(0),ProcessingStageExt())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetTemplatesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Template()
            Get
                Me.RaiseExceptionIfNecessary
                ' Only after RaiseExceptionIfNecessary passes does this cast the first element to
                ' a Template array. Nothing passes through unchanged.
                Return CType(Me.results(0),Template())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetBatchTypeTemplatesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer()
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns an Integer array, not Template objects. A Nothing element stays Nothing
                ' here, unlike the scalar Integer results, which become 0.
                Return CType(Me.results(0),Integer())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class OpenProjectCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Scalar Integer result. A Nothing reply element reads as 0, indistinguishable
                ' from a real 0.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetBatchTypesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As BatchType()
            Get
                Me.RaiseExceptionIfNecessary
                ' Yields the BatchType array from the reply. Each item's PropertyDefs may itself
                ' be Nothing.
                Return CType(Me.results(0),BatchType())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetAllowedBatchTypesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As BatchTypeIdentity()
            Get
                Me.RaiseExceptionIfNecessary
                ' Items are BatchTypeIdentity, so only Id and ProjectId are available, not names
                ' or property definitions.
                Return CType(Me.results(0),BatchTypeIdentity())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class AddNewBatchCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' The Integer is whatever the reply's first element held. No check here that it is
                ' positive or non-zero.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class DeleteBatchCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' CType to Boolean turns a Nothing element into False, so a missing reply value
                ' reads the same as an explicit false.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class AddNewDocumentCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Read the same way as AddNewBatch: rethrow first, then unbox, with Nothing giving
                ' 0.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class AddNewEmptyDocumentCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Scalar Integer. The value is read from element 0 only.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class AddNewPageCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' The same rethrow-then-unbox sequence. Reading Result twice repeats the check and
                ' the cast, but no state changes.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetBatchPercentCompletedCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Integer
            Get
                Me.RaiseExceptionIfNecessary
                ' Returned as a raw Integer. No range such as 0 to 100 is enforced or clamped
                ' here.
                Return CType(Me.results(0),Integer)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetDocumentsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Document()
            Get
                Me.RaiseExceptionIfNecessary
                ' Items are Document, the smaller type. Document2-only members are not present in
                ' this result.
                Return CType(Me.results(0),Document())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetDocuments2CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Document2()
            Get
                Me.RaiseExceptionIfNecessary
                ' Items are Document2, so each one includes the extra counters and flags, all with
                ' the independence rules described above.
                Return CType(Me.results(0),Document2())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetDocumentResultsListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String()
            Get
                Me.RaiseExceptionIfNecessary
                ' A String array. Individual entries can be Nothing if the reply contained them,
                ' since no filtering happens in this cast.
                Return CType(Me.results(0),String())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class LoadDocumentResultCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As File
            Get
                Me.RaiseExceptionIfNecessary
                ' Returns one File object, or Nothing. Its Bytes member has already been decoded
                ' from Base64 by the time this runs.
                Return CType(Me.results(0),File)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class IsSessionExistsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Boolean
            Get
                Me.RaiseExceptionIfNecessary
                ' Same Boolean conversion rule as DeleteBatch: a Nothing element yields False.
                Return CType(Me.results(0),Boolean)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetBatchTypeCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As BatchType
            Get
                Me.RaiseExceptionIfNecessary
                ' A single BatchType rather than an array. The cast fails with
                ' InvalidCastException if element 0 holds another type.
                Return CType(Me.results(0),BatchType)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetBatchesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Batch()
            Get
                Me.RaiseExceptionIfNecessary
                ' Array of Batch, returned by reference. Nothing is possible and distinct from an
                ' empty array.
                Return CType(Me.results(0),Batch())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetBatchCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As Batch
            Get
                Me.RaiseExceptionIfNecessary
                ' A single Batch, or Nothing. Callers should test for Nothing before reading its
                ' members.
                Return CType(Me.results(0),Batch)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetDetailedBatchesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As DetailedBatch()
            Get
                Me.RaiseExceptionIfNecessary
                ' Casts to a DetailedBatch array. A wrong element type raises InvalidCastException
                ' here, after any stored error has already been rethrown.
                Return CType(Me.results(0),DetailedBatch())
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.36392"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute()>  _
    Public Class GetDetailedBatchCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As DetailedBatch
            Get
                Me.RaiseExceptionIfNecessary
                ' A single DetailedBatch. As in every Result getter here, a stored error or
                ' cancellation throws before the cast is attempted.
                Return CType(Me.results(0),DetailedBatch)
            End Get
        End Property
    End Class
End Namespace
