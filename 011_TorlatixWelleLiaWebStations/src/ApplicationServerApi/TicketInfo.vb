' Holds ticket data for XML transfer: identification and license text, a station type, expiry
' values as Longs, an unsigned modules value, the session it was issued for and a signature
' string. The class only stores these; checking the signature or the expiry against the other
' fields is left to code that reads the object.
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
Public Class TicketInfo
    Private ticketIdField As Integer
    Private licenseNumberField As String
    Private stationTypeField As Integer
    ''' <summary>
    ''' ExpirationDate and ExpirationPeriod are both raw Longs written as xs:long; the class does
    ''' not combine them.
    ''' </summary>
    Private expirationDateField As Long
    Private expirationPeriodField As Long
    ''' <summary>
    ''' UInteger written as xs:unsignedInt, holding 0 to 4294967295; CInt on values above 2147483647
    ''' throws OverflowException.
    ''' </summary>
    Private availableModulesField As UInteger
    Private issuedForSessionIdField As Integer
    ''' <summary>
    ''' Text only; nothing here computes or compares it.
    ''' </summary>
    Private signatureField As String

    Public Property TicketId() As Integer
        Get
            Return Me.ticketIdField
        End Get
        Set(ByVal value As Integer)
            Me.ticketIdField = value
        End Set
    End Property

    Public Property LicenseNumber() As String
        Get
            Return Me.licenseNumberField
        End Get
        Set(ByVal value As String)
            Me.licenseNumberField = value
        End Set
    End Property

    Public Property StationType() As Integer
        Get
            Return Me.stationTypeField
        End Get
        Set(ByVal value As Integer)
            Me.stationTypeField = value
        End Set
    End Property

    Public Property ExpirationDate() As Long
        Get
            Return Me.expirationDateField
        End Get
        Set(ByVal value As Long)
            Me.expirationDateField = value
        End Set
    End Property

    Public Property ExpirationPeriod() As Long
        Get
            Return Me.expirationPeriodField
        End Get
        Set(ByVal value As Long)
            Me.expirationPeriodField = value
        End Set
    End Property

    Public Property AvailableModules() As UInteger
        Get
            Return Me.availableModulesField
        End Get
        Set(ByVal value As UInteger)
            Me.availableModulesField = value
        End Set
    End Property

    Public Property IssuedForSessionId() As Integer
        Get
            Return Me.issuedForSessionIdField
        End Get
        Set(ByVal value As Integer)
            Me.issuedForSessionIdField = value
        End Set
    End Property

    Public Property Signature() As String
        Get
            Return Me.signatureField
        End Get
        Set(ByVal value As String)
            Me.signatureField = value
        End Set
    End Property

    ''' <summary>
    ''' Parameterless constructor for XmlSerializer; all numeric fields start at 0.
    ''' </summary>
    Public Sub New()
    End Sub
End Class
End Namespace
