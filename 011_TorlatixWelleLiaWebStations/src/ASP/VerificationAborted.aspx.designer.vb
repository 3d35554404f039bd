Option Strict On
Option Explicit On

Imports Torlatix.WelleLia.WebStations
Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
Public Class verificationaborted_aspx
    Inherits VerificationAborted

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/VerificationAborted.aspx"
        If Not __initialized Then
            Dim dependencies(1) As String
            dependencies(0) = "~/VerificationAborted.aspx"
            dependencies(1) = "~/VerificationAborted.aspx.vb"
            __fileDependencies = GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As HtmlTitle
        Dim titleControl As HtmlTitle = New HtmlTitle()
        Return titleControl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As HtmlLink
        Dim iconLink As HtmlLink = New HtmlLink()
        CType(iconLink, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
        iconLink.Href = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CultureInfo.CurrentCulture)
        Return iconLink
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As HtmlHead
        Dim headControl As HtmlHead = New HtmlHead("head")
        Dim titleControl As HtmlTitle = __BuildControl__control3()
        Dim parser As IParserAccessor = headControl
        parser.AddParsedSubObject(titleControl)
        Dim iconLink As HtmlLink = __BuildControl__control4()
        parser.AddParsedSubObject(iconLink)
        Return headControl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As Label
        Dim abortedLabel As Label = New Label()
        abortedLabel.ApplyStyleSheetSkin(Me)
        abortedLabel.CssClass = "verificationAborted_AbortedLabelClass"
        abortedLabel.Text = Convert.ToString(Me.GetLocalResourceObject("AbortedLabel.Text"), CultureInfo.CurrentCulture)
        Return abortedLabel
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As HyperLink
        Dim abortedLink As HyperLink = New HyperLink()
        abortedLink.ApplyStyleSheetSkin(Me)
        abortedLink.CssClass = "verificationAborted_AbortedLinkClass"
        abortedLink.Text = Convert.ToString(Me.GetLocalResourceObject("AbortedLink.Text"), CultureInfo.CurrentCulture)
        abortedLink.NavigateUrl = Convert.ToString(Me.GetLocalResourceObject("AbortedLink.NavigateUrl"), CultureInfo.CurrentCulture)
        Return abortedLink
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlmainForm() As HtmlForm
        Dim formControl As HtmlForm = New HtmlForm()
        mainForm = formControl
        formControl.ID = "mainForm"
        Dim parser As IParserAccessor = formControl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<div class=""verificationAborted_MainDivClass"">" & vbCrLf & vbTab & vbTab))
        Dim abortedLabel As Label = __BuildControl__control5()
        parser.AddParsedSubObject(abortedLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "<br /><div style=""width:500px;height:10px;"" /><br />" & vbCrLf & vbTab & vbTab))
        Dim abortedLink As HyperLink = __BuildControl__control6()
        parser.AddParsedSubObject(abortedLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "</div>" & vbCrLf))
        Return formControl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As verificationaborted_aspx)
        __ctrl.Culture = "auto"
        __ctrl.UICulture = "auto"
        __ctrl.Theme = "DefaultTheme"
        InitializeCulture()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        Dim headControl As HtmlHead = __BuildControl__control2()
        parser.AddParsedSubObject(headControl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf))
        Dim formControl As HtmlForm = __BuildControlmainForm()
        parser.AddParsedSubObject(formControl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>"))
        __ctrl.Title = Convert.ToString(Me.GetLocalResourceObject("VerificationAbortedKey.Title"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        __BuildControlTree(Me)
        AddWrappedFileDependencies(__fileDependencies)
        Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 62445680
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
