Option Strict On
Option Explicit On


Imports Resources
Namespace Global.ASP
Public Class upgradesilverlight_aspx
    Inherits Global.Torlatix.WelleLia.WebStations.Verification.UpgrageSilverlight
    Implements System.Web.SessionState.IRequiresSessionState, System.Web.IHttpHandler

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.AppRelativeVirtualPath = "~/UpgradeSilverlight.aspx"
        If Not upgradesilverlight_aspx.__initialized Then
            upgradesilverlight_aspx.__stringResource = Nothing
            Dim dependencies As String() = New String(0) {}
            dependencies(0) = "~/UpgradeSilverlight.aspx"
            upgradesilverlight_aspx.__fileDependencies = MyBase.GetWrappedFileDependencies(dependencies)
            upgradesilverlight_aspx.__initialized = True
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
    Private Function __BuildControl__control9() As System.Web.UI.WebControls.Image
        Dim logoImage As System.Web.UI.WebControls.Image = New System.Web.UI.WebControls.Image()
        logoImage.ApplyStyleSheetSkin(Me)
        logoImage.ImageUrl = System.Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "StationLogoImagePath"), System.Globalization.CultureInfo.CurrentCulture)
        Return logoImage
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As System.Web.UI.HtmlControls.HtmlTableCell
        Dim logoCell As System.Web.UI.HtmlControls.HtmlTableCell = New System.Web.UI.HtmlControls.HtmlTableCell("td")
        CType(logoCell, System.Web.UI.IAttributeAccessor).SetAttribute("class", "errorPage_LogoClass")
        Dim parser As System.Web.UI.IParserAccessor = logoCell
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim logoImage As System.Web.UI.WebControls.Image = Me.__BuildControl__control9()
        parser.AddParsedSubObject(logoImage)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Return logoCell
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control7(ByVal __ctrl As System.Web.UI.HtmlControls.HtmlTableCellCollection)
        Dim logoCell As System.Web.UI.HtmlControls.HtmlTableCell = Me.__BuildControl__control8()
        __ctrl.Add(logoCell)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlheaderImage() As System.Web.UI.HtmlControls.HtmlTableRow
        Dim imageRow As System.Web.UI.HtmlControls.HtmlTableRow = New System.Web.UI.HtmlControls.HtmlTableRow()
        headerImage = imageRow
        imageRow.ID = "headerImage"
        Me.__BuildControl__control7(imageRow.Cells)
        Return imageRow
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control12() As System.Web.UI.WebControls.Image
        Dim gradientImage As System.Web.UI.WebControls.Image = New System.Web.UI.WebControls.Image()
        gradientImage.ApplyStyleSheetSkin(Me)
        gradientImage.CssClass = "errorPage_GradientClass"
        gradientImage.ImageUrl = System.Convert.ToString(MyBase.GetGlobalResourceObject("NonLocalizedResources", "BackgroundGradientGrayImagePath"), System.Globalization.CultureInfo.CurrentCulture)
        Return gradientImage
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control11() As System.Web.UI.HtmlControls.HtmlTableCell
        Dim gradientCell As System.Web.UI.HtmlControls.HtmlTableCell = New System.Web.UI.HtmlControls.HtmlTableCell("td")
        Dim parser As System.Web.UI.IParserAccessor = gradientCell
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim gradientImage As System.Web.UI.WebControls.Image = Me.__BuildControl__control12()
        parser.AddParsedSubObject(gradientImage)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Return gradientCell
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control10(ByVal __ctrl As System.Web.UI.HtmlControls.HtmlTableCellCollection)
        Dim gradientCell As System.Web.UI.HtmlControls.HtmlTableCell = Me.__BuildControl__control11()
        __ctrl.Add(gradientCell)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlheaderSubimage() As System.Web.UI.HtmlControls.HtmlTableRow
        Dim subimageRow As System.Web.UI.HtmlControls.HtmlTableRow = New System.Web.UI.HtmlControls.HtmlTableRow()
        headerSubimage = subimageRow
        subimageRow.ID = "headerSubimage"
        Me.__BuildControl__control10(subimageRow.Cells)
        Return subimageRow
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control14() As System.Web.UI.HtmlControls.HtmlTableCell
        Dim emptyCell As System.Web.UI.HtmlControls.HtmlTableCell = New System.Web.UI.HtmlControls.HtmlTableCell("td")
        CType(emptyCell, System.Web.UI.IAttributeAccessor).SetAttribute("class", "errorPage_EmptyCellClass")
        Dim parser As System.Web.UI.IParserAccessor = emptyCell
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl("&nbsp;"))
        Return emptyCell
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control13(ByVal __ctrl As System.Web.UI.HtmlControls.HtmlTableCellCollection)
        Dim emptyCell As System.Web.UI.HtmlControls.HtmlTableCell = Me.__BuildControl__control14()
        __ctrl.Add(emptyCell)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlheaderUnderline() As System.Web.UI.HtmlControls.HtmlTableRow
        Dim underlineRow As System.Web.UI.HtmlControls.HtmlTableRow = New System.Web.UI.HtmlControls.HtmlTableRow()
        headerUnderline = underlineRow
        underlineRow.ID = "headerUnderline"
        Me.__BuildControl__control13(underlineRow.Cells)
        Return underlineRow
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control15() As System.Web.UI.WebControls.Label
        Dim briefLabel As System.Web.UI.WebControls.Label = New System.Web.UI.WebControls.Label()
        briefLabel.ApplyStyleSheetSkin(Me)
        Dim labelFont As System.Web.UI.WebControls.FontInfo = briefLabel.Font
        Dim fontNames As String() = New String(0) {}
        fontNames(0) = "Verdana"
        labelFont.Names = fontNames
        briefLabel.Font.Size = New System.Web.UI.WebControls.FontUnit(New System.Web.UI.WebControls.Unit(16.0R, System.Web.UI.WebControls.UnitType.Point))
        briefLabel.Text = System.Convert.ToString(MyBase.GetLocalResourceObject("BriefLabelKey.Text"), System.Globalization.CultureInfo.CurrentCulture)
        Return briefLabel
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control16() As System.Web.UI.WebControls.Label
        Dim fullLabel As System.Web.UI.WebControls.Label = New System.Web.UI.WebControls.Label()
        fullLabel.ApplyStyleSheetSkin(Me)
        Dim labelFont As System.Web.UI.WebControls.FontInfo = fullLabel.Font
        Dim fontNames As String() = New String(0) {}
        fontNames(0) = "Verdana"
        labelFont.Names = fontNames
        fullLabel.Font.Size = New System.Web.UI.WebControls.FontUnit(New System.Web.UI.WebControls.Unit(10.0R, System.Web.UI.WebControls.UnitType.Point))
        fullLabel.Width = New System.Web.UI.WebControls.Unit(600.0R, System.Web.UI.WebControls.UnitType.Pixel)
        fullLabel.Text = System.Convert.ToString(MyBase.GetLocalResourceObject("FullLabelKey.Text"), System.Globalization.CultureInfo.CurrentCulture)
        Return fullLabel
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As System.Web.UI.HtmlControls.HtmlForm
        Dim htmlForm As System.Web.UI.HtmlControls.HtmlForm = New System.Web.UI.HtmlControls.HtmlForm()
        Dim parser As System.Web.UI.IParserAccessor = htmlForm
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & "<div class=""errorPage_OuterDivClass"">" & vbCrLf & vbTab & vbTab & "<table width=""100%"">" & vbCrLf & vbTab & vbTab & vbTab))
        Dim imageRow As System.Web.UI.HtmlControls.HtmlTableRow = Me.__BuildControlheaderImage()
        parser.AddParsedSubObject(imageRow)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Dim subimageRow As System.Web.UI.HtmlControls.HtmlTableRow = Me.__BuildControlheaderSubimage()
        parser.AddParsedSubObject(subimageRow)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Dim underlineRow As System.Web.UI.HtmlControls.HtmlTableRow = Me.__BuildControlheaderUnderline()
        parser.AddParsedSubObject(underlineRow)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<tr><td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim briefLabel As System.Web.UI.WebControls.Label = Me.__BuildControl__control15()
        parser.AddParsedSubObject(briefLabel)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr><td style=""padding-top: 20px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim fullLabel As System.Web.UI.WebControls.Label = Me.__BuildControl__control16()
        parser.AddParsedSubObject(fullLabel)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & "</table>" & vbCrLf))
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
    Private Sub __BuildControlTree(ByVal __ctrl As upgradesilverlight_aspx)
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
        __ctrl.Title = System.Convert.ToString(MyBase.GetLocalResourceObject("UpgradeSilverlightKey.Title"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        MyBase.SetStringResourcePointer(upgradesilverlight_aspx.__stringResource, 0)
        Me.__BuildControlTree(Me)
        MyBase.AddWrappedFileDependencies(upgradesilverlight_aspx.__fileDependencies)
        MyBase.Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 112888382
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
