Imports Torlatix.WelleLia.WebStations
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Partial Public Class GetTaskPage

    '''<summary>
    '''mainForm control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected mainForm As Global.System.Web.UI.HtmlControls.HtmlForm

    '''<summary>
    '''mainBody control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected mainBody As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''Profile property.
    '''</summary>
    '''<remarks>
    '''Auto-generated property.
    '''</remarks>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance property.
    '''</summary>
    '''<remarks>
    '''Auto-generated property.
    '''</remarks>
    Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property
End Class

Namespace Global.ASP
    Public Class gettaskpage_aspx
        Inherits GetTaskPage

        Private Shared initialized As Boolean
        Private Shared stringResource As Object
        Private Shared fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/GetTaskPage.aspx"
            If Not initialized Then
                Dim dependencies(1) As String
                dependencies(0) = "~/GetTaskPage.aspx"
                dependencies(1) = "~/GetTaskPage.aspx.cs"
                fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildMetaControl() As HtmlMeta
            Dim meta As New HtmlMeta()
            CType(meta, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
            meta.Content = "IE=10"
            Return meta
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildTitleControl() As HtmlTitle
            Dim title As New HtmlTitle()
            Return title
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildIconLinkControl() As HtmlLink
            Dim link As New HtmlLink()
            CType(link, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
            link.Href = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CultureInfo.CurrentCulture)
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildStyleLinkControl() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "SilverlightPluginStyles.css"
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildHeadControl() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim meta As HtmlMeta = BuildMetaControl()
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(meta)
            Dim title As HtmlTitle = BuildTitleControl()
            parser.AddParsedSubObject(title)
            Dim iconLink As HtmlLink = BuildIconLinkControl()
            parser.AddParsedSubObject(iconLink)
            Dim styleLink As HtmlLink = BuildStyleLinkControl()
            parser.AddParsedSubObject(styleLink)
            parser.AddParsedSubObject(New LiteralControl(PageLiterals.ScriptsHead))
            Return head
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildMainForm() As HtmlForm
            Dim form As New HtmlForm()
            mainForm = form
            form.ID = "mainForm"
            CType(form, IAttributeAccessor).SetAttribute("style", "height:100%")
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(New LiteralControl(PageLiterals.SilverlightObject("GetTask.xap")))
            Return form
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildMainBody() As HtmlGenericControl
            Dim body As New HtmlGenericControl("body")
            mainBody = body
            body.ID = "mainBody"
            Dim parser As IParserAccessor = body
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"">" & vbCrLf & vbTab & "    checkUnloadTime();" & vbCrLf & vbTab & "</script>" & vbCrLf))
            Dim form As HtmlForm = BuildMainForm()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Return body
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildControlTree(ByVal ctrl As gettaskpage_aspx)
            ctrl.Culture = "auto"
            ctrl.UICulture = "auto"
            ctrl.Theme = "DefaultTheme"
            ctrl.MaintainScrollPositionOnPostBack = True
            Me.InitializeCulture()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            Dim head As HtmlHead = BuildHeadControl()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim body As HtmlGenericControl = BuildMainBody()
            parser.AddParsedSubObject(body)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</html>"))
            ctrl.Title = Convert.ToString(Me.GetLocalResourceObject("GetTaskPageKey.Title"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
            Me.AddWrappedFileDependencies(fileDependencies)
            Me.Request.ValidateInput()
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
