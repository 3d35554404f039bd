' Carries the same batch record as DetailedBatch plus an attachment flag, an error text and an
' owner id, as a flat object that XmlSerializer writes to XML and reads back through plain
' property accessors. The two classes share no base type, so code moving data between them copies
' property by property and has to handle the three extra members itself. Counts, tallies and the
' RegistrationProperty array are independent fields; nothing here keeps PropertiesCount equal to
' the array's length or checks that the tallies fit together.
Imports Microsoft.VisualBasic
Imports System
Imports System.Xml
Imports System.Xml.Serialization

Namespace ApplicationServerApi

''' <summary>
''' Serializable and DebuggerStepThrough work as on DetailedBatch: backing-field names matter to
''' field-based serializers, and stepping skips these accessors.
''' </summary>
<System.Serializable(), _
 System.ComponentModel.DesignerCategory("code"), _
 System.Diagnostics.DebuggerStepThrough(), _
 XmlType([Namespace]:="urn:http://www.torlatix.com/WelleLia"), _
 System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.0.30319.36392")> _
Public Class DetailedBatch2
    Private idField As Integer
    Private nameField As String
    Private batchTypeIdField As Integer
    Private priorityField As Integer
    Private descriptionField As String
    ''' <summary>
    ''' A Boolean that is always written as true or false; a new instance reports False until set.
    ''' </summary>
    Private hasAttachmentsField As Boolean
    ''' <summary>
    ''' Starts as Nothing and holds the caller's own array reference, so element changes the caller
    ''' makes after assignment are visible here.
    ''' </summary>
    Private propertiesField As RegistrationProperty()
    ''' <summary>
    ''' Kept by hand: assigning a five-entry array leaves this at whatever it was, 0 on a new
    ''' object.
    ''' </summary>
    Private propertiesCountField As Integer
    ''' <summary>
    ''' Stored as a Long and serialized as an xs:long number; conversion to a date is done by
    ''' whatever reads it.
    ''' </summary>
    Private creationDateField As Long
    Private documentsCountField As Integer
    Private pagesCountField As Integer
    Private recognizedSymbolsCountField As Integer
    Private verificationSymbolsCountField As Integer
    Private uncertainSymbolsCountField As Integer
    Private assembledDocumentsCountField As Integer
    Private recognizedDocumentsCountField As Integer
    Private verifiedDocumentsCountField As Integer
    Private exportedDocumentsCountField As Integer
    Private stageExternalIdField As Integer
    ''' <summary>
    ''' Nothing by default; a Nothing string produces no element, and a missing element leaves it
    ''' Nothing after reading, so an omitted element and an unset value look the same after a round
    ''' trip.
    ''' </summary>
    Private errorTextField As String
    ''' <summary>
    ''' An Integer, so it is always written and an owner that was never set arrives as 0.
    ''' </summary>
    Private ownerIdField As Integer

    Public Property Id() As Integer
        Get
            Return Me.idField
        End Get
        Set(ByVal value As Integer)
            Me.idField = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return Me.nameField
        End Get
        Set(ByVal value As String)
            Me.nameField = value
        End Set
    End Property

    Public Property BatchTypeId() As Integer
        Get
            Return Me.batchTypeIdField
        End Get
        Set(ByVal value As Integer)
            Me.batchTypeIdField = value
        End Set
    End Property

    Public Property Priority() As Integer
        Get
            Return Me.priorityField
        End Get
        Set(ByVal value As Integer)
            Me.priorityField = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return Me.descriptionField
        End Get
        Set(ByVal value As String)
            Me.descriptionField = value
        End Set
    End Property

    Public Property HasAttachments() As Boolean
        Get
            Return Me.hasAttachmentsField
        End Get
        Set(ByVal value As Boolean)
            Me.hasAttachmentsField = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing is written as an xsi:nil element and an empty array as an element with no children;
    ''' entries that are Nothing are left out of the XML entirely.
    ''' </summary>
    <XmlArray(IsNullable := True), _
     XmlArrayItem(IsNullable := False)> _
    Public Property Properties() As RegistrationProperty()
        Get
            Return Me.propertiesField
        End Get
        Set(ByVal value As RegistrationProperty())
            Me.propertiesField = value
        End Set
    End Property

    Public Property PropertiesCount() As Integer
        Get
            Return Me.propertiesCountField
        End Get
        Set(ByVal value As Integer)
            Me.propertiesCountField = value
        End Set
    End Property

    Public Property CreationDate() As Long
        Get
            Return Me.creationDateField
        End Get
        Set(ByVal value As Long)
            Me.creationDateField = value
        End Set
    End Property

    Public Property DocumentsCount() As Integer
        Get
            Return Me.documentsCountField
        End Get
        Set(ByVal value As Integer)
            Me.documentsCountField = value
        End Set
    End Property

    Public Property PagesCount() As Integer
        Get
            Return Me.pagesCountField
        End Get
        Set(ByVal value As Integer)
            Me.pagesCountField = value
        End Set
    End Property

    Public Property RecognizedSymbolsCount() As Integer
        Get
            Return Me.recognizedSymbolsCountField
        End Get
        Set(ByVal value As Integer)
            Me.recognizedSymbolsCountField = value
        End Set
    End Property

    Public Property VerificationSymbolsCount() As Integer
        Get
            Return Me.verificationSymbolsCountField
        End Get
        Set(ByVal value As Integer)
            Me.verificationSymbolsCountField = value
        End Set
    End Property

    Public Property UncertainSymbolsCount() As Integer
        Get
            Return Me.uncertainSymbolsCountField
        End Get
        Set(ByVal value As Integer)
            Me.uncertainSymbolsCountField = value
        End Set
    End Property

    Public Property AssembledDocumentsCount() As Integer
        Get
            Return Me.assembledDocumentsCountField
        End Get
        Set(ByVal value As Integer)
            Me.assembledDocumentsCountField = value
        End Set
    End Property

    Public Property RecognizedDocumentsCount() As Integer
        Get
            Return Me.recognizedDocumentsCountField
        End Get
        Set(ByVal value As Integer)
            Me.recognizedDocumentsCountField = value
        End Set
    End Property

    Public Property VerifiedDocumentsCount() As Integer
        Get
            Return Me.verifiedDocumentsCountField
        End Get
        Set(ByVal value As Integer)
            Me.verifiedDocumentsCountField = value
        End Set
    End Property

    Public Property ExportedDocumentsCount() As Integer
        Get
            Return Me.exportedDocumentsCountField
        End Get
        Set(ByVal value As Integer)
            Me.exportedDocumentsCountField = value
        End Set
    End Property

    Public Property StageExternalId() As Integer
        Get
            Return Me.stageExternalIdField
        End Get
        Set(ByVal value As Integer)
            Me.stageExternalIdField = value
        End Set
    End Property

    Public Property ErrorText() As String
        Get
            Return Me.errorTextField
        End Get
        Set(ByVal value As String)
            Me.errorTextField = value
        End Set
    End Property

    Public Property OwnerId() As Integer
        Get
            Return Me.ownerIdField
        End Get
        Set(ByVal value As Integer)
            Me.ownerIdField = value
        End Set
    End Property

    ''' <summary>
    ''' Required public parameterless constructor for XmlSerializer; it sets nothing, so Boolean
    ''' members start False, numbers 0 and references Nothing.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
End Namespace
