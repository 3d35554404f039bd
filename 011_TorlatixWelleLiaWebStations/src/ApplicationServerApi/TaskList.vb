' Wraps an array of Task records with a separate TasksCount for XML transfer; callers set the two
' independently.
Imports Microsoft.VisualBasic
Imports System
Imports System.Xml
Imports System.Xml.Serialization

Namespace ApplicationServerApi

<System.Serializable(), _
 System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.0.30319.36392"), _
 System.Diagnostics.DebuggerStepThrough(), _
 XmlType([Namespace]:="urn:http://www.torlatix.com/WelleLia"), _
 System.ComponentModel.DesignerCategory("code")> _
Public Class TaskList
    Private tasksField As Task()
    Private tasksCountField As Integer

    ''' <summary>
    ''' Distinguishes a Nothing array, written as an xsi:nil element, from an empty one; Nothing
    ''' tasks inside the array are not written.
    ''' </summary>
    <XmlArray(IsNullable := True), _
     XmlArrayItem(IsNullable := False)> _
    Public Property Tasks() As Task()
        Get
            Return Me.tasksField
        End Get
        Set(ByVal value As Task())
            Me.tasksField = value
        End Set
    End Property

    Public Property TasksCount() As Integer
        Get
            Return Me.tasksCountField
        End Get
        Set(ByVal value As Integer)
            Me.tasksCountField = value
        End Set
    End Property

    ''' <summary>
    ''' Parameterless constructor for XmlSerializer.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
End Namespace
