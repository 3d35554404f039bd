' Holds one request record for XML transfer: its own id, the batch, task and session it refers to,
' and a status, all plain Integers with no logic.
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
Public Class ServerRequest
    Private idField As Integer
    Private batchIdField As Integer
    Private taskIdField As Integer
    Private sessionIdField As Integer
    ''' <summary>
    ''' An Integer here, while Task.Status is a UInteger, so code passing a status between the two
    ''' must convert and watch the range; 3000000000 fits a UInteger but not an Integer.
    ''' </summary>
    Private statusField As Integer

    Public Property Id() As Integer
        Get
            Return Me.idField
        End Get
        Set(ByVal value As Integer)
            Me.idField = value
        End Set
    End Property

    Public Property BatchId() As Integer
        Get
            Return Me.batchIdField
        End Get
        Set(ByVal value As Integer)
            Me.batchIdField = value
        End Set
    End Property

    Public Property TaskId() As Integer
        Get
            Return Me.taskIdField
        End Get
        Set(ByVal value As Integer)
            Me.taskIdField = value
        End Set
    End Property

    Public Property SessionId() As Integer
        Get
            Return Me.sessionIdField
        End Get
        Set(ByVal value As Integer)
            Me.sessionIdField = value
        End Set
    End Property

    Public Property Status() As Integer
        Get
            Return Me.statusField
        End Get
        Set(ByVal value As Integer)
            Me.statusField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer creates instances through this constructor; all five fields start at 0.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
End Namespace
