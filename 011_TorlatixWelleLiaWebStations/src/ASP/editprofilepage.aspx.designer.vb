Imports Torlatix.WelleLia.WebStations
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
    Public Class editprofilepage_aspx
        Inherits EditProfilePage
        Implements System.Web.IHttpHandler

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/EditProfilePage.aspx"
            If Not __initialized Then
                Dim dependencies As String() = New String(1) {}
                dependencies(0) = "~/EditProfilePage.aspx"
                dependencies(1) = "~/EditProfilePage.aspx.cs"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlMeta
            Dim ctrl As HtmlMeta = New HtmlMeta()
            CType(ctrl, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
            ctrl.Content = "IE=Edge"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlTitle
            Dim ctrl As HtmlTitle = New HtmlTitle()
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlLink
            Dim ctrl As HtmlLink = New HtmlLink()
            CType(ctrl, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
            ctrl.Href = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlHead
            Dim ctrl As HtmlHead = New HtmlHead("head")
            Dim meta As HtmlMeta = Me.__BuildControl__control3()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(meta)
            Dim titleControl As HtmlTitle = Me.__BuildControl__control4()
            parser.AddParsedSubObject(titleControl)
            Dim iconLink As HtmlLink = Me.__BuildControl__control5()
            parser.AddParsedSubObject(iconLink)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <script type=""text/javascript"" src=""GlobalScripts.js""></script>" & vbCrLf))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlImage2() As WebControls.Image
            Dim ctrl As WebControls.Image = New WebControls.Image()
            Image2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Image2"
            ctrl.ImageUrl = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "StationLogoImagePath"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.RowSpan = 2
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim logoImage As WebControls.Image = Me.__BuildControlImage2()
            parser.AddParsedSubObject(logoImage)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control8(ByVal cells As HtmlTableCellCollection)
            Dim logoCell As HtmlTableCell = Me.__BuildControl__control9()
            cells.Add(logoCell)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As HtmlTableRow
            Dim ctrl As HtmlTableRow = New HtmlTableRow()
            Me.__BuildControl__control8(ctrl.Cells)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRoleTitle() As Label
            Dim ctrl As Label = New Label()
            RoleTitle = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "project_RoleTitleClass"
            ctrl.ID = "RoleTitle"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("OperatorNameLabelKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "right"
            ctrl.Width = "1px"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim roleLabel As Label = Me.__BuildControlRoleTitle()
            parser.AddParsedSubObject(roleLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControloperatorNameLabel() As Label
            Dim ctrl As Label = New Label()
            operatorNameLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "operatorNameLabel"
            ctrl.CssClass = "project_OperatorNameClass"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "right"
            ctrl.Width = "1px"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim nameLabel As Label = Me.__BuildControloperatorNameLabel()
            parser.AddParsedSubObject(nameLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlswitchUserButton() As LinkButton
            Dim ctrl As LinkButton = New LinkButton()
            switchUserButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "switchUserButton"
            ctrl.CssClass = "project_SelectProjectClass"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("SwitchUserKey.Text"), CultureInfo.CurrentCulture)
            AddHandler ctrl.Click, AddressOf Me.switchUserButton_Click
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "right"
            ctrl.Width = "1px"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim switchLink As LinkButton = Me.__BuildControlswitchUserButton()
            parser.AddParsedSubObject(switchLink)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control11(ByVal cells As HtmlTableCellCollection)
            Dim spacerCell As HtmlTableCell = Me.__BuildControl__control12()
            cells.Add(spacerCell)
            Dim roleCell As HtmlTableCell = Me.__BuildControl__control13()
            cells.Add(roleCell)
            Dim operatorCell As HtmlTableCell = Me.__BuildControl__control14()
            cells.Add(operatorCell)
            Dim switchCell As HtmlTableCell = Me.__BuildControl__control15()
            cells.Add(switchCell)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As HtmlTableRow
            Dim ctrl As HtmlTableRow = New HtmlTableRow()
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "project_ProjectLineClass")
            Me.__BuildControl__control11(ctrl.Cells)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.ColSpan = 5
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl("<hr />"))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control17(ByVal cells As HtmlTableCellCollection)
            Dim ruleCell As HtmlTableCell = Me.__BuildControl__control18()
            cells.Add(ruleCell)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As HtmlTableRow
            Dim ctrl As HtmlTableRow = New HtmlTableRow()
            Me.__BuildControl__control17(ctrl.Cells)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control6(ByVal rows As HtmlTableRowCollection)
            Dim logoRow As HtmlTableRow = Me.__BuildControl__control7()
            rows.Add(logoRow)
            Dim operatorRow As HtmlTableRow = Me.__BuildControl__control10()
            rows.Add(operatorRow)
            Dim ruleRow As HtmlTableRow = Me.__BuildControl__control16()
            rows.Add(ruleRow)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlheaderTable() As HtmlTable
            Dim ctrl As HtmlTable = New HtmlTable()
            headerTable = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:100%;")
            ctrl.ID = "headerTable"
            Me.__BuildControl__control6(ctrl.Rows)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As Literal
            Dim ctrl As Literal = New Literal()
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("EditTitleKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As Literal
            Dim ctrl As Literal = New Literal()
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("NameLiteralKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlNameTextBox() As TextBox
            Dim ctrl As TextBox = New TextBox()
            NameTextBox = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "NameTextBox"
            ctrl.CssClass = "login_LoginTextBoxClass"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlErrorNameMessageLiteral() As Literal
            Dim ctrl As Literal = New Literal()
            ErrorNameMessageLiteral = ctrl
            ctrl.ID = "ErrorNameMessageLiteral"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As Literal
            Dim ctrl As Literal = New Literal()
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("MailLiteralKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlMailTextBox() As TextBox
            Dim ctrl As TextBox = New TextBox()
            MailTextBox = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "MailTextBox"
            ctrl.CssClass = "login_LoginTextBoxClass"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlErrorMailMessageLiteral() As Literal
            Dim ctrl As Literal = New Literal()
            ErrorMailMessageLiteral = ctrl
            ctrl.ID = "ErrorMailMessageLiteral"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control22() As Literal
            Dim ctrl As Literal = New Literal()
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("ChangePasswordTitleKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlErrorMessageLiteral() As Literal
            Dim ctrl As Literal = New Literal()
            ErrorMessageLiteral = ctrl
            ctrl.ID = "ErrorMessageLiteral"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control23() As Literal
            Dim ctrl As Literal = New Literal()
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("OldPasswordLiteralKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlOldPasswordTextBox() As TextBox
            Dim ctrl As TextBox = New TextBox()
            OldPasswordTextBox = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "OldPasswordTextBox"
            ctrl.TextMode = TextBoxMode.Password
            ctrl.CssClass = "login_LoginTextBoxClass"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlErrorOldPasswordMessageLiteral() As Literal
            Dim ctrl As Literal = New Literal()
            ErrorOldPasswordMessageLiteral = ctrl
            ctrl.ID = "ErrorOldPasswordMessageLiteral"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control24() As Literal
            Dim ctrl As Literal = New Literal()
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("PasswordLiteralKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlPasswordTextBox() As TextBox
            Dim ctrl As TextBox = New TextBox()
            PasswordTextBox = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "PasswordTextBox"
            ctrl.TextMode = TextBoxMode.Password
            ctrl.CssClass = "login_LoginTextBoxClass"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlErrorPasswordMessageLiteral() As Literal
            Dim ctrl As Literal = New Literal()
            ErrorPasswordMessageLiteral = ctrl
            ctrl.ID = "ErrorPasswordMessageLiteral"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control25() As Literal
            Dim ctrl As Literal = New Literal()
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("RepeatPasswordLiteralKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRepeatPasswordTextBox() As TextBox
            Dim ctrl As TextBox = New TextBox()
            RepeatPasswordTextBox = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RepeatPasswordTextBox"
            ctrl.TextMode = TextBoxMode.Password
            ctrl.CssClass = "login_LoginTextBoxClass"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlErrorRepeatMessageLiteral() As Literal
            Dim ctrl As Literal = New Literal()
            ErrorRepeatMessageLiteral = ctrl
            ctrl.ID = "ErrorRepeatMessageLiteral"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlSaveButton() As Button
            Dim ctrl As Button = New Button()
            SaveButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "SaveButton"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("SaveKey.Text"), CultureInfo.CurrentCulture)
            AddHandler ctrl.Click, AddressOf Me.saveButton_Click
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCancel() As Button
            Dim ctrl As Button = New Button()
            Cancel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Cancel"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("CancelKey.Text"), CultureInfo.CurrentCulture)
            AddHandler ctrl.Click, AddressOf Me.cancelButton_Click
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control30() As HyperLink
            Dim ctrl As HyperLink = New HyperLink()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "login_LinkClass"
            ctrl.Target = "_blank"
            ctrl.NavigateUrl = Convert.ToString(Me.GetLocalResourceObject("HelpLinkKey.NavigateUrl"), CultureInfo.CurrentCulture)
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("HelpLinkKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control29() As HtmlTableCell
            Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
            ctrl.Align = "center"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<div class=""login_LinkDivClass"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim helpLink As HyperLink = Me.__BuildControl__control30()
            parser.AddParsedSubObject(helpLink)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control28(ByVal cells As HtmlTableCellCollection)
            Dim helpCell As HtmlTableCell = Me.__BuildControl__control29()
            cells.Add(helpCell)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control27() As HtmlTableRow
            Dim ctrl As HtmlTableRow = New HtmlTableRow()
            Me.__BuildControl__control28(ctrl.Cells)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control26(ByVal rows As HtmlTableRowCollection)
            Dim helpRow As HtmlTableRow = Me.__BuildControl__control27()
            rows.Add(helpRow)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlfooterTable() As HtmlTable
            Dim ctrl As HtmlTable = New HtmlTable()
            footerTable = ctrl
            ctrl.ID = "footerTable"
            Me.__BuildControl__control26(ctrl.Rows)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlmainForm() As HtmlForm
            Dim ctrl As HtmlForm = New HtmlForm()
            mainForm = ctrl
            ctrl.ID = "mainForm"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<div class=""selectProject_OuterDivClass"">" & vbCrLf & vbTab & vbTab & "<table width=""100%"">" & vbCrLf & vbTab & vbTab & vbTab & "<tr><td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
            Dim headerTableControl As HtmlTable = Me.__BuildControlheaderTable()
            parser.AddParsedSubObject(headerTableControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr><td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div class=""login_EnterTheStationClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim editTitleLiteral As Literal = Me.__BuildControl__control19()
            parser.AddParsedSubObject(editTitleLiteral)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div class=""login_LoginLiteralClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim nameLiteral As Literal = Me.__BuildControl__control20()
            parser.AddParsedSubObject(nameLiteral)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
            Dim nameBox As TextBox = Me.__BuildControlNameTextBox()
            parser.AddParsedSubObject(nameBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div class=""login_ErrorMessageLiteralClass"" style=""margin-left:50px;margin-top:2px"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim nameErrorLiteral As Literal = Me.__BuildControlErrorNameMessageLiteral()
            parser.AddParsedSubObject(nameErrorLiteral)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div class=""login_LoginLiteralClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim mailLiteral As Literal = Me.__BuildControl__control21()
            parser.AddParsedSubObject(mailLiteral)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
            Dim mailBox As TextBox = Me.__BuildControlMailTextBox()
            parser.AddParsedSubObject(mailBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div class=""login_ErrorMessageLiteralClass"" style=""margin-left:50px;margin-top:2px"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim mailErrorLiteral As Literal = Me.__BuildControlErrorMailMessageLiteral()
            parser.AddParsedSubObject(mailErrorLiteral)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div class=""login_EnterTheStationClass"" style=""font-size:medium"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim changePasswordTitleLiteral As Literal = Me.__BuildControl__control22()
            parser.AddParsedSubObject(changePasswordTitleLiteral)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div class=""login_ErrorMessageLiteralClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim errorLiteral As Literal = Me.__BuildControlErrorMessageLiteral()
            parser.AddParsedSubObject(errorLiteral)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div class=""login_LoginLiteralClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim oldPasswordLiteral As Literal = Me.__BuildControl__control23()
            parser.AddParsedSubObject(oldPasswordLiteral)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
            Dim oldPasswordBox As TextBox = Me.__BuildControlOldPasswordTextBox()
            parser.AddParsedSubObject(oldPasswordBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div class=""login_ErrorMessageLiteralClass"" style=""margin-left:50px;margin-top:2px"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim oldPasswordErrorLiteral As Literal = Me.__BuildControlErrorOldPasswordMessageLiteral()
            parser.AddParsedSubObject(oldPasswordErrorLiteral)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div class=""login_LoginLiteralClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim passwordLiteral As Literal = Me.__BuildControl__control24()
            parser.AddParsedSubObject(passwordLiteral)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
            Dim passwordBox As TextBox = Me.__BuildControlPasswordTextBox()
            parser.AddParsedSubObject(passwordBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div class=""login_ErrorMessageLiteralClass"" style=""margin-left:50px;margin-top:2px"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim passwordErrorLiteral As Literal = Me.__BuildControlErrorPasswordMessageLiteral()
            parser.AddParsedSubObject(passwordErrorLiteral)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div class=""login_LoginLiteralClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim repeatPasswordLiteral As Literal = Me.__BuildControl__control25()
            parser.AddParsedSubObject(repeatPasswordLiteral)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
            Dim repeatPasswordBox As TextBox = Me.__BuildControlRepeatPasswordTextBox()
            parser.AddParsedSubObject(repeatPasswordBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div class=""login_ErrorMessageLiteralClass"" style=""margin-left:50px;margin-top:2px"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim repeatErrorLiteral As Literal = Me.__BuildControlErrorRepeatMessageLiteral()
            parser.AddParsedSubObject(repeatErrorLiteral)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div class=""login_LogOnDivClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim saveButtonControl As Button = Me.__BuildControlSaveButton()
            parser.AddParsedSubObject(saveButtonControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim cancelButtonControl As Button = Me.__BuildControlCancel()
            parser.AddParsedSubObject(cancelButtonControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" & vbTab & vbTab & vbTab & vbTab & vbCrLf & vbTab & vbTab & vbTab & "<tr><td align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
            Dim footerTableControl As HtmlTable = Me.__BuildControlfooterTable()
            parser.AddParsedSubObject(footerTableControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & "</table>" & vbCrLf & vbTab & "</div>" & vbCrLf))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlmainBody() As HtmlGenericControl
            Dim ctrl As HtmlGenericControl = New HtmlGenericControl("body")
            mainBody = ctrl
            ctrl.ID = "mainBody"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"">" & vbCrLf & vbTab & "    checkUnloadTime();" & vbCrLf & vbTab & "</script>" & vbCrLf))
            Dim formControl As HtmlForm = Me.__BuildControlmainForm()
            parser.AddParsedSubObject(formControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal pageControl As editprofilepage_aspx)
            pageControl.Culture = "auto"
            pageControl.UICulture = "auto"
            pageControl.Theme = "DefaultTheme"
            pageControl.MaintainScrollPositionOnPostBack = True
            Me.InitializeCulture()
            Dim parser As IParserAccessor = pageControl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            Dim headControl As HtmlHead = Me.__BuildControl__control2()
            parser.AddParsedSubObject(headControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim bodyControl As HtmlGenericControl = Me.__BuildControlmainBody()
            parser.AddParsedSubObject(bodyControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</html>"))
            pageControl.Title = Convert.ToString(Me.GetLocalResourceObject("EditProfilePageKey.Title"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.__BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1628107426
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
