Imports Torlatix.WelleLia.WebStations
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Partial Public Class [Error]

    '''<summary>
    '''headerImage control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected headerImage As Global.System.Web.UI.WebControls.Image

    '''<summary>
    '''headerUnderline control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected headerUnderline As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    '''<summary>
    '''ReturnLink control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected ReturnLink As Global.System.Web.UI.WebControls.HyperLink

    '''<summary>
    '''DetailsLiteral control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected DetailsLiteral As Global.System.Web.UI.WebControls.Literal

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
    Public Class error_aspx
        Inherits [Error]

        Private Shared initialized As Boolean
        Private Shared stringResource As Object
        Private Shared fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/Error.aspx"
            If Not initialized Then
                Dim dependencies(1) As String
                dependencies(0) = "~/Error.aspx"
                dependencies(1) = "~/Error.aspx.cs"
                fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildMetaControl() As HtmlMeta
            Dim meta As New HtmlMeta()
            CType(meta, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
            meta.Content = "IE=Edge"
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
        Private Function BuildHeadControl() As HtmlHead
            Dim head As New HtmlHead("head")
            Dim meta As HtmlMeta = BuildMetaControl()
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(meta)
            Dim title As HtmlTitle = BuildTitleControl()
            parser.AddParsedSubObject(title)
            Dim iconLink As HtmlLink = BuildIconLinkControl()
            parser.AddParsedSubObject(iconLink)
            Return head
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildHeaderImage() As System.Web.UI.WebControls.Image
            Dim image As New System.Web.UI.WebControls.Image()
            headerImage = image
            image.ApplyStyleSheetSkin(Me)
            image.ID = "headerImage"
            image.AlternateText = Convert.ToString(Me.GetLocalResourceObject("StationLogoKey.AlternateText"), CultureInfo.CurrentCulture)
            image.ImageUrl = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "StationLogoImagePath"), CultureInfo.CurrentCulture)
            Return image
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildHeaderUnderline() As HtmlGenericControl
            Dim underline As New HtmlGenericControl("div")
            headerUnderline = underline
            CType(underline, IAttributeAccessor).SetAttribute("class", "global_HorizontalLineDivClass")
            underline.ID = "headerUnderline"
            Dim parser As IParserAccessor = underline
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<hr />" & vbCrLf & vbTab & vbTab))
            Return underline
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildCaptionLiteral() As System.Web.UI.WebControls.Literal
            Dim literal As New System.Web.UI.WebControls.Literal()
            literal.Text = Convert.ToString(Me.GetLocalResourceObject("CaptionKey.Text"), CultureInfo.CurrentCulture)
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildReturnLink() As System.Web.UI.WebControls.HyperLink
            Dim link As New System.Web.UI.WebControls.HyperLink()
            ReturnLink = link
            link.ApplyStyleSheetSkin(Me)
            link.ID = "ReturnLink"
            link.Text = Convert.ToString(Me.GetLocalResourceObject("ReturnLinkKey.Text"), CultureInfo.CurrentCulture)
            link.NavigateUrl = Convert.ToString(Me.GetLocalResourceObject("ReturnLinkKey.NavigateUrl"), CultureInfo.CurrentCulture)
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildDetailsHeaderLiteral() As System.Web.UI.WebControls.Literal
            Dim literal As New System.Web.UI.WebControls.Literal()
            literal.Text = Convert.ToString(Me.GetLocalResourceObject("DetailsKey.Text"), CultureInfo.CurrentCulture)
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildDetailsLiteral() As System.Web.UI.WebControls.Literal
            Dim literal As New System.Web.UI.WebControls.Literal()
            DetailsLiteral = literal
            literal.ID = "DetailsLiteral"
            Return literal
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildMainForm() As HtmlForm
            Dim form As New HtmlForm()
            mainForm = form
            form.ID = "mainForm"
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<div class=""error_MainDivClass"">" & vbCrLf & vbTab & vbTab))
            Dim image As System.Web.UI.WebControls.Image = BuildHeaderImage()
            parser.AddParsedSubObject(image)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab))
            Dim underline As HtmlGenericControl = BuildHeaderUnderline()
            parser.AddParsedSubObject(underline)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "<div class=""error_CaptionDivClass"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim caption As System.Web.UI.WebControls.Literal = BuildCaptionLiteral()
            parser.AddParsedSubObject(caption)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & "<div class=""error_ReturnToStationDivClass"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim link As System.Web.UI.WebControls.HyperLink = BuildReturnLink()
            parser.AddParsedSubObject(link)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & "<div class=""error_DetailsHeaderDivClass"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim detailsHeader As System.Web.UI.WebControls.Literal = BuildDetailsHeaderLiteral()
            parser.AddParsedSubObject(detailsHeader)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & "<div class=""error_DetailsDivClass"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim details As System.Web.UI.WebControls.Literal = BuildDetailsLiteral()
            parser.AddParsedSubObject(details)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & "</div>" & vbCrLf))
            Return form
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildMainBody() As HtmlGenericControl
            Dim body As New HtmlGenericControl("body")
            mainBody = body
            body.ID = "mainBody"
            Dim parser As IParserAccessor = body
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim form As HtmlForm = BuildMainForm()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Return body
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildControlTree(ByVal ctrl As error_aspx)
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
            ctrl.Title = Convert.ToString(Me.GetLocalResourceObject("ErrorKey.Title"), CultureInfo.CurrentCulture)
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
            Return -985109311
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
