' Builds the whole processed-requests page in code rather than from parsed markup.
' FrameworkInitialize calls BuildControlTree. That method sets culture, theme and scroll
' behaviour, then appends the doctype text, the head from BuildHead1 and the body from
' BuildMainBody. Each Build method creates one control, often stores it in a field of the
' inherited ProcessedRequests class, fills its properties from global or local resources, and
' hands it to its parent through IParserAccessor.AddParsedSubObject, so the call order is the
' rendered order. Static markup between controls travels as LiteralControl text, and the shared
' fields keep one file dependency list that every instance attaches.
Imports Torlatix.WelleLia.WebStations
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
''' <summary>
''' Page handler for ProcessedRequests.aspx. Its Build methods fill the control fields declared in
''' ProcessedRequests and wire its SwitchUserButtonClicked handler, so renaming either side breaks
''' this class.
''' </summary>
Public Class processedrequests_aspx
    Inherits ProcessedRequests
    Implements System.Web.IHttpHandler

    ''' <summary>
    ''' Filled by the first instance only. Later instances of the page reuse the same dependency list
    ''' instead of building it again.
    ''' </summary>
    Private Shared initialized As Boolean
    Private Shared stringResource As Object
    ''' <summary>
    ''' Holds the wrapped form of the two paths, set by the first constructor and read by every
    ''' later FrameworkInitialize call.
    ''' </summary>
    Private Shared fileDependencies As Object

    <DebuggerNonUserCode>
    Public Sub New()
        ' Sets the page's app-relative path in the constructor, ahead of FrameworkInitialize,
        ' since the page's local resource lookups depend on its path.
        Me.AppRelativeVirtualPath = "~/ProcessedRequests.aspx"
        If Not initialized Then
            ' An upper bound of 1 gives exactly two slots, one for each path below.
            Dim dependencies(1) As String
            dependencies(0) = "~/ProcessedRequests.aspx"
            dependencies(1) = "~/ProcessedRequests.aspx.cs"
            fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            initialized = True
        End If
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildCompatibilityMeta() As HtmlMeta
        Dim meta As New HtmlMeta()
        ' HtmlMeta has no property for http-equiv, so it goes on as a raw attribute. With the
        ' content below it renders as a meta tag with http-equiv X-UA-Compatible and content
        ' IE=Edge.
        CType(meta, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
        meta.Content = "IE=Edge"
        Return meta
    End Function

    <DebuggerNonUserCode>
    Private Function BuildTitle() As HtmlTitle
        ' Left empty here, because BuildControlTree fills the title at its last step through
        ' page.Title from the ProcessedRequestsKey.Title resource.
        Dim title As New HtmlTitle()
        Return title
    End Function

    <DebuggerNonUserCode>
    Private Function BuildIconLink() As HtmlLink
        Dim link As New HtmlLink()
        CType(link, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
        ' Reads from the global NonLocalizedResources file, so the icon path is the same for every
        ' UI culture, unlike the local resource keys used elsewhere.
        link.Href = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CultureInfo.CurrentCulture)
        Return link
    End Function

    <DebuggerNonUserCode>
    Private Function BuildHead1() As HtmlHead
        ' The tag name "head" is what renders. The control is stored in Head1 so the page header
        ' exists before page.Title is set in BuildControlTree.
        Dim head As New HtmlHead("head")
        Head1 = head
        head.ID = "Head1"
        Dim meta As HtmlMeta = BuildCompatibilityMeta()
        Dim parser As IParserAccessor = head
        ' The children go in the order meta, title, icon link, then script text, and they render
        ' in that order.
        parser.AddParsedSubObject(meta)
        Dim title As HtmlTitle = BuildTitle()
        parser.AddParsedSubObject(title)
        Dim link As HtmlLink = BuildIconLink()
        parser.AddParsedSubObject(link)
        ' Because this include sits in the head, the script loads before the checkUnloadTime call
        ' that BuildMainBody places at the top of the body.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <script type=""text/javascript"" src=""GlobalScripts.js""></script>" & vbCrLf))
        Return head
    End Function

    <DebuggerNonUserCode>
    Private Function BuildImage1() As System.Web.UI.WebControls.Image
        Dim logo As New System.Web.UI.WebControls.Image()
        Image1 = logo
        ' Applies any style sheet theme skin first, so the ID and ImageUrl set after it take
        ' precedence over skin values.
        logo.ApplyStyleSheetSkin(Me)
        logo.ID = "Image1"
        logo.ImageUrl = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "StationLogoImagePath"), CultureInfo.CurrentCulture)
        Return logo
    End Function

    <DebuggerNonUserCode>
    Private Function BuildLogoCell() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        ' A RowSpan of 2 keeps the logo beside both the logo row and the project-line row that
        ' BuildHeaderRows adds after it.
        cell.RowSpan = 2
        Dim parser As IParserAccessor = cell
        ' Newline and tab literals only indent the rendered HTML and carry no content.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim logo As System.Web.UI.WebControls.Image = BuildImage1()
        parser.AddParsedSubObject(logo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Return cell
    End Function

    <DebuggerNonUserCode>
    Private Sub BuildLogoRowCells(cells As HtmlTableCellCollection)
        Dim cell As HtmlTableCell = BuildLogoCell()
        cells.Add(cell)
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildLogoRow() As HtmlTableRow
        Dim row As New HtmlTableRow()
        BuildLogoRowCells(row.Cells)
        Return row
    End Function

    <DebuggerNonUserCode>
    Private Function BuildSpacerCell() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        Dim parser As IParserAccessor = cell
        ' The non-breaking space keeps this otherwise empty cell from collapsing. The three cells
        ' after it are set to 1px wide and right-aligned.
        parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
        Return cell
    End Function

    <DebuggerNonUserCode>
    Private Function BuildRoleTitle() As Label
        Dim titleLabel As New Label()
        RoleTitle = titleLabel
        titleLabel.ApplyStyleSheetSkin(Me)
        titleLabel.CssClass = "project_RoleTitleClass"
        titleLabel.ID = "RoleTitle"
        ' The role title text comes from the OperatorNameLabelKey resource. The operatorNameLabel
        ' built next gets no text in this class and is filled elsewhere.
        titleLabel.Text = Convert.ToString(Me.GetLocalResourceObject("OperatorNameLabelKey.Text"), CultureInfo.CurrentCulture)
        Return titleLabel
    End Function

    <DebuggerNonUserCode>
    Private Function BuildRoleTitleCell() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        cell.Align = "right"
        cell.Width = "1px"
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim titleLabel As Label = BuildRoleTitle()
        parser.AddParsedSubObject(titleLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Return cell
    End Function

    <DebuggerNonUserCode>
    Private Function BuildOperatorNameLabel() As Label
        Dim nameLabelControl As New Label()
        operatorNameLabel = nameLabelControl
        nameLabelControl.ApplyStyleSheetSkin(Me)
        nameLabelControl.ID = "operatorNameLabel"
        nameLabelControl.CssClass = "project_OperatorNameClass"
        Return nameLabelControl
    End Function

    <DebuggerNonUserCode>
    Private Function BuildOperatorNameCell() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        cell.Align = "right"
        cell.Width = "1px"
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim nameLabelControl As Label = BuildOperatorNameLabel()
        parser.AddParsedSubObject(nameLabelControl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Return cell
    End Function

    <DebuggerNonUserCode>
    Private Function BuildSwitchUserButton() As LinkButton
        Dim button As New LinkButton()
        switchUserButton = button
        button.ApplyStyleSheetSkin(Me)
        button.ID = "switchUserButton"
        button.CssClass = "project_SelectProjectClass"
        button.Text = Convert.ToString(Me.GetLocalResourceObject("SwitchUserKey.Text"), CultureInfo.CurrentCulture)
        ' Binds the click to SwitchUserButtonClicked from the inherited class. A LinkButton posts
        ' the form back, so the handler runs in the postback event phase, after this tree has been
        ' rebuilt.
        AddHandler button.Click, AddressOf Me.SwitchUserButtonClicked
        Return button
    End Function

    <DebuggerNonUserCode>
    Private Function BuildSwitchUserCell() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        cell.Align = "right"
        cell.Width = "1px"
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim button As LinkButton = BuildSwitchUserButton()
        parser.AddParsedSubObject(button)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Return cell
    End Function

    <DebuggerNonUserCode>
    Private Sub BuildProjectLineCells(cells As HtmlTableCellCollection)
        ' The four cells sit to the right of the row-spanning logo cell. One plus four makes five
        ' columns, which matches the separator's ColSpan.
        Dim spacerCell As HtmlTableCell = BuildSpacerCell()
        cells.Add(spacerCell)
        Dim roleCell As HtmlTableCell = BuildRoleTitleCell()
        cells.Add(roleCell)
        Dim operatorCell As HtmlTableCell = BuildOperatorNameCell()
        cells.Add(operatorCell)
        Dim switchCell As HtmlTableCell = BuildSwitchUserCell()
        cells.Add(switchCell)
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildProjectLineRow() As HtmlTableRow
        Dim row As New HtmlTableRow()
        ' The CSS class goes on as a raw attribute because HtmlTableRow has no CssClass property.
        CType(row, IAttributeAccessor).SetAttribute("class", "project_ProjectLineClass")
        BuildProjectLineCells(row.Cells)
        Return row
    End Function

    <DebuggerNonUserCode>
    Private Function BuildSeparatorCell() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        ' ColSpan 5 equals the logo cell plus the project line's four cells (spacer, role,
        ' operator, switch), so the rule spans the full header width.
        cell.ColSpan = 5
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl("<hr />"))
        Return cell
    End Function

    <DebuggerNonUserCode>
    Private Sub BuildSeparatorRowCells(cells As HtmlTableCellCollection)
        Dim cell As HtmlTableCell = BuildSeparatorCell()
        cells.Add(cell)
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildSeparatorRow() As HtmlTableRow
        Dim row As New HtmlTableRow()
        BuildSeparatorRowCells(row.Cells)
        Return row
    End Function

    <DebuggerNonUserCode>
    Private Sub BuildHeaderRows(rows As HtmlTableRowCollection)
        ' Row order matters: the logo's RowSpan of 2 covers the logo row and the project-line row,
        ' so the separator must come third.
        Dim logoRow As HtmlTableRow = BuildLogoRow()
        rows.Add(logoRow)
        Dim projectLineRow As HtmlTableRow = BuildProjectLineRow()
        rows.Add(projectLineRow)
        Dim separatorRow As HtmlTableRow = BuildSeparatorRow()
        rows.Add(separatorRow)
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildHeaderTable() As HtmlTable
        Dim table As New HtmlTable()
        headerTable = table
        CType(table, IAttributeAccessor).SetAttribute("style", "width:100%;")
        table.ID = "headerTable"
        BuildHeaderRows(table.Rows)
        Return table
    End Function

    <DebuggerNonUserCode>
    Private Function BuildBackArrowLiteral() As Literal
        Dim arrow As New Literal()
        ' A Literal writes its text as it stands, so the entity reaches the browser and shows a
        ' back arrow before the personal link.
        arrow.Text = "&lt"
        Return arrow
    End Function

    <DebuggerNonUserCode>
    Private Function BuildToPersonalLink() As HyperLink
        ' This link gets no ID and is stored in no field, so nothing else can find or change it by
        ' name.
        Dim link As New HyperLink()
        link.ApplyStyleSheetSkin(Me)
        link.NavigateUrl = Convert.ToString(Me.GetLocalResourceObject("ToPersonalKey.NavigateUrl"), CultureInfo.CurrentCulture)
        link.Text = Convert.ToString(Me.GetLocalResourceObject("ToPersonalKey.Text"), CultureInfo.CurrentCulture)
        Return link
    End Function

    <DebuggerNonUserCode>
    Private Function BuildNameLabel() As Label
        Dim labelControl As New Label()
        NameLabel = labelControl
        labelControl.ApplyStyleSheetSkin(Me)
        labelControl.ID = "NameLabel"
        labelControl.Font.Size = FontUnit.Medium
        ' The margin style is a raw attribute, written alongside the font-size style that
        ' Font.Size produces.
        CType(labelControl, IAttributeAccessor).SetAttribute("style", "margin-left:36px")
        Return labelControl
    End Function

    <DebuggerNonUserCode>
    Private Function BuildLoginLabel() As Label
        Dim labelControl As New Label()
        LoginLabel = labelControl
        labelControl.ApplyStyleSheetSkin(Me)
        labelControl.ID = "LoginLabel"
        labelControl.Font.Size = FontUnit.Smaller
        CType(labelControl, IAttributeAccessor).SetAttribute("style", "margin-left:36px")
        Return labelControl
    End Function

    <DebuggerNonUserCode>
    Private Function BuildLabel2() As Label
        Dim labelControl As New Label()
        Label2 = labelControl
        labelControl.ApplyStyleSheetSkin(Me)
        labelControl.ID = "Label2"
        labelControl.Font.Size = FontUnit.Medium
        CType(labelControl, IAttributeAccessor).SetAttribute("style", "margin-left:36px;margin-bottom:10px")
        ' Only this label of the four in the main cell gets its text here. NameLabel, LoginLabel
        ' and RequestLabel are left empty for the inherited class to fill.
        labelControl.Text = Convert.ToString(Me.GetLocalResourceObject("RequestsKey.Text"), CultureInfo.CurrentCulture)
        Return labelControl
    End Function

    <DebuggerNonUserCode>
    Private Function BuildRequestLabel() As Label
        Dim labelControl As New Label()
        RequestLabel = labelControl
        labelControl.ApplyStyleSheetSkin(Me)
        labelControl.ID = "RequestLabel"
        labelControl.Font.Size = FontUnit.Smaller
        Return labelControl
    End Function

    <DebuggerNonUserCode>
    Private Function BuildHyperLink2() As HyperLink
        Dim link As New HyperLink()
        HyperLink2 = link
        link.ApplyStyleSheetSkin(Me)
        link.ID = "HyperLink2"
        link.CssClass = "login_LinkClass"
        ' Target _blank opens the help page in a new window, so the current page and its form stay
        ' loaded.
        link.Target = "_blank"
        link.NavigateUrl = Convert.ToString(Me.GetLocalResourceObject("HelpLinkKey.NavigateUrl"), CultureInfo.CurrentCulture)
        link.Text = Convert.ToString(Me.GetLocalResourceObject("HelpLinkKey.Text"), CultureInfo.CurrentCulture)
        Return link
    End Function

    <DebuggerNonUserCode>
    Private Function BuildHelpCell() As HtmlTableCell
        Dim cell As New HtmlTableCell("td")
        cell.Align = "center"
        Dim parser As IParserAccessor = cell
        ' The centered wrapper div is plain text split around the link, so its opening and closing
        ' halves must stay in these two literals.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<div class=""login_LinkDivClass"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim link As HyperLink = BuildHyperLink2()
        parser.AddParsedSubObject(link)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Return cell
    End Function

    <DebuggerNonUserCode>
    Private Sub BuildHelpRowCells(cells As HtmlTableCellCollection)
        Dim cell As HtmlTableCell = BuildHelpCell()
        cells.Add(cell)
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildHelpRow() As HtmlTableRow
        Dim row As New HtmlTableRow()
        BuildHelpRowCells(row.Cells)
        Return row
    End Function

    <DebuggerNonUserCode>
    Private Sub BuildFooterRows(rows As HtmlTableRowCollection)
        Dim row As HtmlTableRow = BuildHelpRow()
        rows.Add(row)
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildFooterTable() As HtmlTable
        Dim table As New HtmlTable()
        footerTable = table
        table.ID = "footerTable"
        BuildFooterRows(table.Rows)
        Return table
    End Function

    <DebuggerNonUserCode>
    Private Function BuildMainForm() As HtmlForm
        Dim form As New HtmlForm()
        mainForm = form
        form.ID = "mainForm"
        Dim parser As IParserAccessor = form
        ' The outer div, the wrapper table and its row and cell tags exist only as literal text.
        ' They cannot be reached as controls, unlike headerTable and footerTable.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<div class=""selectProject_OuterDivClass"">" & vbCrLf & vbTab & vbTab & "<table width=""100%"">" & vbCrLf & vbTab & vbTab & vbTab & "<tr><td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim header As HtmlTable = BuildHeaderTable()
        parser.AddParsedSubObject(header)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr><td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        ' Controls are added in the rendered order: header, back arrow, personal link, name,
        ' login, requests title, request label, footer. The literals between them carry the line
        ' breaks.
        Dim arrow As Literal = BuildBackArrowLiteral()
        parser.AddParsedSubObject(arrow)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim personalLink As HyperLink = BuildToPersonalLink()
        parser.AddParsedSubObject(personalLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim nameLabelControl As Label = BuildNameLabel()
        parser.AddParsedSubObject(nameLabelControl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim loginLabelControl As Label = BuildLoginLabel()
        parser.AddParsedSubObject(loginLabelControl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim requestsTitleLabel As Label = BuildLabel2()
        parser.AddParsedSubObject(requestsTitleLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim requestLabelControl As Label = BuildRequestLabel()
        parser.AddParsedSubObject(requestLabelControl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr><td align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim footer As HtmlTable = BuildFooterTable()
        parser.AddParsedSubObject(footer)
        ' This closing literal must match the tags opened in the first literal of this method, or
        ' the HTML is left unbalanced.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & "</table>" & vbCrLf & vbTab & "</div>" & vbCrLf))
        Return form
    End Function

    <DebuggerNonUserCode>
    Private Function BuildMainBody() As HtmlGenericControl
        Dim body As New HtmlGenericControl("body")
        mainBody = body
        body.ID = "mainBody"
        Dim parser As IParserAccessor = body
        ' This inline script is the body's first child, so checkUnloadTime runs while the page
        ' parses, before the form renders.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"">" & vbCrLf & vbTab & "    checkUnloadTime();" & vbCrLf & vbTab & "</script>" & vbCrLf))
        Dim form As HtmlForm = BuildMainForm()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Return body
    End Function

    <DebuggerNonUserCode>
    Private Sub BuildControlTree(page As processedrequests_aspx)
        ' Culture and UICulture set to "auto" take the culture from the browser's language header.
        ' InitializeCulture then runs before any resource is read, so every lookup below uses the
        ' resulting UI culture.
        page.Culture = "auto"
        page.UICulture = "auto"
        ' Theme is set here, before PreInit, which is the latest point at which a page accepts a
        ' Theme change.
        page.Theme = "DefaultTheme"
        page.MaintainScrollPositionOnPostBack = True
        InitializeCulture()
        Dim parser As IParserAccessor = page
        ' The doctype and the opening html tag are literal text, so they render before the head
        ' control.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        Dim head As HtmlHead = BuildHead1()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim body As HtmlGenericControl = BuildMainBody()
        parser.AddParsedSubObject(body)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</html>"))
        ' Title is set last because Page.Title writes into the page header, which only exists once
        ' BuildHead1's head is in the tree.
        page.Title = Convert.ToString(Me.GetLocalResourceObject("ProcessedRequestsKey.Title"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode>
    Protected Overrides Sub FrameworkInitialize()
        ' The base call runs first so the page's own setup is done before the tree is built on top
        ' of it.
        MyBase.FrameworkInitialize()
        BuildControlTree(Me)
        ' Attaches the shared list from the constructor. The constructor always runs before
        ' FrameworkInitialize, so the list is already set.
        Me.AddWrappedFileDependencies(fileDependencies)
        ' Turns on request validation. Later reads of form, query string or cookie values with
        ' markup-like content then throw instead of returning the value.
        Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode>
    Public Overrides Function GetTypeHashCode() As Integer
        ' Fixed value the runtime receives as this page type's hash code; it does not depend on
        ' the instance.
        Return -930720265
    End Function

    <DebuggerNonUserCode>
    Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
        ' Passes the request to the Page pipeline, which calls FrameworkInitialize and then raises
        ' the life cycle events handled in the inherited class.
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
