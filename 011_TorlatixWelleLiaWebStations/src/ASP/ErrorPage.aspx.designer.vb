Imports Torlatix.WelleLia.WebStations
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
Public Class errorpage_aspx
	Inherits ErrorPage

	Private Shared initialized As Boolean
	Private Shared stringResource As Object
	Private Shared fileDependencies As Object

	<DebuggerNonUserCode()>
	Public Sub New()
		Me.AppRelativeVirtualPath = "~/ErrorPage.aspx"
		If Not initialized Then
			Dim dependencies(1) As String
			dependencies(0) = "~/ErrorPage.aspx"
			dependencies(1) = "~/ErrorPage.aspx.vb"
			fileDependencies = Me.GetWrappedFileDependencies(dependencies)
			initialized = True
		End If
	End Sub

	<DebuggerNonUserCode()>
	Private Function BuildCompatibilityMeta() As HtmlMeta
		Dim meta As New HtmlMeta()
		DirectCast(meta, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
		meta.Content = "IE=Edge"
		Return meta
	End Function

	<DebuggerNonUserCode()>
	Private Function BuildTitle() As HtmlTitle
		Dim title As New HtmlTitle()
		Return title
	End Function

	<DebuggerNonUserCode()>
	Private Function BuildIconLink() As HtmlLink
		Dim link As New HtmlLink()
		DirectCast(link, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
		link.Href = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CultureInfo.CurrentCulture)
		Return link
	End Function

	<DebuggerNonUserCode()>
	Private Function BuildHead() As HtmlHead
		Dim head As New HtmlHead("head")
		Dim meta As HtmlMeta = BuildCompatibilityMeta()
		Dim parser As IParserAccessor = head
		parser.AddParsedSubObject(meta)
		Dim title As HtmlTitle = BuildTitle()
		parser.AddParsedSubObject(title)
		Dim link As HtmlLink = BuildIconLink()
		parser.AddParsedSubObject(link)
		Return head
	End Function

	<DebuggerNonUserCode()>
	Private Function BuildLogoImage() As WebControls.Image
		Dim image As New WebControls.Image()
		image.ApplyStyleSheetSkin(Me)
		image.ImageUrl = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "StationLogoImagePath"), CultureInfo.CurrentCulture)
		Return image
	End Function

	<DebuggerNonUserCode()>
	Private Function BuildLogoCell() As HtmlTableCell
		Dim cell As New HtmlTableCell("td")
		DirectCast(cell, IAttributeAccessor).SetAttribute("class", "errorPage_LogoClass")
		Dim parser As IParserAccessor = cell
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
		Dim image As WebControls.Image = BuildLogoImage()
		parser.AddParsedSubObject(image)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
		Return cell
	End Function

	<DebuggerNonUserCode()>
	Private Sub BuildHeaderImageCells(cells As HtmlTableCellCollection)
		Dim cell As HtmlTableCell = BuildLogoCell()
		cells.Add(cell)
	End Sub

	<DebuggerNonUserCode()>
	Private Function BuildHeaderImage() As HtmlTableRow
		Dim row As New HtmlTableRow()
		headerImage = row
		row.ID = "headerImage"
		BuildHeaderImageCells(row.Cells)
		Return row
	End Function

	<DebuggerNonUserCode()>
	Private Function BuildGradientImage() As WebControls.Image
		Dim image As New WebControls.Image()
		image.ApplyStyleSheetSkin(Me)
		image.CssClass = "errorPage_GradientClass"
		image.ImageUrl = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "BackgroundGradientGrayImagePath"), CultureInfo.CurrentCulture)
		Return image
	End Function

	<DebuggerNonUserCode()>
	Private Function BuildGradientCell() As HtmlTableCell
		Dim cell As New HtmlTableCell("td")
		Dim parser As IParserAccessor = cell
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
		Dim image As WebControls.Image = BuildGradientImage()
		parser.AddParsedSubObject(image)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
		Return cell
	End Function

	<DebuggerNonUserCode()>
	Private Sub BuildHeaderSubimageCells(cells As HtmlTableCellCollection)
		Dim cell As HtmlTableCell = BuildGradientCell()
		cells.Add(cell)
	End Sub

	<DebuggerNonUserCode()>
	Private Function BuildHeaderSubimage() As HtmlTableRow
		Dim row As New HtmlTableRow()
		headerSubimage = row
		row.ID = "headerSubimage"
		BuildHeaderSubimageCells(row.Cells)
		Return row
	End Function

	<DebuggerNonUserCode()>
	Private Function BuildUnderlineCell() As HtmlTableCell
		Dim cell As New HtmlTableCell("td")
		DirectCast(cell, IAttributeAccessor).SetAttribute("class", "errorPage_EmptyCellClass")
		Dim parser As IParserAccessor = cell
		parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
		Return cell
	End Function

	<DebuggerNonUserCode()>
	Private Sub BuildHeaderUnderlineCells(cells As HtmlTableCellCollection)
		Dim cell As HtmlTableCell = BuildUnderlineCell()
		cells.Add(cell)
	End Sub

	<DebuggerNonUserCode()>
	Private Function BuildHeaderUnderline() As HtmlTableRow
		Dim row As New HtmlTableRow()
		headerUnderline = row
		row.ID = "headerUnderline"
		BuildHeaderUnderlineCells(row.Cells)
		Return row
	End Function

	<DebuggerNonUserCode()>
	Private Function BuildCaptionLabel() As Label
		Dim label As New Label()
		captionLabel = label
		label.ApplyStyleSheetSkin(Me)
		label.ID = "captionLabel"
		label.CssClass = "errorPage_CaptionClass"
		label.Text = Convert.ToString(Me.GetLocalResourceObject("CaptionLabelKey.Text"), CultureInfo.CurrentCulture)
		Return label
	End Function

	<DebuggerNonUserCode()>
	Private Function BuildExceptionMessageLabel() As Label
		Dim label As New Label()
		exceptionMessageLabel = label
		label.ApplyStyleSheetSkin(Me)
		label.ID = "exceptionMessageLabel"
		label.CssClass = "errorPage_ExceptionMessageClass"
		Return label
	End Function

	<DebuggerNonUserCode()>
	Private Function BuildStackTraceCaption() As Label
		Dim label As New Label()
		stackTraceCaption = label
		label.ApplyStyleSheetSkin(Me)
		label.ID = "stackTraceCaption"
		label.CssClass = "errorPage_StackTraceCaptionClass"
		label.Text = Convert.ToString(Me.GetLocalResourceObject("StackTraceLabelKey.Text"), CultureInfo.CurrentCulture)
		Return label
	End Function

	<DebuggerNonUserCode()>
	Private Function BuildStackTraceLabel() As Label
		Dim label As New Label()
		stackTraceLabel = label
		label.ApplyStyleSheetSkin(Me)
		label.ID = "stackTraceLabel"
		label.CssClass = "errorPage_StackTraceClass"
		Return label
	End Function

	<DebuggerNonUserCode()>
	Private Function BuildMainForm() As HtmlForm
		Dim form As New HtmlForm()
		mainForm = form
		form.ID = "mainForm"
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
		Dim caption As Label = BuildCaptionLabel()
		parser.AddParsedSubObject(caption)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr><td style=""padding-top: 10px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
		Dim exceptionMessage As Label = BuildExceptionMessageLabel()
		parser.AddParsedSubObject(exceptionMessage)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr><td style=""padding-top: 50px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
		Dim traceCaption As Label = BuildStackTraceCaption()
		parser.AddParsedSubObject(traceCaption)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr><td style=""padding-top: 10px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
		Dim trace As Label = BuildStackTraceLabel()
		parser.AddParsedSubObject(trace)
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
		Dim form As HtmlForm = BuildMainForm()
		parser.AddParsedSubObject(form)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf))
		Return body
	End Function

	<DebuggerNonUserCode()>
	Private Sub BuildControlTree(ctrl As errorpage_aspx)
		ctrl.Culture = "auto"
		ctrl.UICulture = "auto"
		ctrl.Theme = "DefaultTheme"
		InitializeCulture()
		Dim parser As IParserAccessor = ctrl
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
		Dim head As HtmlHead = BuildHead()
		parser.AddParsedSubObject(head)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf))
		Dim body As HtmlGenericControl = BuildMainBody()
		parser.AddParsedSubObject(body)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</html>"))
		ctrl.Title = Convert.ToString(Me.GetLocalResourceObject("ErrorPageKey.Title"), CultureInfo.CurrentCulture)
	End Sub

	<DebuggerNonUserCode()>
	Protected Overrides Sub FrameworkInitialize()
		MyBase.FrameworkInitialize()
		BuildControlTree(Me)
		Me.AddWrappedFileDependencies(fileDependencies)
		Request.ValidateInput()
	End Sub

	<DebuggerNonUserCode()>
	Public Overrides Function GetTypeHashCode() As Integer
		Return -1012430933
	End Function

	<DebuggerNonUserCode()>
	Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
		MyBase.ProcessRequest(context)
	End Sub
End Class
End Namespace
