Option Strict On
Option Explicit On

Imports Resources
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
Public Class restartbrowser_aspx
    Inherits Global.Torlatix.WelleLia.WebStations.Verification.RestartBrowser
    Implements Global.System.Web.SessionState.IRequiresSessionState

    Private Shared initialized As Boolean
    Private Shared stringResource As Object
    Private Shared fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        MyBase.AppRelativeVirtualPath = "~/RestartBrowser.aspx"
        If Not initialized Then
            stringResource = Nothing
            Dim dependencies(0) As String
            dependencies(0) = "~/RestartBrowser.aspx"
            fileDependencies = MyBase.GetWrappedFileDependencies(dependencies)
            initialized = True
        End If
    End Sub

    '''<summary>
    '''Profile property.
    '''</summary>
    '''<remarks>
    '''Auto-generated property.
    '''</remarks>
    Protected ReadOnly Property [Profile]() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile,Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance property.
    '''</summary>
    '''<remarks>
    '''Auto-generated property.
    '''</remarks>
    Protected ReadOnly Property [ApplicationInstance]() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance,Global.ASP.global_asax)
        End Get
    End Property

    <DebuggerNonUserCode()>
    Private Function BuildCompatibilityMeta() As HtmlMeta
        Dim meta As New HtmlMeta()
        DirectCast(meta, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
        meta.Content = "IE=Edge"
        Return meta
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildPageTitle() As HtmlTitle
        Dim pageTitle As New HtmlTitle()
        Return pageTitle
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildIconLink() As HtmlLink
        Dim iconLink As New HtmlLink()
        DirectCast(iconLink, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
        iconLink.Href = Convert.ToString(GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CultureInfo.CurrentCulture)
        Return iconLink
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildHead() As HtmlHead
        Dim head As New HtmlHead("head")
        Dim meta As HtmlMeta = BuildCompatibilityMeta()
        Dim parser As IParserAccessor = head
        parser.AddParsedSubObject(meta)
        Dim pageTitle As HtmlTitle = BuildPageTitle()
        parser.AddParsedSubObject(pageTitle)
        Dim iconLink As HtmlLink = BuildIconLink()
        parser.AddParsedSubObject(iconLink)
        Return head
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildLogoImage() As Global.System.Web.UI.WebControls.Image
        Dim logoImage As New Global.System.Web.UI.WebControls.Image()
        logoImage.ApplyStyleSheetSkin(Me)
        logoImage.ImageUrl = Convert.ToString(GetGlobalResourceObject("GlobalResources", "StationLogoImagePath"), CultureInfo.CurrentCulture)
        Return logoImage
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildLogoCell() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        DirectCast(cell, IAttributeAccessor).SetAttribute("class", "errorPage_LogoClass")
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim logoImage As Global.System.Web.UI.WebControls.Image = BuildLogoImage()
        parser.AddParsedSubObject(logoImage)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Return cell
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildLogoCells(cells As HtmlTableCellCollection)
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
    Private Function BuildGradientImage() As Global.System.Web.UI.WebControls.Image
        Dim gradientImage As New Global.System.Web.UI.WebControls.Image()
        gradientImage.ApplyStyleSheetSkin(Me)
        gradientImage.CssClass = "errorPage_GradientClass"
        gradientImage.ImageUrl = Convert.ToString(GetGlobalResourceObject("NonLocalizedResources", "BackgroundGradientGrayImagePath"), CultureInfo.CurrentCulture)
        Return gradientImage
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildGradientCell() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim gradientImage As Global.System.Web.UI.WebControls.Image = BuildGradientImage()
        parser.AddParsedSubObject(gradientImage)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Return cell
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildGradientCells(cells As HtmlTableCellCollection)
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
        DirectCast(cell, IAttributeAccessor).SetAttribute("class", "errorPage_EmptyCellClass")
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
        Return cell
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildEmptyCells(cells As HtmlTableCellCollection)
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
        briefLabel.Font.Size = New FontUnit(New Unit(16.0R, UnitType.Point))
        briefLabel.Text = Convert.ToString(GetLocalResourceObject("BriefLabelKey.Text"), CultureInfo.CurrentCulture)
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
        fullLabel.Font.Size = New FontUnit(New Unit(10.0R, UnitType.Point))
        fullLabel.Width = New Unit(600.0R, UnitType.Pixel)
        fullLabel.Text = Convert.ToString(GetLocalResourceObject("FullLabelKey.Text"), CultureInfo.CurrentCulture)
        Return fullLabel
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildForm() As HtmlForm
        Dim form As New HtmlForm()
        Dim parser As IParserAccessor = form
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
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & "</table>" & vbCrLf & vbTab & "</div>" & vbCrLf))
        Return form
    End Function

    <DebuggerNonUserCode()>
    Private Function BuildMainBody() As HtmlGenericControl
        Dim body As New HtmlGenericControl("body")
        mainBody = body
        body.ID = "mainBody"
        Dim parser As IParserAccessor = body
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim form As HtmlForm = BuildForm()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Return body
    End Function

    <DebuggerNonUserCode()>
    Private Sub BuildControlTree(currentPage As restartbrowser_aspx)
        currentPage.Culture = "auto"
        currentPage.UICulture = "auto"
        currentPage.Theme = "DefaultTheme"
        currentPage.MaintainScrollPositionOnPostBack = True
        Me.InitializeCulture()
        Dim parser As IParserAccessor = currentPage
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        Dim head As HtmlHead = BuildHead()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim body As HtmlGenericControl = BuildMainBody()
        parser.AddParsedSubObject(body)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</html>"))
        currentPage.Title = Convert.ToString(GetLocalResourceObject("RestartBrowserKey.Title"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        MyBase.SetStringResourcePointer(stringResource, 0)
        BuildControlTree(Me)
        MyBase.AddWrappedFileDependencies(fileDependencies)
        MyBase.Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 112888382
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(context As Global.System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
