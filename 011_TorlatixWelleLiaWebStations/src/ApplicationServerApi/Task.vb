' Holds one task for XML transfer, grouping the ids it links to, a priority and unsigned status,
' two Long time values, a stage type, flags and some text including the batch's name. TaskList
' wraps an array of these. Accessors only store and return values, so no field is derived from
' another.
Imports Microsoft.VisualBasic
Imports System
Imports System.Xml
Imports System.Xml.Serialization

Namespace ApplicationServerApi

<System.Serializable(), _
 System.Diagnostics.DebuggerStepThrough(), _
 System.ComponentModel.DesignerCategory("code"), _
 XmlType([Namespace]:="urn:http://www.torlatix.com/WelleLia"), _
 System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.0.30319.36392")> _
Public Class Task
    Private idField As Integer
    Private projectIdField As Integer
    Private batchIdField As Integer
    Private priorityField As Integer
    ''' <summary>
    ''' UInteger, serialized as xs:unsignedInt; values from 0 to 4294967295 fit, and CInt on a value
    ''' such as 3000000000 throws OverflowException, so converting to Integer needs care.
    ''' </summary>
    Private statusField As UInteger
    ''' <summary>
    ''' Both times are raw Longs written as xs:long; nothing here keeps ModificationTime at or after
    ''' CreationTime.
    ''' </summary>
    Private creationTimeField As Long
    Private modificationTimeField As Long
    Private commentField As String
    Private stageTypeField As Integer
    Private userIdField As Integer
    ''' <summary>
    ''' An Integer carried as is; the class defines no named flag values and does not interpret its
    ''' bits.
    ''' </summary>
    Private flagsField As Integer
    Private creatorIdField As Integer
    ''' <summary>
    ''' A String stored beside BatchId and set independently of it, so the two can disagree.
    ''' </summary>
    Private batchNameField As String

    Public Property Id() As Integer
        Get
            Return Me.idField
        End Get
        Set(ByVal value As Integer)
            Me.idField = value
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

    Public Property Priority() As Integer
        Get
            Return Me.priorityField
        End Get
        Set(ByVal value As Integer)
            Me.priorityField = value
        End Set
    End Property

    ''' <summary>
    ''' Changing this to Integer would change the XML type from unsignedInt to int and stop larger
    ''' values from round-tripping.
    ''' </summary>
    Public Property Status() As UInteger
        Get
            Return Me.statusField
        End Get
        Set(ByVal value As UInteger)
            Me.statusField = value
        End Set
    End Property

    Public Property CreationTime() As Long
        Get
            Return Me.creationTimeField
        End Get
        Set(ByVal value As Long)
            Me.creationTimeField = value
        End Set
    End Property

    Public Property ModificationTime() As Long
        Get
            Return Me.modificationTimeField
        End Get
        Set(ByVal value As Long)
            Me.modificationTimeField = value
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

    Public Property StageType() As Integer
        Get
            Return Me.stageTypeField
        End Get
        Set(ByVal value As Integer)
            Me.stageTypeField = value
        End Set
    End Property

    Public Property UserId() As Integer
        Get
            Return Me.userIdField
        End Get
        Set(ByVal value As Integer)
            Me.userIdField = value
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

    Public Property CreatorId() As Integer
        Get
            Return Me.creatorIdField
        End Get
        Set(ByVal value As Integer)
            Me.creatorIdField = value
        End Set
    End Property

    Public Property BatchName() As String
        Get
            Return Me.batchNameField
        End Get
        Set(ByVal value As String)
            Me.batchNameField = value
        End Set
    End Property

    ''' <summary>
    ''' Parameterless constructor for XmlSerializer; status and the other numbers start at 0.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
End Namespace
