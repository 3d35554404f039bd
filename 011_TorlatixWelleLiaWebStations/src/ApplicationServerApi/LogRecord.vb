' Holds one log entry for XML transfer: a numeric entry type, a set of integer ids that place the
' entry among sessions, projects, batches, documents and pages, a machine id, two free-text fields
' and a Long time value. Every member is an independent field with a plain accessor, so callers
' fill only the ids that apply and the rest stay 0.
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
Public Class LogRecord
    ''' <summary>
    ''' Backs the property named [Type]; the brackets let the reserved word Type serve as a member
    ''' name, and the XML element is still named Type.
    ''' </summary>
    Private typeField As Integer
    Private sessionIdField As Integer
    ''' <summary>
    ''' Unlike the other ids, a String, so it is omitted from the XML while Nothing instead of being
    ''' sent as 0.
    ''' </summary>
    Private machineIdField As String
    Private roleIdField As Integer
    Private taskIdField As Integer
    ''' <summary>
    ''' Integer ids are written even at 0, so a receiver sees 0 rather than a missing element for
    ''' ids that were never filled in.
    ''' </summary>
    Private projectIdField As Integer
    Private batchIdField As Integer
    Private documentIdField As Integer
    Private pageIdField As Integer
    ''' <summary>
    ''' Comment and Details are separate strings; neither is length-limited or trimmed here.
    ''' </summary>
    Private commentField As String
    Private detailsField As String
    ''' <summary>
    ''' Raw Long written as xs:long; no conversion to a date happens in this class.
    ''' </summary>
    Private timeField As Long

    Public Property [Type]() As Integer
        Get
            Return Me.typeField
        End Get
        Set(ByVal value As Integer)
            Me.typeField = value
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

    Public Property MachineId() As String
        Get
            Return Me.machineIdField
        End Get
        Set(ByVal value As String)
            Me.machineIdField = value
        End Set
    End Property

    Public Property RoleId() As Integer
        Get
            Return Me.roleIdField
        End Get
        Set(ByVal value As Integer)
            Me.roleIdField = value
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

    Public Property ProjectId() As Integer
        Get
            Return Me.projectIdField
        End Get
        Set(ByVal value As Integer)
            Me.projectIdField = value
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

    Public Property DocumentId() As Integer
        Get
            Return Me.documentIdField
        End Get
        Set(ByVal value As Integer)
            Me.documentIdField = value
        End Set
    End Property

    Public Property PageId() As Integer
        Get
            Return Me.pageIdField
        End Get
        Set(ByVal value As Integer)
            Me.pageIdField = value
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

    Public Property Details() As String
        Get
            Return Me.detailsField
        End Get
        Set(ByVal value As String)
            Me.detailsField = value
        End Set
    End Property

    Public Property Time() As Long
        Get
            Return Me.timeField
        End Get
        Set(ByVal value As Long)
            Me.timeField = value
        End Set
    End Property

    ''' <summary>
    ''' Parameterless constructor lets XmlSerializer create the object before reading elements into
    ''' it.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
End Namespace
