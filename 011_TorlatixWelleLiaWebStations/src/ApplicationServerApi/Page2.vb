Imports Microsoft.VisualBasic
Imports System
Imports System.Xml
Imports System.Xml.Serialization

Namespace ApplicationServerApi

''' <summary>
''' The broadest page contract, holding source details, symbol counts, flags and FileVersion
''' together.
''' </summary>
<System.Serializable(), _
 System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.0.30319.36392"), _
 XmlType([Namespace]:="urn:http://www.torlatix.com/WelleLia"), _
 System.Diagnostics.DebuggerStepThrough(), _
 System.ComponentModel.DesignerCategory("code")> _
Public Class Page2
    ''' <summary>
    ''' Each property below reads or writes exactly one of these fields with no check or conversion,
    ''' so setting one never changes another. On a new instance the Integer and Boolean fields start
    ''' at 0 and False, and the String fields start at Nothing.
    ''' </summary>
    Private idField As Integer
    Private pageIndexField As Integer
    Private sourceFileNameField As String
    Private sourcePageNumberField As Integer
    Private sourceTypeField As Integer
    Private sourceDetailsField As String
    Private commentField As String
    Private errorTextField As String
    Private externalIdField As String
    Private hasAttachmentsField As Boolean
    Private uncertainSymbolsField As Integer
    Private verificationSymbolsField As Integer
    Private totalSymbolsField As Integer
    Private fileVersionField As Integer
    Private flagsField As Integer

    ''' <summary>
    ''' XmlSerializer writes value-type members even when they were never assigned, so a page
    ''' serialized before Id is set carries Id 0 rather than leaving it out.
    ''' </summary>
    Public Property Id() As Integer
        Get
            Return Me.idField
        End Get
        Set(ByVal value As Integer)
            Me.idField = value
        End Set
    End Property

    ''' <summary>
    ''' Set independently of Id. Nothing ties PageIndex to the page's position in any array.
    ''' </summary>
    Public Property PageIndex() As Integer
        Get
            Return Me.pageIndexField
        End Get
        Set(ByVal value As Integer)
            Me.pageIndexField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer leaves a String member out of the XML when it is Nothing, and it stays Nothing
    ''' after reading back. This applies to SourceFileName and to the other String properties here.
    ''' </summary>
    Public Property SourceFileName() As String
        Get
            Return Me.sourceFileNameField
        End Get
        Set(ByVal value As String)
            Me.sourceFileNameField = value
        End Set
    End Property

    ''' <summary>
    ''' SourcePageNumber is a separate field from PageIndex, so PageIndex 0 with SourcePageNumber 3
    ''' is stored exactly as given.
    ''' </summary>
    Public Property SourcePageNumber() As Integer
        Get
            Return Me.sourcePageNumberField
        End Get
        Set(ByVal value As Integer)
            Me.sourcePageNumberField = value
        End Set
    End Property

    ''' <summary>
    ''' Plain Integer. No named values are defined for it in this class.
    ''' </summary>
    Public Property SourceType() As Integer
        Get
            Return Me.sourceTypeField
        End Get
        Set(ByVal value As Integer)
            Me.sourceTypeField = value
        End Set
    End Property

    ''' <summary>
    ''' SourceDetails is kept as an opaque String. Nothing here parses it or checks it against
    ''' SourceType or SourceFileName.
    ''' </summary>
    Public Property SourceDetails() As String
        Get
            Return Me.sourceDetailsField
        End Get
        Set(ByVal value As String)
            Me.sourceDetailsField = value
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

    ''' <summary>
    ''' ErrorText is independent of the other members, so a page can carry ErrorText while its
    ''' symbol counts still hold values. Setting one never clears the other.
    ''' </summary>
    Public Property ErrorText() As String
        Get
            Return Me.errorTextField
        End Get
        Set(ByVal value As String)
            Me.errorTextField = value
        End Set
    End Property

    ''' <summary>
    ''' ExternalId is a separate field from the Integer Id, and nothing here checks it for
    ''' uniqueness or format.
    ''' </summary>
    Public Property ExternalId() As String
        Get
            Return Me.externalIdField
        End Get
        Set(ByVal value As String)
            Me.externalIdField = value
        End Set
    End Property

    ''' <summary>
    ''' Always written, so False covers both "no attachments" and "not reported".
    ''' </summary>
    Public Property HasAttachments() As Boolean
        Get
            Return Me.hasAttachmentsField
        End Get
        Set(ByVal value As Boolean)
            Me.hasAttachmentsField = value
        End Set
    End Property

    ''' <summary>
    ''' UncertainSymbols, VerificationSymbols and TotalSymbols are independent. Nothing rejects,
    ''' say, 7 uncertain with TotalSymbols = 4.
    ''' </summary>
    Public Property UncertainSymbols() As Integer
        Get
            Return Me.uncertainSymbolsField
        End Get
        Set(ByVal value As Integer)
            Me.uncertainSymbolsField = value
        End Set
    End Property

    ''' <summary>
    ''' No range check applies, so a negative count is stored and serialized unchanged.
    ''' </summary>
    Public Property VerificationSymbols() As Integer
        Get
            Return Me.verificationSymbolsField
        End Get
        Set(ByVal value As Integer)
            Me.verificationSymbolsField = value
        End Set
    End Property

    ''' <summary>
    ''' TotalSymbols is not derived from the other two counts. For example, setting UncertainSymbols
    ''' to 2 and VerificationSymbols to 3 leaves TotalSymbols at its last assigned value, which is 0
    ''' on a new instance.
    ''' </summary>
    Public Property TotalSymbols() As Integer
        Get
            Return Me.totalSymbolsField
        End Get
        Set(ByVal value As Integer)
            Me.totalSymbolsField = value
        End Set
    End Property

    ''' <summary>
    ''' FileVersion and Flags are plain Integers passed through unchanged.
    ''' </summary>
    Public Property FileVersion() As Integer
        Get
            Return Me.fileVersionField
        End Get
        Set(ByVal value As Integer)
            Me.fileVersionField = value
        End Set
    End Property

    ''' <summary>
    ''' Flags is stored as a single Integer with no named bits or masking in this class, so any
    ''' value passes through, including a negative one.
    ''' </summary>
    Public Property Flags() As Integer
        Get
            Return Me.flagsField
        End Get
        Set(ByVal value As Integer)
            Me.flagsField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer needs a public parameterless constructor to create instances when reading XML.
    ''' Because this one is empty, every field keeps its default until a property is set.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
End Namespace
