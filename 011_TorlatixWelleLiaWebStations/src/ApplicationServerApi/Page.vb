' Describes one page for XML transfer, serving as the element type of DocumentEx.Pages, with its
' source location, an error text and a file version behind plain accessors.
Imports Microsoft.VisualBasic
Imports System
Imports System.Xml
Imports System.Xml.Serialization

Namespace ApplicationServerApi

<System.Serializable(), _
 XmlType([Namespace]:="urn:http://www.torlatix.com/WelleLia"), _
 System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.0.30319.36392"), _
 System.Diagnostics.DebuggerStepThrough(), _
 System.ComponentModel.DesignerCategory("code")> _
Public Class Page
    Private idField As Integer
    Private sourceFileNameField As String
    ''' <summary>
    ''' An Integer, so a new page sends 0 here; the class does not check it against the source file.
    ''' </summary>
    Private sourcePageNumberField As Integer
    Private errorTextField As String
    ''' <summary>
    ''' Page has this member and PageEx does not, while PageEx's extra members are absent here; the
    ''' classes share no base type.
    ''' </summary>
    Private fileVersionField As Integer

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

    Public Property FileVersion() As Integer
        Get
            Return Me.fileVersionField
        End Get
        Set(ByVal value As Integer)
            Me.fileVersionField = value
        End Set
    End Property

    ''' <summary>
    ''' Parameterless constructor required by XmlSerializer.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
End Namespace
