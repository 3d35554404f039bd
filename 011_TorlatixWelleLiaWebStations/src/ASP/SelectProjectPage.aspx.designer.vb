Imports Torlatix.WelleLia.WebStations
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
    Public Class selectprojectpage_aspx
        Inherits SelectProjectPage

        Private Shared initialized As Boolean
        Private Shared stringResource As Object
        Private Shared fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/SelectProjectPage.aspx"
            If Not initialized Then
                Dim dependencies(1) As String
                dependencies(0) = "~/SelectProjectPage.aspx"
                dependencies(1) = "~/SelectProjectPage.aspx.cs"
                fileDependencies = GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildTitle() As HtmlTitle
            Dim title As HtmlTitle = New HtmlTitle()
            Return title
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildIconLink() As HtmlLink
            Dim link As HtmlLink = New HtmlLink()
            CType(link, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
            link.Href = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CultureInfo.CurrentCulture)
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildHead() As HtmlHead
            Dim head As HtmlHead = New HtmlHead("head")
            Dim title As HtmlTitle = BuildTitle()
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(title)
            Dim link As HtmlLink = BuildIconLink()
            parser.AddParsedSubObject(link)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"" src=""GlobalScripts.js""></script>" & vbCrLf))
            Return head
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildLogoImage() As Image
            Dim logo As Image = New Image()
            logo.ApplyStyleSheetSkin(Me)
            logo.ImageUrl = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "StationLogoImagePath"), CultureInfo.CurrentCulture)
            Return logo
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildLogoCell() As HtmlTableCell
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            CType(cell, IAttributeAccessor).SetAttribute("class", "selectProject_LogoClass")
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
            Dim logo As Image = BuildLogoImage()
            parser.AddParsedSubObject(logo)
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
            Dim row As HtmlTableRow = New HtmlTableRow()
            headerImage = row
            row.ID = "headerImage"
            BuildHeaderImageCells(row.Cells)
            Return row
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildRoleTitle() As Label
            Dim label As Label = New Label()
            RoleTitle = label
            label.ApplyStyleSheetSkin(Me)
            label.CssClass = "project_RoleTitleClass"
            label.ID = "RoleTitle"
            label.Text = Convert.ToString(Me.GetLocalResourceObject("OperatorNameLabelKey.Text"), CultureInfo.CurrentCulture)
            Return label
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildOperatorNameLabel() As Label
            Dim label As Label = New Label()
            operatorNameLabel = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "operatorNameLabel"
            label.CssClass = "project_OperatorNameClass"
            Return label
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildSwitchUserButton() As LinkButton
            Dim button As LinkButton = New LinkButton()
            switchUserButton = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "switchUserButton"
            button.CssClass = "project_SelectProjectClass"
            button.Text = Convert.ToString(Me.GetLocalResourceObject("SwitchUserKey.Text"), CultureInfo.CurrentCulture)
            AddHandler button.Click, AddressOf switchUserButton_Click
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildHeaderCell() As HtmlTableCell
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(PageLiterals.HeaderTableStart))
            Dim roleLabel As Label = BuildRoleTitle()
            parser.AddParsedSubObject(roleLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""right"" width=""1px"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim nameLabel As Label = BuildOperatorNameLabel()
            parser.AddParsedSubObject(nameLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td align=""right"" width=""1px"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim switchButton As LinkButton = BuildSwitchUserButton()
            parser.AddParsedSubObject(switchButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab & vbTab))
            Return cell
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildHeaderTableCells(cells As HtmlTableCellCollection)
            Dim cell As HtmlTableCell = BuildHeaderCell()
            cells.Add(cell)
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildHeaderTable() As HtmlTableRow
            Dim row As HtmlTableRow = New HtmlTableRow()
            headerTable = row
            row.ID = "headerTable"
            BuildHeaderTableCells(row.Cells)
            Return row
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildLabel1() As Label
            Dim label As Label = New Label()
            Label1 = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "Label1"
            label.CssClass = "global_LanguagePromptClass"
            label.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "LanguagePrompt"), CultureInfo.CurrentCulture)
            Return label
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildEnglishItem() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "en-US"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "EnglishLanguage"), CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildEnglishUkItem() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "en-GB"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "EnglishLanguageUK"), CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildRussianItem() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "ru"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "RussianLanguage"), CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildGermanItem() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "de"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "GermanLanguage"), CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildFrenchItem() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "fr"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "FrenchLanguage"), CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildSpanishItem() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "es"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "SpanishLanguage"), CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildItalianItem() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "it"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "ItalianLanguage"), CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildPolishItem() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "pl"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "PolishLanguage"), CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildCzechItem() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "cs"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "CzechLanguage"), CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildHungarianItem() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "hu"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "HungarianLanguage"), CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildPortugueseBrazilianItem() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "pt-BR"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "PortugueseBrazilianLanguage"), CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildSerbianItem() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "sr"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "SerbianLanguage"), CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildArabicItem() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "ar"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "ArabicLanguage"), CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildKoreanItem() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "ko"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "KoreanLanguage"), CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildChineseItem() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "zh-Hans"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "ChineseLanguage"), CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildLanguageItems(items As ListItemCollection)
            Dim english As ListItem = BuildEnglishItem()
            items.Add(english)
            Dim englishUk As ListItem = BuildEnglishUkItem()
            items.Add(englishUk)
            Dim russian As ListItem = BuildRussianItem()
            items.Add(russian)
            Dim german As ListItem = BuildGermanItem()
            items.Add(german)
            Dim french As ListItem = BuildFrenchItem()
            items.Add(french)
            Dim spanish As ListItem = BuildSpanishItem()
            items.Add(spanish)
            Dim italian As ListItem = BuildItalianItem()
            items.Add(italian)
            Dim polish As ListItem = BuildPolishItem()
            items.Add(polish)
            Dim czech As ListItem = BuildCzechItem()
            items.Add(czech)
            Dim hungarian As ListItem = BuildHungarianItem()
            items.Add(hungarian)
            Dim portugueseBrazilian As ListItem = BuildPortugueseBrazilianItem()
            items.Add(portugueseBrazilian)
            Dim serbian As ListItem = BuildSerbianItem()
            items.Add(serbian)
            Dim arabic As ListItem = BuildArabicItem()
            items.Add(arabic)
            Dim korean As ListItem = BuildKoreanItem()
            items.Add(korean)
            Dim chinese As ListItem = BuildChineseItem()
            items.Add(chinese)
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildLanguageCombo() As DropDownList
            Dim combo As DropDownList = New DropDownList()
            languageCombo = combo
            combo.ApplyStyleSheetSkin(Me)
            combo.ID = "languageCombo"
            combo.AutoPostBack = True
            BuildLanguageItems(combo.Items)
            AddHandler combo.SelectedIndexChanged, AddressOf LanguageChanged
            Return combo
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildLabel2() As Label
            Dim label As Label = New Label()
            Label2 = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "Label2"
            label.CssClass = "global_LanguagePromptClass"
            label.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "PluginPrompt"), CultureInfo.CurrentCulture)
            Return label
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildDefaultPluginItem() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "Default"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "DefaultPlugin"), CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildFullPluginItem() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "Full"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "FullPlugin"), CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildWithoutScanningItem() As ListItem
            Dim item As ListItem = New ListItem()
            item.Value = "WithoutScanning"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "WithoutScanning"), CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildPluginItems(items As ListItemCollection)
            Dim defaultPlugin As ListItem = BuildDefaultPluginItem()
            items.Add(defaultPlugin)
            Dim fullPlugin As ListItem = BuildFullPluginItem()
            items.Add(fullPlugin)
            Dim withoutScanning As ListItem = BuildWithoutScanningItem()
            items.Add(withoutScanning)
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildPluginCombo() As DropDownList
            Dim combo As DropDownList = New DropDownList()
            pluginCombo = combo
            combo.ApplyStyleSheetSkin(Me)
            combo.ID = "pluginCombo"
            combo.AutoPostBack = True
            BuildPluginItems(combo.Items)
            AddHandler combo.SelectedIndexChanged, AddressOf PluginChanged
            Return combo
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildPluginDiv() As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            PluginDiv = div
            CType(div, IAttributeAccessor).SetAttribute("class", "global_LanguageDiv2Class")
            div.ID = "PluginDiv"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim promptLabel2 As Label = BuildLabel2()
            parser.AddParsedSubObject(promptLabel2)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim combo As DropDownList = BuildPluginCombo()
            parser.AddParsedSubObject(combo)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildPromptLabel() As Label
            Dim label As Label = New Label()
            promptLabel = label
            label.ApplyStyleSheetSkin(Me)
            label.ID = "promptLabel"
            label.CssClass = "selectProject_PromptLabelClass"
            Return label
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildUpdateProjectsButton() As Button
            Dim button As Button = New Button()
            updateProjectsButton = button
            button.ApplyStyleSheetSkin(Me)
            button.ID = "updateProjectsButton"
            button.CssClass = "selectProject_UpdateProjectsClass"
            button.Visible = False
            button.Text = Convert.ToString(Me.GetLocalResourceObject("UpdateKey.Text"), CultureInfo.CurrentCulture)
            AddHandler button.Click, AddressOf updateProjectsButton_Clicked
            Return button
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildProjectListDiv() As HtmlGenericControl
            Dim div As HtmlGenericControl = New HtmlGenericControl("div")
            projectListDiv = div
            div.ID = "projectListDiv"
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildHelpLink() As HyperLink
            Dim link As HyperLink = New HyperLink()
            link.ApplyStyleSheetSkin(Me)
            link.CssClass = "login_LinkClass"
            link.Target = "_blank"
            link.NavigateUrl = Convert.ToString(Me.GetLocalResourceObject("HelpLinkKey.NavigateUrl"), CultureInfo.CurrentCulture)
            link.Text = Convert.ToString(Me.GetLocalResourceObject("HelpLinkKey.Text"), CultureInfo.CurrentCulture)
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildFooterCell() As HtmlTableCell
            Dim cell As HtmlTableCell = New HtmlTableCell("td")
            cell.Align = "center"
            Dim parser As IParserAccessor = cell
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<div class=""login_LinkDivClass"" align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim link As HyperLink = BuildHelpLink()
            parser.AddParsedSubObject(link)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Return cell
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildFooterCells(cells As HtmlTableCellCollection)
            Dim cell As HtmlTableCell = BuildFooterCell()
            cells.Add(cell)
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildFooterDiv() As HtmlTableRow
            Dim row As HtmlTableRow = New HtmlTableRow()
            footerDiv = row
            row.ID = "footerDiv"
            BuildFooterCells(row.Cells)
            Return row
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildMainForm() As HtmlForm
            Dim form As HtmlForm = New HtmlForm()
            mainForm = form
            form.ID = "mainForm"
            Dim parser As IParserAccessor = form
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<div id=""outerContent"" class=""selectProject_OuterDivClass"">" & vbCrLf & "        <div  id=""innerContent"">" & vbCrLf & vbTab & vbTab & "<table width=""100%"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim imageRow As HtmlTableRow = BuildHeaderImage()
            parser.AddParsedSubObject(imageRow)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
            Dim tableRow As HtmlTableRow = BuildHeaderTable()
            parser.AddParsedSubObject(tableRow)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<tr><td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div class=""global_LanguageDiv2Class"" id=""languageDiv"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim languageLabel As Label = BuildLabel1()
            parser.AddParsedSubObject(languageLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim languageList As DropDownList = BuildLanguageCombo()
            parser.AddParsedSubObject(languageList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & "            <tr><td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
            Dim pluginContainer As HtmlGenericControl = BuildPluginDiv()
            parser.AddParsedSubObject(pluginContainer)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td></tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr><td align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<table>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr><td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<div class=""selectProject_PromptDivClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim prompt As Label = BuildPromptLabel()
            parser.AddParsedSubObject(prompt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim updateButton As Button = BuildUpdateProjectsButton()
            parser.AddParsedSubObject(updateButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim projectList As HtmlGenericControl = BuildProjectListDiv()
            parser.AddParsedSubObject(projectList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim footerRow As HtmlTableRow = BuildFooterDiv()
            parser.AddParsedSubObject(footerRow)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & "</table>" & vbCrLf & "        </div>" & vbCrLf & vbTab & "</div>" & vbCrLf))
            Return form
        End Function

        <DebuggerNonUserCode()>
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

        <DebuggerNonUserCode()>
        Private Sub BuildControlTree(page As selectprojectpage_aspx)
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
            page.Title = Convert.ToString(Me.GetLocalResourceObject("SelectProjectPageKey.Title"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
            AddWrappedFileDependencies(fileDependencies)
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1925576558
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
