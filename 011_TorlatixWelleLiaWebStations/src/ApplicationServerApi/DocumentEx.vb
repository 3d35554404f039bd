' Describes one document for XML transfer, combining identifiers, status flags with an error text,
' and two nested collections: its pages and its name/value properties. Each array sits beside its
' own count, and the class never links the two, so PageCount and PropertiesCount hold whatever the
' sender set. Accessors only store and return values.
Imports Microsoft.VisualBasic
Imports System
Imports System.Xml
Imports System.Xml.Serialization

Namespace ApplicationServerApi

<System.Serializable(), _
 System.Diagnostics.DebuggerStepThrough(), _
 System.ComponentModel.DesignerCategory("code"), _
 XmlType([Namespace]:="urn:http://www.torlatix.com/WelleLia"), _
 System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.0.30319.36392")> _
Public Class DocumentEx
    Private idField As Integer
    ''' <summary>
    ''' Array of Page objects, not PageEx; the setter stores the reference it is given, without
    ''' copying.
    ''' </summary>
    Private pagesField As Page()
    ''' <summary>
    ''' Separate from Pages.Length; a four-page array sent with PageCount never set still arrives
    ''' with 0.
    ''' </summary>
    Private pageCountField As Integer
    ''' <summary>
    ''' The three flags are independent Booleans: any combination, such as IsProcessed False with
    ''' HasProcessingErrors True, can be stored and sent, and each is always written.
    ''' </summary>
    Private isProcessedField As Boolean
    Private hasProcessingErrorsField As Boolean
    Private hasDocumentErrorsField As Boolean
    Private errorTextField As String
    ''' <summary>
    ''' A String, unlike the Integer Id, so it stays Nothing and is left out of the XML when unset.
    ''' </summary>
    Private externalIdField As String
    Private propertiesField As RegistrationProperty()
    Private propertiesCountField As Integer
    Private priorityField As Integer
    Private fileVersionField As Integer
    Private ownerIdField As Integer

    Public Property Id() As Integer
        Get
            Return Me.idField
        End Get
        Set(ByVal value As Integer)
            Me.idField = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing becomes an xsi:nil element, an empty array an element with no children, and Nothing
    ''' entries are dropped on writing.
    ''' </summary>
    <XmlArray(IsNullable := True), _
     XmlArrayItem(IsNullable := False)> _
    Public Property Pages() As Page()
        Get
            Return Me.pagesField
        End Get
        Set(ByVal value As Page())
            Me.pagesField = value
        End Set
    End Property

    Public Property PageCount() As Integer
        Get
            Return Me.pageCountField
        End Get
        Set(ByVal value As Integer)
            Me.pageCountField = value
        End Set
    End Property

    Public Property IsProcessed() As Boolean
        Get
            Return Me.isProcessedField
        End Get
        Set(ByVal value As Boolean)
            Me.isProcessedField = value
        End Set
    End Property

    Public Property HasProcessingErrors() As Boolean
        Get
            Return Me.hasProcessingErrorsField
        End Get
        Set(ByVal value As Boolean)
            Me.hasProcessingErrorsField = value
        End Set
    End Property

    Public Property HasDocumentErrors() As Boolean
        Get
            Return Me.hasDocumentErrorsField
        End Get
        Set(ByVal value As Boolean)
            Me.hasDocumentErrorsField = value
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

    Public Property ExternalId() As String
        Get
            Return Me.externalIdField
        End Get
        Set(ByVal value As String)
            Me.externalIdField = value
        End Set
    End Property

    ''' <summary>
    ''' Same array rules as Pages, applied to the name/value entries.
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

    Public Property Priority() As Integer
        Get
            Return Me.priorityField
        End Get
        Set(ByVal value As Integer)
            Me.priorityField = value
        End Set
    End Property

    Public Property FileVersion() As Integer
        Get
            Return Me.fileVersionField
        End Get
        Set(ByVal value As Integer)
            Me.fileVersionField = value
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
    ''' Public parameterless constructor needed by XmlSerializer; all fields keep their defaults
    ''' until set.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
End Namespace
