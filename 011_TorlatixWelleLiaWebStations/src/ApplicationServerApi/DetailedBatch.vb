' Carries one batch's details as a flat record that XmlSerializer writes to XML and reads back,
' each value sitting in a private backing field behind a read/write property that adds no checks.
' Besides identity and descriptive text it holds an array of RegistrationProperty name/value
' entries with its own count, plus integer tallies of documents, pages and symbols. No member
' reads another, so properties can be set in any order, and nothing recomputes a count from the
' data beside it.
Imports Microsoft.VisualBasic
Imports System
Imports System.Xml
Imports System.Xml.Serialization

Namespace ApplicationServerApi

''' <summary>
''' Serializable lets field-based runtime serializers store the xxxField members under their own
''' names, so renaming a backing field changes that format even though the XML, which follows
''' property names, is unaffected; DebuggerStepThrough makes the debugger step over these accessors.
''' </summary>
<System.Serializable(), _
 System.ComponentModel.DesignerCategory("code"), _
 XmlType([Namespace]:="urn:http://www.torlatix.com/WelleLia"), _
 System.Diagnostics.DebuggerStepThrough(), _
 System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.0.30319.36392")> _
Public Class DetailedBatch
    Private idField As Integer
    Private nameField As String
    Private batchTypeIdField As Integer
    Private priorityField As Integer
    Private descriptionField As String
    ''' <summary>
    ''' Starts as Nothing, and the setter keeps the caller's array reference, so later edits to that
    ''' array's elements show through this object.
    ''' </summary>
    Private propertiesField As RegistrationProperty()
    ''' <summary>
    ''' Independent of Properties: a sender that assigns a three-entry array still reads 0 here
    ''' until it sets 3 itself.
    ''' </summary>
    Private propertiesCountField As Integer
    ''' <summary>
    ''' A raw Long written as an xs:long number rather than a DateTime; turning it into a date
    ''' happens outside this class.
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

    ''' <summary>
    ''' With XmlArray IsNullable True a Nothing array is written as an element marked xsi:nil
    ''' instead of being dropped, and an empty array gives an element with no children; XmlArrayItem
    ''' IsNullable False skips Nothing entries, so a receiver can get fewer items than the sender's
    ''' Length.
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

    ''' <summary>
    ''' Integer tallies are written even when 0, since the class has no XxxSpecified or
    ''' ShouldSerialize members, so a receiver cannot tell a zero count from one never set.
    ''' </summary>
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

    ''' <summary>
    ''' XmlSerializer needs this public parameterless constructor to create an instance while
    ''' reading; every field keeps its default of 0 or Nothing until the matching element is read.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
End Namespace
