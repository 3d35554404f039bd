' Describes a page for XML transfer with more source detail than Page: along with the id, source
' location and error text it carries an external id, a source details string and the id of a
' previous page, but no file version. It shares no base type with Page, so values move between
' them only by copying properties.
Imports Microsoft.VisualBasic
Imports System
Imports System.Xml
Imports System.Xml.Serialization

Namespace ApplicationServerApi

<System.Serializable(), _
 System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.0.30319.36392"), _
 System.ComponentModel.DesignerCategory("code"), _
 XmlType([Namespace]:="urn:http://www.torlatix.com/WelleLia"), _
 System.Diagnostics.DebuggerStepThrough()> _
Public Class PageEx
    Private idField As Integer
    Private sourceFileNameField As String
    Private sourcePageNumberField As Integer
    Private errorTextField As String
    ''' <summary>
    ''' Strings here start as Nothing and are left out of the XML until set.
    ''' </summary>
    Private externalIdField As String
    Private sourceDetailsField As String
    ''' <summary>
    ''' An Integer cannot be Nothing, so a new instance always sends 0 here; any link to another
    ''' PageEx is only this number.
    ''' </summary>
    Private previousPageIdField As Integer

    Public Property Id() As Integer
        Get
            Return Me.idField
        End Get
        Set(ByVal value As Integer)
            Me.idField = value
        End Set
    End Property

    Public Property SourceFileName() As String
        Get
            Return Me.sourceFileNameField
        End Get
        Set(ByVal value As String)
            Me.sourceFileNameField = value
        End Set
    End Property

    Public Property SourcePageNumber() As Integer
        Get
            Return Me.sourcePageNumberField
        End Get
        Set(ByVal value As Integer)
            Me.sourcePageNumberField = value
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

    Public Property SourceDetails() As String
        Get
            Return Me.sourceDetailsField
        End Get
        Set(ByVal value As String)
            Me.sourceDetailsField = value
        End Set
    End Property

    Public Property PreviousPageId() As Integer
        Get
            Return Me.previousPageIdField
        End Get
        Set(ByVal value As Integer)
            Me.previousPageIdField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer uses this parameterless constructor before filling properties.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
End Namespace
