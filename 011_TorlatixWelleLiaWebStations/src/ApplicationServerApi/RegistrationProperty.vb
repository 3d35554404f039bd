' A name/value pair of strings used as the entries of the Properties arrays in DetailedBatch,
' DetailedBatch2 and DocumentEx.
Imports Microsoft.VisualBasic
Imports System
Imports System.Xml
Imports System.Xml.Serialization

Namespace ApplicationServerApi

<System.Serializable(), _
 System.ComponentModel.DesignerCategory("code"), _
 System.Diagnostics.DebuggerStepThrough(), _
 XmlType([Namespace]:="urn:http://www.torlatix.com/WelleLia"), _
 System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.0.30319.36392")> _
Public Class RegistrationProperty
    ''' <summary>
    ''' Nothing checks uniqueness, so an array may hold two entries with the same Name, and both are
    ''' kept and sent.
    ''' </summary>
    Private nameField As String
    Private valueField As String

    Public Property Name() As String
        Get
            Return Me.nameField
        End Get
        Set(ByVal value As String)
            Me.nameField = value
        End Set
    End Property

    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set(ByVal value As String)
            Me.valueField = value
        End Set
    End Property

    ''' <summary>
    ''' Parameterless constructor for XmlSerializer.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
End Namespace
