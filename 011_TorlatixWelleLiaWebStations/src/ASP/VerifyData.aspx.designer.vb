Option Strict On
Option Explicit On

Imports Torlatix.WelleLia.WebStations
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace Global.ASP
Public Class verifydata_aspx
    Inherits VerifyData

    Private Shared pageInitialized As Boolean
    Private Shared pageStringResource As Object
    Private Shared pageFileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/VerifyData.aspx"
        If Not pageInitialized Then
            Dim dependencies(1) As String
            dependencies(0) = "~/VerifyData.aspx"
            dependencies(1) = "~/VerifyData.aspx.cs"
            pageFileDependencies = GetWrappedFileDependencies(dependencies)
            pageInitialized = True
        End If
    End Sub

    <DebuggerNonUserCode()>
    Private Function BuildCompatibilityMeta() As HtmlMeta
        Dim meta As New HtmlMeta()
        CType(meta, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
        meta.Content = "IE=Edge"
        Return meta
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildTitleControl() As HtmlTitle
        Dim titleControl As New HtmlTitle()
        Return titleControl
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildIconLink() As HtmlLink
        Dim iconLink As New HtmlLink()
        CType(iconLink, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
        iconLink.Href = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), System.Globalization.CultureInfo.CurrentCulture)
        Return iconLink
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildStyleSheetLink() As HtmlLink
        Dim styleLink As New HtmlLink()
        styleLink.Href = "SilverlightPluginStyles.css"
        CType(styleLink, IAttributeAccessor).SetAttribute("type", "text/css")
        CType(styleLink, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        Return styleLink
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildHeadControl() As HtmlHead
        Dim head As New HtmlHead("head")
        Dim meta As HtmlMeta = BuildCompatibilityMeta()
        Dim parser As IParserAccessor = head
        parser.AddParsedSubObject(meta)
        Dim titleControl As HtmlTitle = BuildTitleControl()
        parser.AddParsedSubObject(titleControl)
        Dim iconLink As HtmlLink = BuildIconLink()
        parser.AddParsedSubObject(iconLink)
        Dim styleLink As HtmlLink = BuildStyleSheetLink()
        parser.AddParsedSubObject(styleLink)
        parser.AddParsedSubObject(New LiteralControl(PageLiterals.ScriptsHead))
        Return head
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildMainForm() As HtmlForm
        Dim pageForm As New HtmlForm()
        mainForm = pageForm
        pageForm.ID = "mainForm"
        CType(pageForm, IAttributeAccessor).SetAttribute("style", "height:100%")
        Dim parser As IParserAccessor = pageForm
        parser.AddParsedSubObject(New LiteralControl(PageLiterals.SilverlightObject("DataVerification.xap")))
        Return pageForm
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildMainBody() As HtmlGenericControl
        Dim body As New HtmlGenericControl("body")
        mainBody = body
        body.ID = "mainBody"
        Dim parser As IParserAccessor = body
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"">" & vbCrLf & vbTab & "    checkUnloadTime();" & vbCrLf & vbTab & "</script>" & vbCrLf))
        Dim pageForm As HtmlForm = BuildMainForm()
        parser.AddParsedSubObject(pageForm)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Return body
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildControlTree(ByVal targetPage As verifydata_aspx)
        targetPage.Culture = "auto"
        targetPage.UICulture = "auto"
        targetPage.Theme = ""
        targetPage.EnableViewState = False
        targetPage.MaintainScrollPositionOnPostBack = True
        InitializeCulture()
        Dim parser As IParserAccessor = targetPage
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        Dim head As HtmlHead = BuildHeadControl()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim body As HtmlGenericControl = BuildMainBody()
        parser.AddParsedSubObject(body)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</html>"))
        targetPage.Title = Convert.ToString(Me.GetLocalResourceObject("DataVerificationKey.Title"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        BuildControlTree(Me)
        AddWrappedFileDependencies(pageFileDependencies)
        Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 249384976
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
