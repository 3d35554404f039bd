Option Strict On
Option Explicit On

Imports Torlatix.WelleLia.WebStations
Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
Public Class scanning_aspx
    Inherits Global.Scanning
    Implements System.Web.IHttpHandler

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()> _
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/Scanning.aspx"
        If Not __initialized Then
            Dim dependencies As String() = New String(1) {}
            dependencies(0) = "~/Scanning.aspx"
            dependencies(1) = "~/Scanning.aspx.vb"
            __fileDependencies = GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control3() As HtmlMeta
        Dim meta As HtmlMeta = New HtmlMeta()
        CType(meta, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
        meta.Content = "IE=10"
        Return meta
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control4() As HtmlTitle
        Dim title As HtmlTitle = New HtmlTitle()
        Return title
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control5() As HtmlLink
        Dim link As HtmlLink = New HtmlLink()
        CType(link, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
        link.Href = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CultureInfo.CurrentCulture)
        Return link
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control6() As HtmlLink
        Dim link As HtmlLink = New HtmlLink()
        link.Href = "SilverlightPluginStyles.css"
        CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
        CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
        Return link
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control2() As HtmlHead
        Dim head As HtmlHead = New HtmlHead("head")
        Dim meta As HtmlMeta = __BuildControl__control3()
        Dim parser As IParserAccessor = head
        parser.AddParsedSubObject(meta)
        Dim title As HtmlTitle = __BuildControl__control4()
        parser.AddParsedSubObject(title)
        Dim iconLink As HtmlLink = __BuildControl__control5()
        parser.AddParsedSubObject(iconLink)
        Dim styleLink As HtmlLink = __BuildControl__control6()
        parser.AddParsedSubObject(styleLink)
        parser.AddParsedSubObject(New LiteralControl(PageLiterals.ScriptsHead))
        Return head
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control7() As Label
        Dim label As Label = New Label()
        label.ApplyStyleSheetSkin(Me)
        label.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "InstallingPlugin"), CultureInfo.CurrentCulture)
        Return label
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlmainForm() As HtmlForm
        Dim form As HtmlForm = New HtmlForm()
        mainForm = form
        form.ID = "mainForm"
        CType(form, IAttributeAccessor).SetAttribute("style", "height:100%")
        Dim parser As IParserAccessor = form
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "<div id=""loader"" style=""padding:50px; text-align:center;"">" & vbCrLf & vbTab & vbTab & vbTab & "<img src=""Images/loader.gif""/>" & vbCrLf & vbTab & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & vbTab))
        Dim label As Label = __BuildControl__control7()
        parser.AddParsedSubObject(label)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "</div>" & PageLiterals.SilverlightObject("Scanning.xap")))
        Return form
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlmainBody() As HtmlGenericControl
        Dim body As HtmlGenericControl = New HtmlGenericControl("body")
        mainBody = body
        body.ID = "mainBody"
        Dim parser As IParserAccessor = body
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"">" & vbCrLf & vbTab & "    checkUnloadTime();" & vbCrLf & vbTab & "</script>" & vbCrLf))
        Dim form As HtmlForm = __BuildControlmainForm()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Return body
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal __ctrl As scanning_aspx)
        __ctrl.EnableTheming = False
        __ctrl.Culture = "auto"
        __ctrl.UICulture = "auto"
        __ctrl.Theme = "DefaultTheme"
        __ctrl.MaintainScrollPositionOnPostBack = True
        InitializeCulture()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        Dim head As HtmlHead = __BuildControl__control2()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim body As HtmlGenericControl = __BuildControlmainBody()
        parser.AddParsedSubObject(body)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</html>"))
        __ctrl.Title = Convert.ToString(Me.GetLocalResourceObject("ScanningKey.Title"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        __BuildControlTree(Me)
        AddWrappedFileDependencies(__fileDependencies)
        Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return 660579893
    End Function

    <DebuggerNonUserCode()> _
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
