' Describes one document inside a task for XML transfer, holding its ids and template name, a
' processing stage type, symbol counts, problem flags, free text and an array of TaskPage entries
' with its own count. TaskDocumentList wraps an array of these. Every value is stored exactly as
' given; the class neither sums page counts into the document's counts nor keeps PagesCount in
' step with Pages.
Imports Microsoft.VisualBasic
Imports System
Imports System.Xml
Imports System.Xml.Serialization

Namespace ApplicationServerApi

<System.Serializable(), _
 System.Diagnostics.DebuggerStepThrough(), _
 System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.0.30319.36392"), _
 XmlType([Namespace]:="urn:http://www.torlatix.com/WelleLia"), _
 System.ComponentModel.DesignerCategory("code")> _
Public Class TaskDocument
    Private batchIdField As Integer
    Private documentIdField As Integer
    Private templateNameField As String
    Private processingStageTypeField As Integer
    ''' <summary>
    ''' UncertainSymbols, VerificationSymbols and TotalSymbols are separate Integers; nothing
    ''' requires the first two to be at most TotalSymbols, so a record with 12 uncertain of 10 total
    ''' is stored and sent unchanged.
    ''' </summary>
    Private uncertainSymbolsField As Integer
    Private verificationSymbolsField As Integer
    Private totalSymbolsField As Integer
    Private commentField As String
    Private externalIdField As String
    Private priorityField As Integer
    ''' <summary>
    ''' HasErrors, HasWarnings and HasAssemblingErrors are independent Booleans, each always written
    ''' as true or false.
    ''' </summary>
    Private hasErrorsField As Boolean
    Private hasWarningsField As Boolean
    Private hasAssemblingErrorsField As Boolean
    ''' <summary>
    ''' Integer flags passed through unchanged; no bit is named or tested in this class.
    ''' </summary>
    Private flagsField As Integer
    ''' <summary>
    ''' Array of TaskPage entries; the setter keeps the caller's reference rather than a copy.
    ''' </summary>
    Private pagesField As TaskPage()
    ''' <summary>
    ''' Set apart from Pages: a two-page array sent without setting this still arrives with
    ''' PagesCount 0.
    ''' </summary>
    Private pagesCountField As Integer

    Public Property BatchId() As Integer
        Get
            Return Me.batchIdField
        End Get
        Set(ByVal value As Integer)
            Me.batchIdField = value
        End Set
    End Property

    Public Property DocumentId() As Integer
        Get
            Return Me.documentIdField
        End Get
        Set(ByVal value As Integer)
            Me.documentIdField = value
        End Set
    End Property

    Public Property TemplateName() As String
        Get
            Return Me.templateNameField
        End Get
        Set(ByVal value As String)
            Me.templateNameField = value
        End Set
    End Property

    Public Property ProcessingStageType() As Integer
        Get
            Return Me.processingStageTypeField
        End Get
        Set(ByVal value As Integer)
            Me.processingStageTypeField = value
        End Set
    End Property

    Public Property UncertainSymbols() As Integer
        Get
            Return Me.uncertainSymbolsField
        End Get
        Set(ByVal value As Integer)
            Me.uncertainSymbolsField = value
        End Set
    End Property

    Public Property VerificationSymbols() As Integer
        Get
            Return Me.verificationSymbolsField
        End Get
        Set(ByVal value As Integer)
            Me.verificationSymbolsField = value
        End Set
    End Property

    Public Property TotalSymbols() As Integer
        Get
            Return Me.totalSymbolsField
        End Get
        Set(ByVal value As Integer)
            Me.totalSymbolsField = value
        End Set
    End Property

    Public Property Comment() As String
        Get
            Return Me.commentField
        End Get
        Set(ByVal value As String)
            Me.commentField = value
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

    Public Property Priority() As Integer
        Get
            Return Me.priorityField
        End Get
        Set(ByVal value As Integer)
            Me.priorityField = value
        End Set
    End Property

    Public Property HasErrors() As Boolean
        Get
            Return Me.hasErrorsField
        End Get
        Set(ByVal value As Boolean)
            Me.hasErrorsField = value
        End Set
    End Property

    Public Property HasWarnings() As Boolean
        Get
            Return Me.hasWarningsField
        End Get
        Set(ByVal value As Boolean)
            Me.hasWarningsField = value
        End Set
    End Property

    Public Property HasAssemblingErrors() As Boolean
        Get
            Return Me.hasAssemblingErrorsField
        End Get
        Set(ByVal value As Boolean)
            Me.hasAssemblingErrorsField = value
        End Set
    End Property

    Public Property Flags() As Integer
        Get
            Return Me.flagsField
        End Get
        Set(ByVal value As Integer)
            Me.flagsField = value
        End Set
    End Property

    ''' <summary>
    ''' A Nothing array is written as xsi:nil, an empty one as an element with no children, and
    ''' Nothing entries are not written.
    ''' </summary>
    <XmlArray(IsNullable := True), _
     XmlArrayItem(IsNullable := False)> _
    Public Property Pages() As TaskPage()
        Get
            Return Me.pagesField
        End Get
        Set(ByVal value As TaskPage())
            Me.pagesField = value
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

    ''' <summary>
    ''' Parameterless constructor XmlSerializer calls before reading values into the object.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
End Namespace
