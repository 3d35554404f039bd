' Wraps an array of TaskDocument entries and a separate count for XML transfer; the count is never
' computed from the array, so DocumentsCount and Documents.Length can differ.
Imports Microsoft.VisualBasic
Imports System
Imports System.Xml
Imports System.Xml.Serialization

Namespace ApplicationServerApi

<System.Serializable(), _
 System.ComponentModel.DesignerCategory("code"), _
 XmlType([Namespace]:="urn:http://www.torlatix.com/WelleLia"), _
 System.Diagnostics.DebuggerStepThrough(), _
 System.CodeDom.Compiler.GeneratedCode("System.Xml", "4.0.30319.36392")> _
Public Class TaskDocumentList
    Private documentsField As TaskDocument()
    Private documentsCountField As Integer

    ''' <summary>
    ''' A Nothing array travels as xsi:nil and comes back as Nothing, while an empty array comes
    ''' back with length 0; Nothing entries are skipped on writing.
    ''' </summary>
    <XmlArray(IsNullable := True), _
     XmlArrayItem(IsNullable := False)> _
    Public Property Documents() As TaskDocument()
        Get
            Return Me.documentsField
        End Get
        Set(ByVal value As TaskDocument())
            Me.documentsField = value
        End Set
    End Property

    Public Property DocumentsCount() As Integer
        Get
            Return Me.documentsCountField
        End Get
        Set(ByVal value As Integer)
            Me.documentsCountField = value
        End Set
    End Property

    Public Sub New()
    End Sub
End Class
End Namespace
