' Describes one page within a TaskDocument for XML transfer, holding a page id, symbol counts, a
' comment, details of the source image, flags and a version. Its attributes are written with full
' System. prefixes, so only System.Xml.Serialization needs importing for XmlType. Values are
' stored as given, with no checks between them.
Imports System.Xml.Serialization

Namespace ApplicationServerApi

<System.Serializable(), _
 System.Diagnostics.DebuggerStepThrough(), _
 XmlType([Namespace]:="urn:http://www.torlatix.com/WelleLia"), _
 System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.0.30319.36392"), _
 System.ComponentModel.DesignerCategory("code")> _
Public Class TaskPage
    Private pageIdField As Integer
    ''' <summary>
    ''' As on TaskDocument, uncertain and verification counts are not bounded by TotalSymbols; 5, 3
    ''' and 0 can be stored together.
    ''' </summary>
    Private uncertainSymbolsField As Integer
    Private verificationSymbolsField As Integer
    Private totalSymbolsField As Integer
    Private commentField As String
    ''' <summary>
    ''' Image strings start as Nothing and are omitted from the XML until set.
    ''' </summary>
    Private imageFileNameField As String
    Private imageSourceDetailsField As String
    Private imageSourcePageNumberField As Integer
    ''' <summary>
    ''' A plain Integer; the class gives no names to its values.
    ''' </summary>
    Private imageSourceTypeField As Integer
    ''' <summary>
    ''' Flags are carried unchanged; no bit is tested here.
    ''' </summary>
    Private flagsField As Integer
    ''' <summary>
    ''' Named Version here, whereas Page and DocumentEx use FileVersion; the XML element names
    ''' differ too, so values do not map across automatically.
    ''' </summary>
    Private versionField As Integer

    Public Property PageId() As Integer
        Get
            Return Me.pageIdField
        End Get
        Set(ByVal value As Integer)
            Me.pageIdField = value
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

    Public Property ImageFileName() As String
        Get
            Return Me.imageFileNameField
        End Get
        Set(ByVal value As String)
            Me.imageFileNameField = value
        End Set
    End Property

    Public Property ImageSourceDetails() As String
        Get
            Return Me.imageSourceDetailsField
        End Get
        Set(ByVal value As String)
            Me.imageSourceDetailsField = value
        End Set
    End Property

    Public Property ImageSourcePageNumber() As Integer
        Get
            Return Me.imageSourcePageNumberField
        End Get
        Set(ByVal value As Integer)
            Me.imageSourcePageNumberField = value
        End Set
    End Property

    Public Property ImageSourceType() As Integer
        Get
            Return Me.imageSourceTypeField
        End Get
        Set(ByVal value As Integer)
            Me.imageSourceTypeField = value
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

    Public Property Version() As Integer
        Get
            Return Me.versionField
        End Get
        Set(ByVal value As Integer)
            Me.versionField = value
        End Set
    End Property

    ''' <summary>
    ''' Parameterless constructor used by XmlSerializer when reading TaskDocument.Pages entries.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
End Namespace
