Option Strict On
Option Explicit On

Imports Torlatix.WelleLia.WebStations
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
Public Class upgradesilverlight_aspx
    Inherits UpgradeSilverlight

    Private Shared pageInitialized As Boolean
    Private Shared pageStringResource As Object
    Private Shared pageFileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/UpgradeSilverlight.aspx"
        If Not pageInitialized Then
            Dim dependencies(1) As String
            dependencies(0) = "~/UpgradeSilverlight.aspx"
            dependencies(1) = "~/UpgradeSilverlight.aspx.cs"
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
    Private Function BuildHeadControl() As HtmlHead
        Dim head As New HtmlHead("head")
        Dim meta As HtmlMeta = BuildCompatibilityMeta()
        Dim parser As IParserAccessor = head
        parser.AddParsedSubObject(meta)
        Dim titleControl As HtmlTitle = BuildTitleControl()
        parser.AddParsedSubObject(titleControl)
        Dim iconLink As HtmlLink = BuildIconLink()
        parser.AddParsedSubObject(iconLink)
        Return head
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildLogoImage() As WebControls.Image
        Dim logo As New WebControls.Image()
        logo.ApplyStyleSheetSkin(Me)
        logo.ImageUrl = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "StationLogoImagePath"), System.Globalization.CultureInfo.CurrentCulture)
        Return logo
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildLogoCell() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        CType(cell, IAttributeAccessor).SetAttribute("class", "errorPage_LogoClass")
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim logo As WebControls.Image = BuildLogoImage()
        parser.AddParsedSubObject(logo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Return cell
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildLogoCells(ByVal cells As HtmlTableCellCollection)
        Dim cell As HtmlTableCell = BuildLogoCell()
        cells.Add(cell)
    End Sub

    <DebuggerNonUserCode()>
    Private Function BuildHeaderImage() As HtmlTableRow
        Dim row As New HtmlTableRow()
        headerImage = row
        row.ID = "headerImage"
        BuildLogoCells(row.Cells)
        Return row
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildGradientImage() As WebControls.Image
        Dim gradient As New WebControls.Image()
        gradient.ApplyStyleSheetSkin(Me)
        gradient.CssClass = "errorPage_GradientClass"
        gradient.ImageUrl = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "BackgroundGradientGrayImagePath"), System.Globalization.CultureInfo.CurrentCulture)
        Return gradient
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildGradientCell() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim gradient As WebControls.Image = BuildGradientImage()
        parser.AddParsedSubObject(gradient)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Return cell
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildGradientCells(ByVal cells As HtmlTableCellCollection)
        Dim cell As HtmlTableCell = BuildGradientCell()
        cells.Add(cell)
    End Sub

    <DebuggerNonUserCode()>
    Private Function BuildHeaderSubimage() As HtmlTableRow
        Dim row As New HtmlTableRow()
        headerSubimage = row
        row.ID = "headerSubimage"
        BuildGradientCells(row.Cells)
        Return row
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildEmptyCell() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        CType(cell, IAttributeAccessor).SetAttribute("class", "errorPage_EmptyCellClass")
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
        Return cell
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildEmptyCells(ByVal cells As HtmlTableCellCollection)
        Dim cell As HtmlTableCell = BuildEmptyCell()
        cells.Add(cell)
    End Sub

    <DebuggerNonUserCode()>
    Private Function BuildHeaderUnderline() As HtmlTableRow
        Dim row As New HtmlTableRow()
        headerUnderline = row
        row.ID = "headerUnderline"
        BuildEmptyCells(row.Cells)
        Return row
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildBriefLabel() As Label
        Dim briefLabel As New Label()
        briefLabel.ApplyStyleSheetSkin(Me)
        Dim labelFont As FontInfo = briefLabel.Font
        Dim fontNames(0) As String
        fontNames(0) = "Verdana"
        labelFont.Names = fontNames
        briefLabel.Font.Size = New FontUnit(New Unit(16.0, UnitType.Point))
        briefLabel.Text = Convert.ToString(Me.GetLocalResourceObject("BriefLabelKey.Text"), System.Globalization.CultureInfo.CurrentCulture)
        Return briefLabel
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildFullLabel() As Label
        Dim fullLabel As New Label()
        fullLabel.ApplyStyleSheetSkin(Me)
        Dim labelFont As FontInfo = fullLabel.Font
        Dim fontNames(0) As String
        fontNames(0) = "Verdana"
        labelFont.Names = fontNames
        fullLabel.Font.Size = New FontUnit(New Unit(10.0, UnitType.Point))
        fullLabel.Width = New Unit(600.0, UnitType.Pixel)
        fullLabel.Text = Convert.ToString(Me.GetLocalResourceObject("FullLabelKey.Text"), System.Globalization.CultureInfo.CurrentCulture)
        Return fullLabel
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildMainForm() As HtmlForm
        Dim pageForm As New HtmlForm()
        mainForm = pageForm
        pageForm.ID = "mainForm"
        Dim parser As IParserAccessor = pageForm
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<div class=""errorPage_OuterDivClass"">" & vbCrLf & vbTab & vbTab & "<table width=""100%"">" & vbCrLf & vbTab & vbTab & vbTab))
        Dim imageRow As HtmlTableRow = BuildHeaderImage()
        parser.AddParsedSubObject(imageRow)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Dim subimageRow As HtmlTableRow = BuildHeaderSubimage()
        parser.AddParsedSubObject(subimageRow)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Dim underlineRow As HtmlTableRow = BuildHeaderUnderline()
        parser.AddParsedSubObject(underlineRow)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<tr><td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim briefLabel As Label = BuildBriefLabel()
        parser.AddParsedSubObject(briefLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr><td style=""padding-top: 20px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim fullLabel As Label = BuildFullLabel()
        parser.AddParsedSubObject(fullLabel)
        parser.AddParsedSubObject(New LiteralControl(PageLiterals.UpgradeSilverlightEnd))
        Return pageForm
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildMainBody() As HtmlGenericControl
        Dim body As New HtmlGenericControl("body")
        mainBody = body
        body.ID = "mainBody"
        Dim parser As IParserAccessor = body
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim pageForm As HtmlForm = BuildMainForm()
        parser.AddParsedSubObject(pageForm)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Return body
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildControlTree(ByVal targetPage As upgradesilverlight_aspx)
        targetPage.Culture = "auto"
        targetPage.UICulture = "auto"
        targetPage.Theme = "DefaultTheme"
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
        targetPage.Title = Convert.ToString(Me.GetLocalResourceObject("UpgradeSilverlightKey.Title"), System.Globalization.CultureInfo.CurrentCulture)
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
        Return 112888382
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
