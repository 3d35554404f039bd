' Declares two XML transfer classes: UserList, which pairs an array of User records with a
' separate count, and User, which holds an id and two name strings. The list never derives
' UsersCount from Users, so senders set both.
Imports Microsoft.VisualBasic
Imports System
Imports System.Xml
Imports System.Xml.Serialization

Namespace ApplicationServerApi

<System.Serializable(), _
 System.ComponentModel.DesignerCategory("code"), _
 System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.0.30319.36392"), _
 XmlType([Namespace]:="urn:http://www.torlatix.com/WelleLia"), _
 System.Diagnostics.DebuggerStepThrough()> _
Public Class UserList
    Private usersField As User()
    Private usersCountField As Integer

    ''' <summary>
    ''' A Nothing array is written as an xsi:nil element, and Nothing users inside the array are
    ''' left out.
    ''' </summary>
    <XmlArray(IsNullable := True), _
     XmlArrayItem(IsNullable := False)> _
    Public Property Users() As User()
        Get
            Return Me.usersField
        End Get
        Set(ByVal value As User())
            Me.usersField = value
        End Set
    End Property

    Public Property UsersCount() As Integer
        Get
            Return Me.usersCountField
        End Get
        Set(ByVal value As Integer)
            Me.usersCountField = value
        End Set
    End Property

    Public Sub New()
    End Sub
End Class

''' <summary>
''' User shares this file with UserList and, like every class here, keeps a public parameterless
''' constructor so XmlSerializer can create it while reading Users.
''' </summary>
<System.Serializable(), _
 XmlType([Namespace]:="urn:http://www.torlatix.com/WelleLia"), _
 System.Diagnostics.DebuggerStepThrough(), _
 System.ComponentModel.DesignerCategory("code"), _
 System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.0.30319.36392")> _
Public Class User
    Private idField As Integer
    Private nameField As String
    ''' <summary>
    ''' Name and FullName are separate strings stored independently; neither is built from the
    ''' other.
    ''' </summary>
    Private fullNameField As String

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

    Public Property FullName() As String
        Get
            Return Me.fullNameField
        End Get
        Set(ByVal value As String)
            Me.fullNameField = value
        End Set
    End Property

    Public Sub New()
    End Sub
End Class
End Namespace
