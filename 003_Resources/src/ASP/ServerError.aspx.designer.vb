Option Strict On
Option Explicit On


Imports Resources
Namespace Global.ASP
Public Class servererror_aspx
    Inherits Global.Torlatix.WelleLia.WebStations.Verification.ServerError
    Implements System.Web.SessionState.IRequiresSessionState, System.Web.IHttpHandler

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.AppRelativeVirtualPath = "~/ServerError.aspx"
        If Not servererror_aspx.__initialized Then
            servererror_aspx.__stringResource = Nothing
            Dim dependencies As String() = New String(0) {}
            dependencies(0) = "~/ServerError.aspx"
            servererror_aspx.__fileDependencies = MyBase.GetWrappedFileDependencies(dependencies)
            servererror_aspx.__initialized = True
        End If
    End Sub
    
    '''<summary>
    '''Profile property.
    '''</summary>
    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile,Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property
    
    '''<summary>
    '''ApplicationInstance property.
    '''</summary>
    Protected ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance,Global.ASP.global_asax)
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As System.Web.UI.HtmlControls.HtmlMeta
        Dim meta As System.Web.UI.HtmlControls.HtmlMeta = New System.Web.UI.HtmlControls.HtmlMeta()
        CType(meta, System.Web.UI.IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
        meta.Content = "IE=Edge"
        Return meta
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As System.Web.UI.HtmlControls.HtmlTitle
        Dim htmlTitle As System.Web.UI.HtmlControls.HtmlTitle = New System.Web.UI.HtmlControls.HtmlTitle()
        Return htmlTitle
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As System.Web.UI.HtmlControls.HtmlLink
        Dim iconLink As System.Web.UI.HtmlControls.HtmlLink = New System.Web.UI.HtmlControls.HtmlLink()
        CType(iconLink, System.Web.UI.IAttributeAccessor).SetAttribute("rel", "shortcut icon")
        iconLink.Href = System.Convert.ToString(MyBase.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), System.Globalization.CultureInfo.CurrentCulture)
        Return iconLink
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As System.Web.UI.HtmlControls.HtmlHead
        Dim head As System.Web.UI.HtmlControls.HtmlHead = New System.Web.UI.HtmlControls.HtmlHead("head")
        Dim meta As System.Web.UI.HtmlControls.HtmlMeta = Me.__BuildControl__control3()
        Dim parser As System.Web.UI.IParserAccessor = head
        parser.AddParsedSubObject(meta)
        Dim htmlTitle As System.Web.UI.HtmlControls.HtmlTitle = Me.__BuildControl__control4()
        parser.AddParsedSubObject(htmlTitle)
        Dim iconLink As System.Web.UI.HtmlControls.HtmlLink = Me.__BuildControl__control5()
        parser.AddParsedSubObject(iconLink)
        Return head
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlheaderImage() As System.Web.UI.WebControls.Image
        Dim logoImage As System.Web.UI.WebControls.Image = New System.Web.UI.WebControls.Image()
        headerImage = logoImage
        logoImage.ApplyStyleSheetSkin(Me)
        logoImage.ID = "headerImage"
        logoImage.AlternateText = System.Convert.ToString(MyBase.GetLocalResourceObject("StationLogoKey.AlternateText"), System.Globalization.CultureInfo.CurrentCulture)
        logoImage.ImageUrl = System.Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "StationLogoImagePath"), System.Globalization.CultureInfo.CurrentCulture)
        Return logoImage
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlheaderUnderline() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim underlineDiv As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("div")
        headerUnderline = underlineDiv
        CType(underlineDiv, System.Web.UI.IAttributeAccessor).SetAttribute("class", "global_HorizontalLineDivClass")
        underlineDiv.ID = "headerUnderline"
        Dim parser As System.Web.UI.IParserAccessor = underlineDiv
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<hr />" & vbCrLf & vbTab & vbTab))
        Return underlineDiv
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control7() As System.Web.UI.WebControls.Literal
        Dim captionLiteral As System.Web.UI.WebControls.Literal = New System.Web.UI.WebControls.Literal()
        captionLiteral.Text = System.Convert.ToString(MyBase.GetLocalResourceObject("CaptionKey.Text"), System.Globalization.CultureInfo.CurrentCulture)
        Return captionLiteral
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlReturnLink() As System.Web.UI.WebControls.HyperLink
        Dim returnHyperLink As System.Web.UI.WebControls.HyperLink = New System.Web.UI.WebControls.HyperLink()
        ReturnLink = returnHyperLink
        returnHyperLink.ApplyStyleSheetSkin(Me)
        returnHyperLink.ID = "ReturnLink"
        returnHyperLink.Text = System.Convert.ToString(MyBase.GetLocalResourceObject("ReturnLinkKey.Text"), System.Globalization.CultureInfo.CurrentCulture)
        returnHyperLink.NavigateUrl = System.Convert.ToString(MyBase.GetLocalResourceObject("ReturnLinkKey.NavigateUrl"), System.Globalization.CultureInfo.CurrentCulture)
        Return returnHyperLink
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As System.Web.UI.WebControls.Literal
        Dim detailsHeaderLiteral As System.Web.UI.WebControls.Literal = New System.Web.UI.WebControls.Literal()
        detailsHeaderLiteral.Text = System.Convert.ToString(MyBase.GetLocalResourceObject("DetailsKey.Text"), System.Globalization.CultureInfo.CurrentCulture)
        Return detailsHeaderLiteral
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlDetailsLiteral() As System.Web.UI.WebControls.Literal
        Dim detailsText As System.Web.UI.WebControls.Literal = New System.Web.UI.WebControls.Literal()
        DetailsLiteral = detailsText
        detailsText.ID = "DetailsLiteral"
        Return detailsText
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As System.Web.UI.HtmlControls.HtmlForm
        Dim htmlForm As System.Web.UI.HtmlControls.HtmlForm = New System.Web.UI.HtmlControls.HtmlForm()
        Dim parser As System.Web.UI.IParserAccessor = htmlForm
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & "<div class=""error_MainDivClass"">" & vbCrLf & vbTab & vbTab))
        Dim logoImage As System.Web.UI.WebControls.Image = Me.__BuildControlheaderImage()
        parser.AddParsedSubObject(logoImage)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab))
        Dim underlineDiv As System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlheaderUnderline()
        parser.AddParsedSubObject(underlineDiv)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & "<div class=""error_CaptionDivClass"">" & vbCrLf & vbTab & vbTab & vbTab))
        Dim captionLiteral As System.Web.UI.WebControls.Literal = Me.__BuildControl__control7()
        parser.AddParsedSubObject(captionLiteral)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & "<div class=""error_ReturnToStationDivClass"">" & vbCrLf & vbTab & vbTab & vbTab))
        Dim returnHyperLink As System.Web.UI.WebControls.HyperLink = Me.__BuildControlReturnLink()
        parser.AddParsedSubObject(returnHyperLink)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & "<div class=""error_DetailsHeaderDivClass"">" & vbCrLf & vbTab & vbTab & vbTab))
        Dim detailsHeaderLiteral As System.Web.UI.WebControls.Literal = Me.__BuildControl__control8()
        parser.AddParsedSubObject(detailsHeaderLiteral)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & "<div class=""error_DetailsDivClass"">" & vbCrLf & vbTab & vbTab & vbTab))
        Dim detailsText As System.Web.UI.WebControls.Literal = Me.__BuildControlDetailsLiteral()
        parser.AddParsedSubObject(detailsText)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & "</div>" & vbCrLf))
        Return htmlForm
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlmainBody() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim body As System.Web.UI.HtmlControls.HtmlGenericControl = New System.Web.UI.HtmlControls.HtmlGenericControl("body")
        mainBody = body
        body.ID = "mainBody"
        Dim parser As System.Web.UI.IParserAccessor = body
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        Dim htmlForm As System.Web.UI.HtmlControls.HtmlForm = Me.__BuildControl__control6()
        parser.AddParsedSubObject(htmlForm)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        Return body
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As servererror_aspx)
        __ctrl.Culture = "auto"
        __ctrl.UICulture = "auto"
        __ctrl.Theme = "DefaultTheme"
        __ctrl.MaintainScrollPositionOnPostBack = True
        Me.InitializeCulture()
        Dim parser As System.Web.UI.IParserAccessor = __ctrl
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        Dim head As System.Web.UI.HtmlControls.HtmlHead = Me.__BuildControl__control2()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        Dim body As System.Web.UI.HtmlControls.HtmlGenericControl = Me.__BuildControlmainBody()
        parser.AddParsedSubObject(body)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</html>"))
        __ctrl.Title = System.Convert.ToString(MyBase.GetLocalResourceObject("ErrorKey.Title"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        MyBase.SetStringResourcePointer(servererror_aspx.__stringResource, 0)
        Me.__BuildControlTree(Me)
        MyBase.AddWrappedFileDependencies(servererror_aspx.__fileDependencies)
        MyBase.Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -985109311
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
