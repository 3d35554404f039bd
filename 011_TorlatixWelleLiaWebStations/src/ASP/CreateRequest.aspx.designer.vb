Imports Torlatix.WelleLia.WebStations
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
Public Class createrequest_aspx
    Inherits CreateRequest
    Implements System.Web.IHttpHandler

    Private Shared initialized As Boolean

    Private Shared stringResource As Object

    Private Shared fileDependencies As Object

    <DebuggerNonUserCode>
    Public Sub New()
        Me.AppRelativeVirtualPath = "~/CreateRequest.aspx"
        If Not initialized Then
            Dim dependencies As String() = New String(1) {}
            dependencies(0) = "~/CreateRequest.aspx"
            dependencies(1) = "~/CreateRequest.aspx.cs"
            fileDependencies = GetWrappedFileDependencies(dependencies)
            initialized = True
        End If
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildCompatibilityMeta() As HtmlMeta
        Dim meta As HtmlMeta = New HtmlMeta()
        CType(meta, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
        meta.Content = "IE=Edge"
        Return meta
    End Function

    <DebuggerNonUserCode>
    Private Function BuildTitle() As HtmlTitle
        Dim title As HtmlTitle = New HtmlTitle()
        Return title
    End Function

    <DebuggerNonUserCode>
    Private Function BuildIconLink() As HtmlLink
        Dim link As HtmlLink = New HtmlLink()
        CType(link, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
        link.Href = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        Return link
    End Function

    <DebuggerNonUserCode>
    Private Function BuildHead() As HtmlHead
        Dim head As HtmlHead = New HtmlHead("head")
        Dim meta As HtmlMeta = BuildCompatibilityMeta()
        Dim parser As IParserAccessor = head
        parser.AddParsedSubObject(meta)
        Dim title As HtmlTitle = BuildTitle()
        parser.AddParsedSubObject(title)
        Dim link As HtmlLink = BuildIconLink()
        parser.AddParsedSubObject(link)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <script type=""text/javascript"" src=""GlobalScripts.js""></script>" & vbCrLf &
            "    <script type=""text/javascript"">" & vbCrLf &
            "        // the send button (disabled by the page) is enabled while the request box holds text" & vbCrLf &
            "        function requestTextChanged() { document.getElementById('SendButton').disabled = !/\S/.test(document.getElementById('RequestTextBox').value); }" & vbCrLf &
            "        window.onload = function () { pageLoaded(); var box = document.getElementById('RequestTextBox'); box.onkeyup = box.oninput = box.onchange = requestTextChanged; requestTextChanged(); };" & vbCrLf &
            "    </script>" & vbCrLf))
        Return head
    End Function

    <DebuggerNonUserCode>
    Private Function BuildImage1() As WebControls.Image
        Dim logo As WebControls.Image = New WebControls.Image()
        Image1 = logo
        logo.ApplyStyleSheetSkin(CType(Me, Page))
        logo.ID = "Image1"
        logo.ImageUrl = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "StationLogoImagePath"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        Return logo
    End Function

    <DebuggerNonUserCode>
    Private Function BuildLogoCell() As HtmlTableCell
        Dim cell As HtmlTableCell = New HtmlTableCell("td")
        cell.RowSpan = 2
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim logo As WebControls.Image = BuildImage1()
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
        Dim row As HtmlTableRow = New HtmlTableRow()
        BuildLogoRowCells(row.Cells)
        Return row
    End Function

    <DebuggerNonUserCode>
    Private Function BuildSpacerCell() As HtmlTableCell
        Dim cell As HtmlTableCell = New HtmlTableCell("td")
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
        Return cell
    End Function

    <DebuggerNonUserCode>
    Private Function BuildRoleTitle() As Label
        Dim label As Label = New Label()
        RoleTitle = label
        label.ApplyStyleSheetSkin(CType(Me, Page))
        label.CssClass = "project_RoleTitleClass"
        label.ID = "RoleTitle"
        label.Text = Convert.ToString(Me.GetLocalResourceObject("OperatorNameLabelKey.Text"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        Return label
    End Function

    <DebuggerNonUserCode>
    Private Function BuildRoleTitleCell() As HtmlTableCell
        Dim cell As HtmlTableCell = New HtmlTableCell("td")
        cell.Align = "right"
        cell.Width = "1px"
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim label As Label = BuildRoleTitle()
        parser.AddParsedSubObject(label)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Return cell
    End Function

    <DebuggerNonUserCode>
    Private Function BuildOperatorNameLabel() As Label
        Dim label As Label = New Label()
        operatorNameLabel = label
        label.ApplyStyleSheetSkin(CType(Me, Page))
        label.ID = "operatorNameLabel"
        label.CssClass = "project_OperatorNameClass"
        Return label
    End Function

    <DebuggerNonUserCode>
    Private Function BuildOperatorNameCell() As HtmlTableCell
        Dim cell As HtmlTableCell = New HtmlTableCell("td")
        cell.Align = "right"
        cell.Width = "1px"
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim label As Label = BuildOperatorNameLabel()
        parser.AddParsedSubObject(label)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Return cell
    End Function

    <DebuggerNonUserCode>
    Private Function BuildSwitchUserButton() As LinkButton
        Dim button As LinkButton = New LinkButton()
        switchUserButton = button
        button.ApplyStyleSheetSkin(CType(Me, Page))
        button.ID = "switchUserButton"
        button.CssClass = "project_SelectProjectClass"
        button.Text = Convert.ToString(Me.GetLocalResourceObject("SwitchUserKey.Text"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        AddHandler button.Click, AddressOf switchUserButton_Click
        Return button
    End Function

    <DebuggerNonUserCode>
    Private Function BuildSwitchUserCell() As HtmlTableCell
        Dim cell As HtmlTableCell = New HtmlTableCell("td")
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
    Private Sub BuildProjectRowCells(cells As HtmlTableCellCollection)
        Dim spacerCell As HtmlTableCell = BuildSpacerCell()
        cells.Add(spacerCell)
        Dim roleCell As HtmlTableCell = BuildRoleTitleCell()
        cells.Add(roleCell)
        Dim nameCell As HtmlTableCell = BuildOperatorNameCell()
        cells.Add(nameCell)
        Dim switchCell As HtmlTableCell = BuildSwitchUserCell()
        cells.Add(switchCell)
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildProjectRow() As HtmlTableRow
        Dim row As HtmlTableRow = New HtmlTableRow()
        CType(row, IAttributeAccessor).SetAttribute("class", "project_ProjectLineClass")
        BuildProjectRowCells(row.Cells)
        Return row
    End Function

    <DebuggerNonUserCode>
    Private Function BuildRuleCell() As HtmlTableCell
        Dim cell As HtmlTableCell = New HtmlTableCell("td")
        cell.ColSpan = 5
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl("<hr />"))
        Return cell
    End Function

    <DebuggerNonUserCode>
    Private Sub BuildRuleRowCells(cells As HtmlTableCellCollection)
        Dim cell As HtmlTableCell = BuildRuleCell()
        cells.Add(cell)
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildRuleRow() As HtmlTableRow
        Dim row As HtmlTableRow = New HtmlTableRow()
        BuildRuleRowCells(row.Cells)
        Return row
    End Function

    <DebuggerNonUserCode>
    Private Sub BuildHeaderRows(rows As HtmlTableRowCollection)
        Dim logoRow As HtmlTableRow = BuildLogoRow()
        rows.Add(logoRow)
        Dim projectRow As HtmlTableRow = BuildProjectRow()
        rows.Add(projectRow)
        Dim ruleRow As HtmlTableRow = BuildRuleRow()
        rows.Add(ruleRow)
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildHeaderTable() As HtmlTable
        Dim table As HtmlTable = New HtmlTable()
        headerTable = table
        CType(table, IAttributeAccessor).SetAttribute("style", "width:100%;")
        table.ID = "headerTable"
        BuildHeaderRows(table.Rows)
        Return table
    End Function

    <DebuggerNonUserCode>
    Private Function BuildTextLabel() As Label
        Dim label As Label = New Label()
        label.ApplyStyleSheetSkin(CType(Me, Page))
        label.Font.Size = FontUnit.Small
        label.Width = New Unit(300.0R, UnitType.Pixel)
        label.Text = Convert.ToString(Me.GetLocalResourceObject("TextKey.Text"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        Return label
    End Function

    <DebuggerNonUserCode>
    Private Function BuildRequestTextBox() As TextBox
        Dim textBox As TextBox = New TextBox()
        RequestTextBox = textBox
        textBox.ApplyStyleSheetSkin(CType(Me, Page))
        textBox.ID = "RequestTextBox"
        textBox.Width = New Unit(300.0R, UnitType.Pixel)
        textBox.Height = New Unit(100.0R, UnitType.Pixel)
        textBox.TextMode = TextBoxMode.MultiLine
        Return textBox
    End Function

    <DebuggerNonUserCode>
    Private Function BuildSendButton() As Button
        Dim button As Button = New Button()
        SendButton = button
        button.ApplyStyleSheetSkin(CType(Me, Page))
        button.ID = "SendButton"
        button.Enabled = False
        button.Text = Convert.ToString(Me.GetLocalResourceObject("SendKey.Text"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        AddHandler button.Click, AddressOf sendButton_Click
        Return button
    End Function

    <DebuggerNonUserCode>
    Private Function BuildCancelButton() As Button
        Dim button As Button = New Button()
        button.ApplyStyleSheetSkin(CType(Me, Page))
        button.Text = Convert.ToString(Me.GetLocalResourceObject("CancelKey.Text"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        AddHandler button.Click, AddressOf cancelButton_Click
        Return button
    End Function

    <DebuggerNonUserCode>
    Private Function BuildHintLabel() As Label
        Dim label As Label = New Label()
        label.ApplyStyleSheetSkin(CType(Me, Page))
        label.Font.Size = FontUnit.Smaller
        label.Text = Convert.ToString(Me.GetLocalResourceObject("HintLabelKey.Text"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        Return label
    End Function

    <DebuggerNonUserCode>
    Private Function BuildHelpLink() As HyperLink
        Dim link As HyperLink = New HyperLink()
        link.ApplyStyleSheetSkin(CType(Me, Page))
        link.CssClass = "login_LinkClass"
        link.Target = "_blank"
        link.NavigateUrl = Convert.ToString(Me.GetLocalResourceObject("HelpLinkKey.NavigateUrl"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        link.Text = Convert.ToString(Me.GetLocalResourceObject("HelpLinkKey.Text"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        Return link
    End Function

    <DebuggerNonUserCode>
    Private Function BuildHelpCell() As HtmlTableCell
        Dim cell As HtmlTableCell = New HtmlTableCell("td")
        cell.Align = "center"
        Dim parser As IParserAccessor = cell
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<div class=""login_LinkDivClass"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim link As HyperLink = BuildHelpLink()
        parser.AddParsedSubObject(link)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Return cell
    End Function

    <DebuggerNonUserCode>
    Private Sub BuildFooterRowCells(cells As HtmlTableCellCollection)
        Dim cell As HtmlTableCell = BuildHelpCell()
        cells.Add(cell)
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildFooterRow() As HtmlTableRow
        Dim row As HtmlTableRow = New HtmlTableRow()
        BuildFooterRowCells(row.Cells)
        Return row
    End Function

    <DebuggerNonUserCode>
    Private Sub BuildFooterRows(rows As HtmlTableRowCollection)
        Dim row As HtmlTableRow = BuildFooterRow()
        rows.Add(row)
    End Sub

    <DebuggerNonUserCode>
    Private Function BuildFooterTable() As HtmlTable
        Dim table As HtmlTable = New HtmlTable()
        footerTable = table
        table.ID = "footerTable"
        BuildFooterRows(table.Rows)
        Return table
    End Function

    <DebuggerNonUserCode>
    Private Function BuildMainForm() As HtmlForm
        Dim form As HtmlForm = New HtmlForm()
        mainForm = form
        form.ID = "mainForm"
        Dim parser As IParserAccessor = form
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<div class=""selectProject_OuterDivClass"">" & vbCrLf & vbTab & vbTab & "<table width=""100%"">" & vbCrLf & vbTab & vbTab & vbTab & "<tr><td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim header As HtmlTable = BuildHeaderTable()
        parser.AddParsedSubObject(header)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr><td >" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<table align=""center"" id=""contentTable"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr><td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim textLabel As Label = BuildTextLabel()
        parser.AddParsedSubObject(textLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim requestBox As TextBox = BuildRequestTextBox()
        parser.AddParsedSubObject(requestBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr><td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim sendButtonControl As Button = BuildSendButton()
        parser.AddParsedSubObject(sendButtonControl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim cancelButtonControl As Button = BuildCancelButton()
        parser.AddParsedSubObject(cancelButtonControl)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr><td style=""height:20px"">&nbsp;</td></tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr><td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim hintLabel As Label = BuildHintLabel()
        parser.AddParsedSubObject(hintLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr><td align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim footer As HtmlTable = BuildFooterTable()
        parser.AddParsedSubObject(footer)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & "</table>" & vbCrLf & vbTab & "</div>" & vbCrLf))
        Return form
    End Function

    <DebuggerNonUserCode>
    Private Function BuildMainBody() As HtmlGenericControl
        Dim body As HtmlGenericControl = New HtmlGenericControl("body")
        mainBody = body
        body.ID = "mainBody"
        Dim parser As IParserAccessor = body
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"">" & vbCrLf & vbTab & "    checkUnloadTime();" & vbCrLf & vbTab & "</script>" & vbCrLf))
        Dim form As HtmlForm = BuildMainForm()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Return body
    End Function

    <DebuggerNonUserCode>
    Private Sub BuildControlTree(page As createrequest_aspx)
        page.Culture = "auto"
        page.UICulture = "auto"
        page.Theme = "DefaultTheme"
        page.MaintainScrollPositionOnPostBack = True
        InitializeCulture()
        Dim parser As IParserAccessor = page
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        Dim head As HtmlHead = BuildHead()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim body As HtmlGenericControl = BuildMainBody()
        parser.AddParsedSubObject(body)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</html>"))
        page.Title = Convert.ToString(Me.GetLocalResourceObject("CreateRequestKey.Title"), CType(CultureInfo.CurrentCulture, IFormatProvider))
    End Sub

    <DebuggerNonUserCode>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        BuildControlTree(Me)
        AddWrappedFileDependencies(fileDependencies)
        Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -242130991
    End Function

    <DebuggerNonUserCode>
    Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
