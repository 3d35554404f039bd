Option Strict On
Option Explicit On


Imports Torlatix.WelleLia.WebStations
Namespace Global.ASP
Public Class pagenotfound_aspx
    Inherits Global.PageNotFound

    Implements System.Web.IHttpHandler

    Private Shared __initialized As Boolean

    Private Shared __stringResource As Object

    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub New()
        MyBase.New
        Me.AppRelativeVirtualPath = "~/PageNotFound.aspx"
        If (Not ASP.pagenotfound_aspx.__initialized) Then
            Dim dependencies(1) As String
            dependencies(0) = "~/PageNotFound.aspx"
            dependencies(1) = "~/PageNotFound.aspx.vb"
            ASP.pagenotfound_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            ASP.pagenotfound_aspx.__initialized = true
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control2() As System.Web.UI.HtmlControls.HtmlMeta
        Dim ctrl As System.Web.UI.HtmlControls.HtmlMeta
        ctrl = New System.Web.UI.HtmlControls.HtmlMeta
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
        ctrl.Content = "IE=Edge"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control3() As System.Web.UI.HtmlControls.HtmlTitle
        Dim ctrl As System.Web.UI.HtmlControls.HtmlTitle
        ctrl = New System.Web.UI.HtmlControls.HtmlTitle
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control4() As System.Web.UI.HtmlControls.HtmlLink
        Dim ctrl As System.Web.UI.HtmlControls.HtmlLink
        ctrl = New System.Web.UI.HtmlControls.HtmlLink
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("rel", "shortcut icon")
        ctrl.Href = System.Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), System.Globalization.CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlHead1() As System.Web.UI.HtmlControls.HtmlHead
        Dim ctrl As System.Web.UI.HtmlControls.HtmlHead
        ctrl = New System.Web.UI.HtmlControls.HtmlHead("head")
        Me.Head1 = ctrl
        ctrl.ID = "Head1"
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlMeta
        __ctrl = Me.__BuildControl__control2
        Dim parser As System.Web.UI.IParserAccessor
        parser = CType(ctrl, System.Web.UI.IParserAccessor)
        parser.AddParsedSubObject(__ctrl)
        Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlTitle
        __ctrl1 = Me.__BuildControl__control3
        parser.AddParsedSubObject(__ctrl1)
        Dim __ctrl2 As System.Web.UI.HtmlControls.HtmlLink
        __ctrl2 = Me.__BuildControl__control4
        parser.AddParsedSubObject(__ctrl2)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlImage1() As System.Web.UI.WebControls.Image
        Dim ctrl As System.Web.UI.WebControls.Image
        ctrl = New System.Web.UI.WebControls.Image
        Me.Image1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Image1"
        ctrl.ImageUrl = System.Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "StationLogoImagePath"), System.Globalization.CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control6() As System.Web.UI.HtmlControls.HtmlTableCell
        Dim ctrl As System.Web.UI.HtmlControls.HtmlTableCell
        ctrl = New System.Web.UI.HtmlControls.HtmlTableCell("td")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "notFound_LogoClass")
        Dim parser As System.Web.UI.IParserAccessor
        parser = CType(ctrl, System.Web.UI.IParserAccessor)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim __ctrl As System.Web.UI.WebControls.Image
        __ctrl = Me.__BuildControlImage1
        parser.AddParsedSubObject(__ctrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control5(ByVal __ctrl As System.Web.UI.HtmlControls.HtmlTableCellCollection)
        Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlTableCell
        __ctrl1 = Me.__BuildControl__control6
        __ctrl.Add(__ctrl1)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlheaderImage() As System.Web.UI.HtmlControls.HtmlTableRow
        Dim ctrl As System.Web.UI.HtmlControls.HtmlTableRow
        ctrl = New System.Web.UI.HtmlControls.HtmlTableRow
        Me.headerImage = ctrl
        ctrl.ID = "headerImage"
        Me.__BuildControl__control5(ctrl.Cells)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlImage2() As System.Web.UI.WebControls.Image
        Dim ctrl As System.Web.UI.WebControls.Image
        ctrl = New System.Web.UI.WebControls.Image
        Me.Image2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Image2"
        ctrl.CssClass = "notFound_GradientClass"
        ctrl.ImageUrl = System.Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "BackgroundGradientGrayImagePath"), System.Globalization.CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control8() As System.Web.UI.HtmlControls.HtmlTableCell
        Dim ctrl As System.Web.UI.HtmlControls.HtmlTableCell
        ctrl = New System.Web.UI.HtmlControls.HtmlTableCell("td")
        Dim parser As System.Web.UI.IParserAccessor
        parser = CType(ctrl, System.Web.UI.IParserAccessor)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim __ctrl As System.Web.UI.WebControls.Image
        __ctrl = Me.__BuildControlImage2
        parser.AddParsedSubObject(__ctrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control7(ByVal __ctrl As System.Web.UI.HtmlControls.HtmlTableCellCollection)
        Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlTableCell
        __ctrl1 = Me.__BuildControl__control8
        __ctrl.Add(__ctrl1)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlheaderSubimage() As System.Web.UI.HtmlControls.HtmlTableRow
        Dim ctrl As System.Web.UI.HtmlControls.HtmlTableRow
        ctrl = New System.Web.UI.HtmlControls.HtmlTableRow
        Me.headerSubimage = ctrl
        ctrl.ID = "headerSubimage"
        Me.__BuildControl__control7(ctrl.Cells)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control10() As System.Web.UI.HtmlControls.HtmlTableCell
        Dim ctrl As System.Web.UI.HtmlControls.HtmlTableCell
        ctrl = New System.Web.UI.HtmlControls.HtmlTableCell("td")
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "notFound_EmptyCellClass")
        Dim parser As System.Web.UI.IParserAccessor
        parser = CType(ctrl, System.Web.UI.IParserAccessor)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl("&nbsp;"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControl__control9(ByVal __ctrl As System.Web.UI.HtmlControls.HtmlTableCellCollection)
        Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlTableCell
        __ctrl1 = Me.__BuildControl__control10
        __ctrl.Add(__ctrl1)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlheaderUnderline() As System.Web.UI.HtmlControls.HtmlTableRow
        Dim ctrl As System.Web.UI.HtmlControls.HtmlTableRow
        ctrl = New System.Web.UI.HtmlControls.HtmlTableRow
        Me.headerUnderline = ctrl
        ctrl.ID = "headerUnderline"
        Me.__BuildControl__control9(ctrl.Cells)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlmessageLabel() As System.Web.UI.WebControls.Label
        Dim ctrl As System.Web.UI.WebControls.Label
        ctrl = New System.Web.UI.WebControls.Label
        Me.messageLabel = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "messageLabel"
        ctrl.CssClass = "notFound_MessageClass"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlHyperLink1() As System.Web.UI.WebControls.HyperLink
        Dim ctrl As System.Web.UI.WebControls.HyperLink
        ctrl = New System.Web.UI.WebControls.HyperLink
        Me.HyperLink1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "HyperLink1"
        ctrl.CssClass = "notFound_HyperLinkClass"
        ctrl.NavigateUrl = System.Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "HomePagePath"), System.Globalization.CultureInfo.CurrentCulture)
        ctrl.Text = System.Convert.ToString(Me.GetLocalResourceObject("ReturnToMainPageMessage"), System.Globalization.CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlmainForm() As System.Web.UI.HtmlControls.HtmlForm
        Dim ctrl As System.Web.UI.HtmlControls.HtmlForm
        ctrl = New System.Web.UI.HtmlControls.HtmlForm
        Me.mainForm = ctrl
        ctrl.ID = "mainForm"
        Dim parser As System.Web.UI.IParserAccessor
        parser = CType(ctrl, System.Web.UI.IParserAccessor)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & "<div class=""notFound_OuterDivClass"">" & vbCrLf & vbTab & vbTab & "<table width=""100%"">" & vbCrLf & vbTab & vbTab & vbTab))
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlTableRow
        __ctrl = Me.__BuildControlheaderImage
        parser.AddParsedSubObject(__ctrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlTableRow
        __ctrl1 = Me.__BuildControlheaderSubimage
        parser.AddParsedSubObject(__ctrl1)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Dim __ctrl2 As System.Web.UI.HtmlControls.HtmlTableRow
        __ctrl2 = Me.__BuildControlheaderUnderline
        parser.AddParsedSubObject(__ctrl2)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<tr><td align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim __ctrl3 As System.Web.UI.WebControls.Label
        __ctrl3 = Me.__BuildControlmessageLabel
        parser.AddParsedSubObject(__ctrl3)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr><td align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim __ctrl4 As System.Web.UI.WebControls.HyperLink
        __ctrl4 = Me.__BuildControlHyperLink1
        parser.AddParsedSubObject(__ctrl4)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & "</table>" & vbCrLf & vbTab & "</div>" & vbCrLf))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlmainBody() As System.Web.UI.HtmlControls.HtmlGenericControl
        Dim ctrl As System.Web.UI.HtmlControls.HtmlGenericControl
        ctrl = New System.Web.UI.HtmlControls.HtmlGenericControl("body")
        Me.mainBody = ctrl
        ctrl.ID = "mainBody"
        Dim parser As System.Web.UI.IParserAccessor
        parser = CType(ctrl, System.Web.UI.IParserAccessor)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlForm
        __ctrl = Me.__BuildControlmainForm
        parser.AddParsedSubObject(__ctrl)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControlTree(ByVal __ctrl As ASP.pagenotfound_aspx)
        __ctrl.Culture = "auto"
        __ctrl.UICulture = "auto"
        __ctrl.Theme = "DefaultTheme"
        __ctrl.MaintainScrollPositionOnPostBack = true
        Me.InitializeCulture
        Dim parser As System.Web.UI.IParserAccessor
        parser = CType(__ctrl, System.Web.UI.IParserAccessor)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlHead
        __ctrl1 = Me.__BuildControlHead1
        parser.AddParsedSubObject(__ctrl1)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
        Dim __ctrl2 As System.Web.UI.HtmlControls.HtmlGenericControl
        __ctrl2 = Me.__BuildControlmainBody
        parser.AddParsedSubObject(__ctrl2)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</html>"))
        __ctrl.Title = System.Convert.ToString(Me.GetLocalResourceObject("PageNotFoundKey.Title"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(ASP.pagenotfound_aspx.__fileDependencies)
        Me.Request.ValidateInput
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return -1321691142
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
