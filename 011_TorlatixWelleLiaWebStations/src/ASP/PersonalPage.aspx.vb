' Builds the whole control tree of a personal page at run time: a head, a header table with logo,
' role title, operator name and a switch-user link, a form with profile, station and request
' sections, and a footer holding a help link. FrameworkInitialize drives the work through
' __BuildControlTree, which sets culture and theme and then adds the head and body in document
' order. Each leaf builder creates one control, assigns it to the matching page member where there
' is one, applies the stylesheet skin, fills text from resources and attaches click handlers.
' Container builders add children through IParserAccessor.AddParsedSubObject in render order, with
' LiteralControl markup between them, and the dependency list kept in shared fields is computed by
' the first constructor and reused by every later instance.
Option Strict
Option Explicit
Imports Torlatix.WelleLia.WebStations
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
Partial Public Class personalpage_aspx
	Inherits PersonalPage
	Implements System.Web.IHttpHandler

	''' <summary>
	''' Shared across every instance of this page type; once True, later constructors skip
	''' rebuilding the dependency list.
	''' </summary>
	Private Shared __initialized As Boolean
	Private Shared __stringResource As Object
	''' <summary>
	''' Holds the wrapped form of the two virtual paths; it stays Nothing until a constructor
	''' completes, and FrameworkInitialize hands it to each instance.
	''' </summary>
	Private Shared __fileDependencies As Object

	<DebuggerNonUserCode()>
	Public Sub New()
		' Set on every instance before anything else, because local resource lookups such as
		' GetLocalResourceObject find their resource file from the page's virtual path.
		Me.AppRelativeVirtualPath = "~/PersonalPage.aspx"
		If Not __initialized Then
			' An upper bound of 1 gives two slots, indexes 0 and 1, one per dependency path.
			Dim dependencies(1) As String
			dependencies(0) = "~/PersonalPage.aspx"
			dependencies(1) = "~/PersonalPage.aspx.cs"
			__fileDependencies = GetWrappedFileDependencies(dependencies)
			' Set only after the shared value is filled, so an exception in
			' GetWrappedFileDependencies leaves the flag False and the next instance tries
			' again.
			__initialized = True
		End If
	End Sub

	<DebuggerNonUserCode()>
	Private Function __BuildControlCompatibilityMeta() As HtmlMeta
		Dim ctrl As New HtmlMeta()
		' The attribute is written raw through IAttributeAccessor, and together with the content
		' it asks Internet Explorer to render in its newest standards mode.
		DirectCast(ctrl, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
		ctrl.Content = "IE=Edge"
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlTitle() As HtmlTitle
		' Left empty here; the text arrives later, when __BuildControlTree sets the page Title
		' after the head is in the tree.
		Dim ctrl As New HtmlTitle()
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlIconLink() As HtmlLink
		Dim ctrl As New HtmlLink()
		DirectCast(ctrl, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
		' The icon path comes from the global resource class NonLocalizedResources, so it does not
		' change with the request culture.
		ctrl.Href = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CultureInfo.CurrentCulture)
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlHead() As HtmlHead
		Dim ctrl As New HtmlHead("head")
		Dim meta As HtmlMeta = __BuildControlCompatibilityMeta()
		Dim parser As IParserAccessor = ctrl
		parser.AddParsedSubObject(meta)
		Dim title As HtmlTitle = __BuildControlTitle()
		parser.AddParsedSubObject(title)
		Dim iconLink As HtmlLink = __BuildControlIconLink()
		parser.AddParsedSubObject(iconLink)
		' Both the inline body script and this include are plain text in the output; the body
		' script calls checkUnloadTime as it is parsed, so anything it depends on from this file
		' has to load first, here in the head.
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <script type=""text/javascript"" src=""GlobalScripts.js""></script>" & vbCrLf))
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlLogoImage() As System.Web.UI.WebControls.Image
		Dim ctrl As New System.Web.UI.WebControls.Image()
		' The stylesheet skin is applied before any property is assigned, so values set in the
		' lines after it win over the skin's values.
		ctrl.ApplyStyleSheetSkin(Me)
		ctrl.ImageUrl = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "StationLogoImagePath"), CultureInfo.CurrentCulture)
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlLogoCell() As HtmlTableCell
		Dim ctrl As New HtmlTableCell("td")
		' Spanning two rows, the logo cell also occupies the first column of the operator row,
		' whose four cells then fill columns 2 to 5; the rule cell's ColSpan of 5 relies on that
		' count.
		ctrl.RowSpan = 2
		Dim parser As IParserAccessor = ctrl
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
		Dim logo As System.Web.UI.WebControls.Image = __BuildControlLogoImage()
		parser.AddParsedSubObject(logo)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Sub __BuildControlLogoCells(ByVal __ctrl As HtmlTableCellCollection)
		Dim logoCell As HtmlTableCell = __BuildControlLogoCell()
		__ctrl.Add(logoCell)
	End Sub

	<DebuggerNonUserCode()>
	Private Function __BuildControlLogoRow() As HtmlTableRow
		Dim ctrl As New HtmlTableRow()
		__BuildControlLogoCells(ctrl.Cells)
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlSpacerCell() As HtmlTableCell
		Dim ctrl As New HtmlTableCell("td")
		Dim parser As IParserAccessor = ctrl
		' The non-breaking space keeps the cell from collapsing; having no width set, it takes up
		' the slack and pushes the three narrow cells to the right edge.
		parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlRoleTitle() As Label
		Dim ctrl As New Label()
		' Assigned before any property is set, so the page member refers to the same object that
		' is placed in the tree and can be changed later by page code.
		RoleTitle = ctrl
		ctrl.ApplyStyleSheetSkin(Me)
		ctrl.CssClass = "project_RoleTitleClass"
		ctrl.ID = "RoleTitle"
		ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("OperatorNameLabelKey.Text"), CultureInfo.CurrentCulture)
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlRoleTitleCell() As HtmlTableCell
		Dim ctrl As New HtmlTableCell("td")
		ctrl.Align = "right"
		' A width of 1px with right alignment makes the cell shrink to its content; this holds for
		' all three cells after the spacer.
		ctrl.Width = "1px"
		Dim parser As IParserAccessor = ctrl
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
		Dim roleTitlePart As Label = __BuildControlRoleTitle()
		parser.AddParsedSubObject(roleTitlePart)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControloperatorNameLabel() As Label
		Dim ctrl As New Label()
		' No Text is set here; the label renders empty unless page code fills in the operator
		' name.
		operatorNameLabel = ctrl
		ctrl.ApplyStyleSheetSkin(Me)
		ctrl.ID = "operatorNameLabel"
		ctrl.CssClass = "project_OperatorNameClass"
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlOperatorNameCell() As HtmlTableCell
		Dim ctrl As New HtmlTableCell("td")
		ctrl.Align = "right"
		ctrl.Width = "1px"
		Dim parser As IParserAccessor = ctrl
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
		Dim operatorNamePart As Label = __BuildControloperatorNameLabel()
		parser.AddParsedSubObject(operatorNamePart)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlswitchUserButton() As LinkButton
		Dim ctrl As New LinkButton()
		switchUserButton = ctrl
		ctrl.ApplyStyleSheetSkin(Me)
		ctrl.ID = "switchUserButton"
		ctrl.CssClass = "project_SelectProjectClass"
		ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("SwitchUserKey.Text"), CultureInfo.CurrentCulture)
		' Controls are rebuilt on every request, so the handler is attached again each time;
		' without it a postback from this link would raise no event.
		AddHandler ctrl.Click, AddressOf SwitchUserButtonClicked
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlSwitchUserCell() As HtmlTableCell
		Dim ctrl As New HtmlTableCell("td")
		ctrl.Align = "right"
		ctrl.Width = "1px"
		Dim parser As IParserAccessor = ctrl
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
		Dim switchUserPart As LinkButton = __BuildControlswitchUserButton()
		parser.AddParsedSubObject(switchUserPart)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Sub __BuildControlOperatorCells(ByVal __ctrl As HtmlTableCellCollection)
		Dim spacerCell As HtmlTableCell = __BuildControlSpacerCell()
		__ctrl.Add(spacerCell)
		Dim roleTitleCell As HtmlTableCell = __BuildControlRoleTitleCell()
		__ctrl.Add(roleTitleCell)
		Dim operatorNameCell As HtmlTableCell = __BuildControlOperatorNameCell()
		__ctrl.Add(operatorNameCell)
		Dim switchUserCell As HtmlTableCell = __BuildControlSwitchUserCell()
		__ctrl.Add(switchUserCell)
	End Sub

	<DebuggerNonUserCode()>
	Private Function __BuildControlOperatorRow() As HtmlTableRow
		Dim ctrl As New HtmlTableRow()
		' The class is written as a raw attribute, so it renders on the tr element.
		DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "project_ProjectLineClass")
		__BuildControlOperatorCells(ctrl.Cells)
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlRuleCell() As HtmlTableCell
		Dim ctrl As New HtmlTableCell("td")
		' Spans all five columns (logo column plus four operator cells) so the horizontal rule
		' runs under the whole header.
		ctrl.ColSpan = 5
		Dim parser As IParserAccessor = ctrl
		parser.AddParsedSubObject(New LiteralControl("<hr />"))
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Sub __BuildControlRuleCells(ByVal __ctrl As HtmlTableCellCollection)
		Dim ruleCell As HtmlTableCell = __BuildControlRuleCell()
		__ctrl.Add(ruleCell)
	End Sub

	<DebuggerNonUserCode()>
	Private Function __BuildControlRuleRow() As HtmlTableRow
		Dim ctrl As New HtmlTableRow()
		__BuildControlRuleCells(ctrl.Cells)
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Sub __BuildControlHeaderRows(ByVal __ctrl As HtmlTableRowCollection)
		' Rows are added in render order: logo, operator details, then the rule; moving one
		' changes which cells the logo's RowSpan covers.
		Dim logoRow As HtmlTableRow = __BuildControlLogoRow()
		__ctrl.Add(logoRow)
		Dim operatorRow As HtmlTableRow = __BuildControlOperatorRow()
		__ctrl.Add(operatorRow)
		Dim ruleRow As HtmlTableRow = __BuildControlRuleRow()
		__ctrl.Add(ruleRow)
	End Sub

	<DebuggerNonUserCode()>
	Private Function __BuildControlheaderTable() As HtmlTable
		Dim ctrl As New HtmlTable()
		headerTable = ctrl
		DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width:100%;")
		ctrl.ID = "headerTable"
		__BuildControlHeaderRows(ctrl.Rows)
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlRedirectLabel() As Label
		Dim ctrl As New Label()
		RedirectLabel = ctrl
		ctrl.ApplyStyleSheetSkin(Me)
		ctrl.ID = "RedirectLabel"
		' Red medium-sized text with no Text assigned; it shows nothing until page code sets a
		' message.
		ctrl.Font.Size = FontUnit.Medium
		ctrl.ForeColor = System.Drawing.Color.Red
		DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-top: 10px; margin-bottom: 10px")
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlNameLabel() As Label
		Dim ctrl As New Label()
		NameLabel = ctrl
		ctrl.ApplyStyleSheetSkin(Me)
		ctrl.ID = "NameLabel"
		ctrl.Font.Size = FontUnit.Medium
		' The 36px left margin is shared by the name, login, stations and request prompt elements,
		' which keeps them aligned in one indented column.
		DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left:36px")
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlLoginLabel() As Label
		Dim ctrl As New Label()
		LoginLabel = ctrl
		ctrl.ApplyStyleSheetSkin(Me)
		ctrl.ID = "LoginLabel"
		ctrl.Font.Size = FontUnit.Smaller
		DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left:36px")
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlEditProfile() As LinkButton
		Dim ctrl As New LinkButton()
		EditProfile = ctrl
		ctrl.ApplyStyleSheetSkin(Me)
		ctrl.ID = "EditProfile"
		ctrl.Font.Size = FontUnit.Smaller
		ctrl.CssClass = "project_SelectProjectClass"
		ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("EditProfileKey.Text"), CultureInfo.CurrentCulture)
		' Wired to the base page's handler, so a click posts back and runs
		' EditProfileButtonClicked after the tree is rebuilt.
		AddHandler ctrl.Click, AddressOf EditProfileButtonClicked
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlUpdateLink() As HyperLink
		' Without an ID or page member, this link gets an automatic ID and is configured only by
		' the two resource values read below.
		Dim ctrl As New HyperLink()
		ctrl.ApplyStyleSheetSkin(Me)
		ctrl.Font.Size = FontUnit.Smaller
		DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 5px;")
		ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("UpdateKey.Text"), CultureInfo.CurrentCulture)
		' The address is read from local resources, so it may differ by culture like the visible
		' text.
		ctrl.NavigateUrl = Convert.ToString(Me.GetLocalResourceObject("UpdateKey.NavigateUrl"), CultureInfo.CurrentCulture)
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlStationsLabel() As Label
		Dim ctrl As New Label()
		' A static caption, not kept in a page member, so page code cannot change its text.
		ctrl.ApplyStyleSheetSkin(Me)
		ctrl.Font.Size = FontUnit.Medium
		DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left:36px")
		ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("StationsKey.Text"), CultureInfo.CurrentCulture)
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlFrontOfficeLink() As LinkButton
		Dim ctrl As New LinkButton()
		FrontOfficeLink = ctrl
		ctrl.ApplyStyleSheetSkin(Me)
		ctrl.ID = "FrontOfficeLink"
		ctrl.Font.Size = FontUnit.Smaller
		ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("FrontOfficeLinkKey.Text"), CultureInfo.CurrentCulture)
		' The four station links each follow this pattern: a page member, an ID, smaller font,
		' localized text and their own click handler on the base page.
		AddHandler ctrl.Click, AddressOf FrontOfficeClicked
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlDataVerificationLink() As LinkButton
		Dim ctrl As New LinkButton()
		DataVerificationLink = ctrl
		ctrl.ApplyStyleSheetSkin(Me)
		ctrl.ID = "DataVerificationLink"
		ctrl.Font.Size = FontUnit.Smaller
		ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("DataVerificationLinkKey.Text"), CultureInfo.CurrentCulture)
		AddHandler ctrl.Click, AddressOf DataVerificationClicked
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlVerificationLink() As LinkButton
		Dim ctrl As New LinkButton()
		VerificationLink = ctrl
		ctrl.ApplyStyleSheetSkin(Me)
		ctrl.ID = "VerificationLink"
		ctrl.Font.Size = FontUnit.Smaller
		ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("VerificationLinkKey.Text"), CultureInfo.CurrentCulture)
		AddHandler ctrl.Click, AddressOf VerificationClicked
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlScanStationLink() As LinkButton
		Dim ctrl As New LinkButton()
		ScanStationLink = ctrl
		ctrl.ApplyStyleSheetSkin(Me)
		ctrl.ID = "ScanStationLink"
		ctrl.Font.Size = FontUnit.Smaller
		ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("ScanStationLinkKey.Text"), CultureInfo.CurrentCulture)
		AddHandler ctrl.Click, AddressOf ScanStationClicked
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlMonitoringLink() As LinkButton
		Dim ctrl As New LinkButton()
		MonitoringLink = ctrl
		ctrl.ApplyStyleSheetSkin(Me)
		ctrl.ID = "MonitoringLink"
		ctrl.Font.Size = FontUnit.Smaller
		ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("MonitoringLinkKey.Text"), CultureInfo.CurrentCulture)
		AddHandler ctrl.Click, AddressOf MonitoringClicked
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlStationLabel() As Label
		Dim ctrl As New Label()
		' No text here; it sits below the station links inside the same indented block and is
		' empty until page code fills it.
		StationLabel = ctrl
		ctrl.ApplyStyleSheetSkin(Me)
		ctrl.ID = "StationLabel"
		ctrl.Font.Size = FontUnit.Smaller
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlRequestPrompt() As Label
		Dim ctrl As New Label()
		RequestPrompt = ctrl
		ctrl.ApplyStyleSheetSkin(Me)
		ctrl.Font.Size = FontUnit.Medium
		DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left:36px;margin-bottom:10px")
		ctrl.ID = "RequestPrompt"
		ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("RequestsKey.Text"), CultureInfo.CurrentCulture)
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlRequestLabel() As Label
		Dim ctrl As New Label()
		' Filled by page code, if at all; it renders between the request prompt and the request
		' link.
		RequestLabel = ctrl
		ctrl.ApplyStyleSheetSkin(Me)
		ctrl.ID = "RequestLabel"
		ctrl.Font.Size = FontUnit.Smaller
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlRequestLink() As HyperLink
		Dim ctrl As New HyperLink()
		ctrl.ApplyStyleSheetSkin(Me)
		DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left:36px")
		ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("RequestLinkKey.Text"), CultureInfo.CurrentCulture)
		ctrl.NavigateUrl = Convert.ToString(Me.GetLocalResourceObject("RequestLinkKey.NavigateUrl"), CultureInfo.CurrentCulture)
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlViewProcessedLink() As HyperLink
		Dim ctrl As New HyperLink()
		' Unlike the request link above it, this one is kept in a page member, so page code can
		' hide it or change its address.
		ViewProcessedLink = ctrl
		ctrl.ApplyStyleSheetSkin(Me)
		ctrl.ID = "ViewProcessedLink"
		DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left:10px")
		ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("ViewProcessedLinkKey.Text"), CultureInfo.CurrentCulture)
		ctrl.NavigateUrl = Convert.ToString(Me.GetLocalResourceObject("ViewProcessedLinkKey.NavigateUrl"), CultureInfo.CurrentCulture)
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlHelpLink() As HyperLink
		Dim ctrl As New HyperLink()
		ctrl.ApplyStyleSheetSkin(Me)
		ctrl.CssClass = "login_LinkClass"
		' Opens the help address in a new browser window, leaving the current page in place.
		ctrl.Target = "_blank"
		ctrl.NavigateUrl = Convert.ToString(Me.GetLocalResourceObject("HelpLinkKey.NavigateUrl"), CultureInfo.CurrentCulture)
		ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("HelpLinkKey.Text"), CultureInfo.CurrentCulture)
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlHelpCell() As HtmlTableCell
		Dim ctrl As New HtmlTableCell("td")
		ctrl.Align = "center"
		Dim parser As IParserAccessor = ctrl
		' The opening div is in this literal and its closing tag is in the literal after the link;
		' editing one half means editing the other.
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<div class=""login_LinkDivClass"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
		Dim helpLink As HyperLink = __BuildControlHelpLink()
		parser.AddParsedSubObject(helpLink)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Sub __BuildControlHelpCells(ByVal __ctrl As HtmlTableCellCollection)
		Dim helpCell As HtmlTableCell = __BuildControlHelpCell()
		__ctrl.Add(helpCell)
	End Sub

	<DebuggerNonUserCode()>
	Private Function __BuildControlHelpRow() As HtmlTableRow
		Dim ctrl As New HtmlTableRow()
		__BuildControlHelpCells(ctrl.Cells)
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Sub __BuildControlFooterRows(ByVal __ctrl As HtmlTableRowCollection)
		Dim helpRow As HtmlTableRow = __BuildControlHelpRow()
		__ctrl.Add(helpRow)
	End Sub

	<DebuggerNonUserCode()>
	Private Function __BuildControlfooterTable() As HtmlTable
		Dim ctrl As New HtmlTable()
		footerTable = ctrl
		ctrl.ID = "footerTable"
		__BuildControlFooterRows(ctrl.Rows)
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlmainForm() As HtmlForm
		Dim ctrl As New HtmlForm()
		mainForm = ctrl
		ctrl.ID = "mainForm"
		Dim parser As IParserAccessor = ctrl
		' The outer div, table, row and cell opened here are closed only in the last literal of
		' this method; the markup is balanced across the whole sequence, not within each literal.
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<div class=""selectProject_OuterDivClass"">" & vbCrLf & vbTab & vbTab & "<table width=""100%"">" & vbCrLf & vbTab & vbTab & vbTab & "<tr><td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
		Dim headerPart As HtmlTable = __BuildControlheaderTable()
		parser.AddParsedSubObject(headerPart)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr><td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
		Dim redirectPart As Label = __BuildControlRedirectLabel()
		parser.AddParsedSubObject(redirectPart)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
		Dim namePart As Label = __BuildControlNameLabel()
		parser.AddParsedSubObject(namePart)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
		Dim loginPart As Label = __BuildControlLoginLabel()
		parser.AddParsedSubObject(loginPart)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
		Dim editProfilePart As LinkButton = __BuildControlEditProfile()
		parser.AddParsedSubObject(editProfilePart)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
		Dim updatePart As HyperLink = __BuildControlUpdateLink()
		parser.AddParsedSubObject(updatePart)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
		Dim stationsPart As Label = __BuildControlStationsLabel()
		parser.AddParsedSubObject(stationsPart)
		' Each station link sits in its own div with 2px vertical margins; every div is opened in
		' the literal before the link and closed in the literal after it.
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div style=""margin-left:36px; margin-top: 5px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<div style=""margin-top:2px;margin-bottom:2px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
		Dim frontOfficePart As LinkButton = __BuildControlFrontOfficeLink()
		parser.AddParsedSubObject(frontOfficePart)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<div style=""margin-top:2px;margin-bottom:2px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
		Dim dataVerificationPart As LinkButton = __BuildControlDataVerificationLink()
		parser.AddParsedSubObject(dataVerificationPart)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<div style=""margin-top:2px;margin-bottom:2px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
		Dim verificationPart As LinkButton = __BuildControlVerificationLink()
		parser.AddParsedSubObject(verificationPart)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<div style=""margin-top:2px;margin-bottom:2px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
		Dim scanStationPart As LinkButton = __BuildControlScanStationLink()
		parser.AddParsedSubObject(scanStationPart)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<div style=""margin-top:2px;margin-bottom:2px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
		Dim monitoringPart As LinkButton = __BuildControlMonitoringLink()
		parser.AddParsedSubObject(monitoringPart)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
		Dim stationPart As Label = __BuildControlStationLabel()
		parser.AddParsedSubObject(stationPart)
		' Closes the indented station block that was opened before the first station link, then
		' adds two line breaks ahead of the request section.
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
		Dim requestPromptPart As Label = __BuildControlRequestPrompt()
		parser.AddParsedSubObject(requestPromptPart)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
		Dim requestPart As Label = __BuildControlRequestLabel()
		parser.AddParsedSubObject(requestPart)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
		Dim requestLinkPart As HyperLink = __BuildControlRequestLink()
		parser.AddParsedSubObject(requestLinkPart)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
		Dim viewProcessedPart As HyperLink = __BuildControlViewProcessedLink()
		parser.AddParsedSubObject(viewProcessedPart)
		' Ends the content cell and opens a centered cell, so the footer table appears centered
		' below the content.
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr><td align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
		Dim footerPart As HtmlTable = __BuildControlfooterTable()
		parser.AddParsedSubObject(footerPart)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & "</table>" & vbCrLf & vbTab & "</div>" & vbCrLf))
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Function __BuildControlmainBody() As HtmlGenericControl
		Dim ctrl As New HtmlGenericControl("body")
		mainBody = ctrl
		ctrl.ID = "mainBody"
		Dim parser As IParserAccessor = ctrl
		' Inline script placed at the top of the body runs as soon as the browser parses it,
		' before the form below is rendered.
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"">" & vbCrLf & vbTab & "    checkUnloadTime();" & vbCrLf & vbTab & "</script>" & vbCrLf))
		Dim formPart As HtmlForm = __BuildControlmainForm()
		parser.AddParsedSubObject(formPart)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf))
		Return ctrl
	End Function

	<DebuggerNonUserCode()>
	Private Sub __BuildControlTree(ByVal __ctrl As personalpage_aspx)
		' With "auto", the culture comes from the browser's language headers; InitializeCulture
		' applies it below, and it has to run before any builder reads localized resources, or
		' their text would use the thread's earlier culture.
		__ctrl.Culture = "auto"
		__ctrl.UICulture = "auto"
		__ctrl.Theme = "DefaultTheme"
		' The page records scroll position and restores it after a postback, so clicking one of
		' the link buttons does not jump back to the top.
		__ctrl.MaintainScrollPositionOnPostBack = True
		InitializeCulture()
		Dim parser As IParserAccessor = __ctrl
		' The doctype and opening html tag are plain text; only the head and body below are server
		' controls.
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
		Dim headPart As HtmlHead = __BuildControlHead()
		parser.AddParsedSubObject(headPart)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf))
		Dim bodyPart As HtmlGenericControl = __BuildControlmainBody()
		parser.AddParsedSubObject(bodyPart)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</html>"))
		' Set after the head has been added, because the page Title is written into the header
		' control.
		__ctrl.Title = Convert.ToString(Me.GetLocalResourceObject("PersonalPageKey.Title"), CultureInfo.CurrentCulture)
	End Sub

	<DebuggerNonUserCode()>
	Protected Overrides Sub FrameworkInitialize()
		' Base initialization runs first, then the tree is built, so every control exists before
		' dependencies are registered and processing continues.
		MyBase.FrameworkInitialize()
		__BuildControlTree(Me)
		' Relies on the constructor having filled the shared list; each instance registers the
		' same dependency paths.
		AddWrappedFileDependencies(__fileDependencies)
		' Turns on request validation, so later reads of the form, query string and cookies are
		' checked for markup-like input and raise an exception if it is found.
		Request.ValidateInput()
	End Sub

	<DebuggerNonUserCode()>
	Public Overrides Function GetTypeHashCode() As Integer
		' Returns the same constant for every instance, so each instance of this page type reports
		' one identical type hash.
		Return 1711490967
	End Function

	<DebuggerNonUserCode()>
	Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
		' Entry point of the IHttpHandler implementation; it passes the context straight to the
		' base page, which runs the full page life cycle, including FrameworkInitialize.
		MyBase.ProcessRequest(context)
	End Sub
End Class
End Namespace
