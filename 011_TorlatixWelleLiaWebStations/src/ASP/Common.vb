' Builds and serves the page on which a signed-in user chooses a language, a project, a role and a
' batch type. FrameworkInitialize calls __BuildControlTree, which sets culture and theme and then
' adds the head and body subtrees. Each container builder calls its child builders in document
' order and places LiteralControl markup between them, so the order of AddParsedSubObject calls is
' the order of the rendered HTML. Builders assign named controls to fields inherited from
' SelectProject, take text from local or global resources, and wire events to inherited handlers.
' A two-value enum follows the class.
Imports Torlatix.WelleLia.WebStations
Imports Microsoft.VisualBasic
Imports System
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Data.SqlClient

Namespace Global.ASP

    ''' <summary>
    ''' Page class served for SelectProject.aspx. Every field assigned below, such as operatorLabel,
    ''' languageCombo and ProjectComboBox, and every handler wired with AddHandler must exist in
    ''' SelectProject, because this class declares none of them.
    ''' </summary>
    Public Class selectproject_aspx
        Inherits SelectProject
        Implements System.Web.IHttpHandler

        ''' <summary>
        ''' Shared across all instances of the page, so the constructor's one-time work runs once
        ''' per application domain, not once per request.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Holds the wrapped dependency list returned by GetWrappedFileDependencies.
        ''' FrameworkInitialize hands it to AddWrappedFileDependencies on every request, so it must
        ''' be filled before the first FrameworkInitialize runs.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            ' Set on every instance, before the guard. GetLocalResourceObject calls in the
            ' builders look up keys in the local resources tied to this virtual path.
            Me.AppRelativeVirtualPath = "~/SelectProject.aspx"
            ' The guard means the file dependencies are computed only on the
            ' first construction. Later requests reuse the shared values.
            If Not __initialized Then
                ' An upper bound of 1 gives a two-element array, one slot for each dependency path
                ' below.
                Dim dependencies(1) As String
                dependencies(0) = "~/SelectProject.aspx"
                dependencies(1) = "~/SelectProject.aspx.cs"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As System.Web.UI.HtmlControls.HtmlMeta
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlMeta()
            ' The attribute is written through IAttributeAccessor, so it is emitted exactly as
            ' given. "IE=Edge" asks Internet Explorer to render in its newest document mode.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
            ctrl.Content = "IE=Edge"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As System.Web.UI.HtmlControls.HtmlTitle
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlTitle()
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As System.Web.UI.HtmlControls.HtmlLink
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlLink()
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("rel", "shortcut icon")
            ' Convert.ToString with the current culture turns the resource object into a string.
            ' If the lookup returns Nothing, the result is an empty string, not an exception.
            ctrl.Href = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As System.Web.UI.HtmlControls.HtmlHead
            ' Children are added through IParserAccessor in the order meta, title, link, script,
            ' which is their order in the rendered head.
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlHead("head")
            Dim metaControl As System.Web.UI.HtmlControls.HtmlMeta = __BuildControl__control3()
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(metaControl)
            Dim titleControl As System.Web.UI.HtmlControls.HtmlTitle = __BuildControl__control4()
            parser.AddParsedSubObject(titleControl)
            Dim linkControl As System.Web.UI.HtmlControls.HtmlLink = __BuildControl__control5()
            parser.AddParsedSubObject(linkControl)
            ' The script reference sits in the head, so it loads before the inline script at the
            ' top of the body that calls checkUnloadTime.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"" src=""GlobalScripts.js""></script>" & vbCrLf))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As System.Web.UI.WebControls.Image
            Dim ctrl As New System.Web.UI.WebControls.Image()
            ' Applies the skin of the page theme. That theme is set in __BuildControlTree before
            ' any builder runs, so moving the Theme assignment after the builders would leave
            ' controls unskinned.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ImageUrl = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "StationLogoImagePath"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControloperatorLabel() As System.Web.UI.WebControls.Label
            Dim ctrl As New System.Web.UI.WebControls.Label()
            ' The field is assigned before the control is configured, so the base class and this
            ' builder share one instance.
            Me.operatorLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "operatorLabel"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllogOffButton() As System.Web.UI.WebControls.LinkButton
            Dim ctrl As New System.Web.UI.WebControls.LinkButton()
            Me.logOffButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "logOffButton"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("LogOffKey.Text"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            ' Clicking posts back and runs logOffButton_Clicked from the base class.
            AddHandler ctrl.Click, AddressOf Me.logOffButton_Clicked
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlheaderDiv() As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.headerDiv = ctrl
            ' Relative positioning makes this div the reference box for any absolutely positioned
            ' content inside it.
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "position: relative;")
            ctrl.ID = "headerDiv"
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
            Dim logoImage As System.Web.UI.WebControls.Image = __BuildControl__control6()
            parser.AddParsedSubObject(logoImage)
            ' Opens the info div, its table and the first cell. The matching closing tags are in
            ' the literals added after the operator label and after the log-off button, so these
            ' three literals must be edited together.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<div class=""selectProject_InfoDivClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<table>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr><td class=""selectProject_InfoCellClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim operatorControl As System.Web.UI.WebControls.Label = __BuildControloperatorLabel()
            parser.AddParsedSubObject(operatorControl)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr><td class=""selectProject_InfoCellClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim logOffControl As System.Web.UI.WebControls.LinkButton = __BuildControllogOffButton()
            parser.AddParsedSubObject(logOffControl)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlheaderUnderline() As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.headerUnderline = ctrl
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "global_HorLineDivClass")
            ctrl.ID = "headerUnderline"
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<hr />" & vbCrLf & vbTab & vbTab))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As System.Web.UI.WebControls.Label
            Dim ctrl As New System.Web.UI.WebControls.Label()
            ctrl.ApplyStyleSheetSkin(Me)
            ' The language prompt uses a CSS class and global resources only, with no ID, so the
            ' base class cannot reach it by field.
            ctrl.CssClass = "global_LanguagePromptClass"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "LanguagePrompt"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As System.Web.UI.WebControls.ListItem
            Dim item As New System.Web.UI.WebControls.ListItem()
            ' The item Value is a culture name sent back on postback. The display Text comes from
            ' global resources in the current UI culture, so the list labels change with the
            ' chosen language.
            item.Value = "en"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "EnglishLanguage"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As System.Web.UI.WebControls.ListItem
            Dim item As New System.Web.UI.WebControls.ListItem()
            item.Value = "ru"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "RussianLanguage"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As System.Web.UI.WebControls.ListItem
            Dim item As New System.Web.UI.WebControls.ListItem()
            item.Value = "de"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "GermanLanguage"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As System.Web.UI.WebControls.ListItem
            Dim item As New System.Web.UI.WebControls.ListItem()
            item.Value = "fr"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "FrenchLanguage"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As System.Web.UI.WebControls.ListItem
            Dim item As New System.Web.UI.WebControls.ListItem()
            item.Value = "es"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "SpanishLanguage"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As System.Web.UI.WebControls.ListItem
            Dim item As New System.Web.UI.WebControls.ListItem()
            item.Value = "it"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "ItalianLanguage"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As System.Web.UI.WebControls.ListItem
            Dim item As New System.Web.UI.WebControls.ListItem()
            item.Value = "pl"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "PolishLanguage"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As System.Web.UI.WebControls.ListItem
            Dim item As New System.Web.UI.WebControls.ListItem()
            item.Value = "cs"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "CzechLanguage"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As System.Web.UI.WebControls.ListItem
            Dim item As New System.Web.UI.WebControls.ListItem()
            item.Value = "hu"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "HungarianLanguage"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As System.Web.UI.WebControls.ListItem
            Dim item As New System.Web.UI.WebControls.ListItem()
            ' One of two entries whose value carries a region or script qualifier, unlike the
            ' plain two-letter codes in the other items.
            item.Value = "pt-BR"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "PortugueseBrazilianLanguage"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As System.Web.UI.WebControls.ListItem
            Dim item As New System.Web.UI.WebControls.ListItem()
            item.Value = "sr"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "SerbianLanguage"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As System.Web.UI.WebControls.ListItem
            Dim item As New System.Web.UI.WebControls.ListItem()
            item.Value = "ko"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "KoreanLanguage"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As System.Web.UI.WebControls.ListItem
            Dim item As New System.Web.UI.WebControls.ListItem()
            ' Script-qualified culture name, alongside pt-BR as the other multi-part value in the
            ' list.
            item.Value = "zh-Hans"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "ChineseLanguage"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            Return item
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControl__control8(ByVal __ctrl As System.Web.UI.WebControls.ListItemCollection)
            Dim englishItem As System.Web.UI.WebControls.ListItem = __BuildControl__control9()
            __ctrl.Add(englishItem)
            Dim russianItem As System.Web.UI.WebControls.ListItem = __BuildControl__control10()
            __ctrl.Add(russianItem)
            Dim germanItem As System.Web.UI.WebControls.ListItem = __BuildControl__control11()
            __ctrl.Add(germanItem)
            Dim frenchItem As System.Web.UI.WebControls.ListItem = __BuildControl__control12()
            __ctrl.Add(frenchItem)
            Dim spanishItem As System.Web.UI.WebControls.ListItem = __BuildControl__control13()
            __ctrl.Add(spanishItem)
            Dim italianItem As System.Web.UI.WebControls.ListItem = __BuildControl__control14()
            __ctrl.Add(italianItem)
            Dim polishItem As System.Web.UI.WebControls.ListItem = __BuildControl__control15()
            __ctrl.Add(polishItem)
            Dim czechItem As System.Web.UI.WebControls.ListItem = __BuildControl__control16()
            __ctrl.Add(czechItem)
            Dim hungarianItem As System.Web.UI.WebControls.ListItem = __BuildControl__control17()
            __ctrl.Add(hungarianItem)
            Dim portugueseItem As System.Web.UI.WebControls.ListItem = __BuildControl__control18()
            __ctrl.Add(portugueseItem)
            Dim serbianItem As System.Web.UI.WebControls.ListItem = __BuildControl__control19()
            __ctrl.Add(serbianItem)
            Dim koreanItem As System.Web.UI.WebControls.ListItem = __BuildControl__control20()
            __ctrl.Add(koreanItem)
            Dim chineseItem As System.Web.UI.WebControls.ListItem = __BuildControl__control21()
            __ctrl.Add(chineseItem)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControllanguageCombo() As System.Web.UI.WebControls.DropDownList
            Dim ctrl As New System.Web.UI.WebControls.DropDownList()
            Me.languageCombo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "languageCombo"
            ' AutoPostBack makes a change in the list post the form at once, so
            ' SelectedIndexChanged fires on that request and not on a later one.
            ctrl.AutoPostBack = True
            ' The items are filled in before the handler is attached, and both happen at
            ' construction, before any posted data is loaded.
            __BuildControl__control8(ctrl.Items)
            AddHandler ctrl.SelectedIndexChanged, AddressOf Me.languageCombo_IndexChanged
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control22() As System.Web.UI.WebControls.Literal
            Dim ctrl As New System.Web.UI.WebControls.Literal()
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("PromptLabel.Text"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlErrorMessageLiteral() As System.Web.UI.WebControls.Literal
            Dim ctrl As New System.Web.UI.WebControls.Literal()
            Me.ErrorMessageLiteral = ctrl
            ctrl.ID = "ErrorMessageLiteral"
            ' Starts out holding the no-projects prompt text from local resources.
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("NoProjectsPrompt"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control23() As System.Web.UI.WebControls.Literal
            Dim ctrl As New System.Web.UI.WebControls.Literal()
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("ProjectPromptLabel.Text"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlProjectComboBox() As System.Web.UI.WebControls.DropDownList
            Dim ctrl As New System.Web.UI.WebControls.DropDownList()
            Me.ProjectComboBox = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ProjectComboBox"
            ctrl.CssClass = "selectProject_ListClass"
            ' A project change posts back immediately and runs ProjectChanged.
            ctrl.AutoPostBack = True
            AddHandler ctrl.SelectedIndexChanged, AddressOf Me.ProjectChanged
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control24() As System.Web.UI.WebControls.Literal
            Dim ctrl As New System.Web.UI.WebControls.Literal()
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("RolePromptLabel.Text"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRoleComboBox() As System.Web.UI.WebControls.DropDownList
            Dim ctrl As New System.Web.UI.WebControls.DropDownList()
            Me.RoleComboBox = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RoleComboBox"
            ctrl.CssClass = "selectProject_ListClass"
            ' A role change posts back immediately and runs RoleChanged.
            ctrl.AutoPostBack = True
            AddHandler ctrl.SelectedIndexChanged, AddressOf Me.RoleChanged
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBatchTypeLabel() As System.Web.UI.WebControls.Literal
            Dim ctrl As New System.Web.UI.WebControls.Literal()
            ' Assigned to a field, unlike the other prompt literals, so the base class can change
            ' this prompt's text at run time.
            Me.BatchTypeLabel = ctrl
            ctrl.ID = "BatchTypeLabel"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("BatchTypePromptLabel.Text"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBatchTypeComboBox() As System.Web.UI.WebControls.DropDownList
            Dim ctrl As New System.Web.UI.WebControls.DropDownList()
            Me.BatchTypeComboBox = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BatchTypeComboBox"
            ctrl.CssClass = "selectProject_ListClass"
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlSelectButton() As System.Web.UI.WebControls.Button
            Dim ctrl As New System.Web.UI.WebControls.Button()
            Me.SelectButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "SelectButton"
            ctrl.CssClass = "selectProject_ButtonClass"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("SelectButton"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            ' Runs SelectButtonClicked from the base class. Every list's current selection is
            ' posted with the click.
            AddHandler ctrl.Click, AddressOf Me.SelectButtonClicked
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRefreshButton() As System.Web.UI.WebControls.Button
            Dim ctrl As New System.Web.UI.WebControls.Button()
            Me.RefreshButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RefreshButton"
            ctrl.CssClass = "selectProject_ButtonClass"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("RefreshButton"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            ' Runs RefreshButtonClicked from the base class on postback.
            AddHandler ctrl.Click, AddressOf Me.RefreshButtonClicked
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control25() As System.Web.UI.WebControls.HyperLink
            Dim ctrl As New System.Web.UI.WebControls.HyperLink()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "selectProject_LinkClass"
            ' "_blank" opens the help link in a new browser window or tab.
            ctrl.Target = "_blank"
            ' Both the link URL and its text come from local resources, so each language can point
            ' to a different help page.
            ctrl.NavigateUrl = Convert.ToString(Me.GetLocalResourceObject("HelpLinkKey.NavigateUrl"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("HelpLinkKey.Text"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlfooterDiv() As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            Me.footerDiv = ctrl
            CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("class", "selectProject_LinkDivClass")
            ctrl.ID = "footerDiv"
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            ' Whitespace literals on both sides of the help link only keep the rendered markup
            ' indented.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
            Dim helpLink As System.Web.UI.WebControls.HyperLink = __BuildControl__control25()
            parser.AddParsedSubObject(helpLink)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlmainForm() As System.Web.UI.HtmlControls.HtmlForm
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlForm()
            Me.mainForm = ctrl
            ctrl.ID = "mainForm"
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            ' Opens the mainDiv and global_MainDivClass divs. Their closing tags are in the last
            ' literal added to this form, so these two literals must change together.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    <div id=""mainDiv"">" & vbCrLf & vbTab & "<div class=""global_MainDivClass"">" & vbCrLf & vbTab & vbTab))
            Dim headerControl As System.Web.UI.HtmlControls.HtmlGenericControl = __BuildControlheaderDiv()
            parser.AddParsedSubObject(headerControl)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab))
            Dim underlineControl As System.Web.UI.HtmlControls.HtmlGenericControl = __BuildControlheaderUnderline()
            parser.AddParsedSubObject(underlineControl)
            ' Opens the language div. The literal after the language list closes it and opens
            ' outerDiv and the prompt div.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & "<div class=""global_LanguageDivClass"" id=""languageDivDiv"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim languagePrompt As System.Web.UI.WebControls.Label = __BuildControl__control7()
            parser.AddParsedSubObject(languagePrompt)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
            Dim languageList As System.Web.UI.WebControls.DropDownList = __BuildControllanguageCombo()
            parser.AddParsedSubObject(languageList)
            ' Closes the language div and opens outerDiv. outerDiv stays open across the prompts,
            ' lists and button table until the literal after the refresh button.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & "<div id=""outerDiv"" class=""selectProject_OuterDivClass"" >" & vbCrLf & vbTab & vbTab & vbTab & "<div class=""selectProject_PromptDivClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
            Dim promptLiteral As System.Web.UI.WebControls.Literal = __BuildControl__control22()
            parser.AddParsedSubObject(promptLiteral)
            ' Closes the prompt div and opens the div that wraps ErrorMessageLiteral.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & "<div class=""select_ErrorMessageLiteralClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
            Dim errorLiteral As System.Web.UI.WebControls.Literal = __BuildControlErrorMessageLiteral()
            parser.AddParsedSubObject(errorLiteral)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & "<div class=""selectProject_ProjectPromptDivClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
            Dim projectPrompt As System.Web.UI.WebControls.Literal = __BuildControl__control23()
            parser.AddParsedSubObject(projectPrompt)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab))
            Dim projectList As System.Web.UI.WebControls.DropDownList = __BuildControlProjectComboBox()
            parser.AddParsedSubObject(projectList)
            ' The role prompt wrapper reuses selectProject_RolePromptDivClass, which the batch
            ' type prompt below also uses.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<div class=""selectProject_RolePromptDivClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
            Dim rolePrompt As System.Web.UI.WebControls.Literal = __BuildControl__control24()
            parser.AddParsedSubObject(rolePrompt)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab))
            Dim roleList As System.Web.UI.WebControls.DropDownList = __BuildControlRoleComboBox()
            parser.AddParsedSubObject(roleList)
            ' The batch type prompt shares the role prompt's CSS class, so both prompts render
            ' with the same style.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & "    <div class=""selectProject_RolePromptDivClass"">" & vbCrLf & vbTab & vbTab & vbTab & "    "))
            Dim batchTypePrompt As System.Web.UI.WebControls.Literal = __BuildControlBatchTypeLabel()
            parser.AddParsedSubObject(batchTypePrompt)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & "    </div>" & vbCrLf & vbTab & vbTab & "    "))
            Dim batchTypeList As System.Web.UI.WebControls.DropDownList = __BuildControlBatchTypeComboBox()
            parser.AddParsedSubObject(batchTypeList)
            ' Opens the table that lays out the select and refresh buttons in one row, with a
            ' spacer cell between them.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<table class=""selectProject_ButtonTableClass"" cellpadding=""0"" cellspacing=""0"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim selectControl As System.Web.UI.WebControls.Button = __BuildControlSelectButton()
            parser.AddParsedSubObject(selectControl)
            ' Ends the select button cell, adds a non-breaking-space spacer cell, and opens a
            ' one-pixel-wide cell for the refresh button.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<td width=""1"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim refreshControl As System.Web.UI.WebControls.Button = __BuildControlRefreshButton()
            parser.AddParsedSubObject(refreshControl)
            ' Closes the button table and outerDiv. The footer that follows is therefore outside
            ' outerDiv but still inside the main divs.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab & "</div>" & vbTab & vbTab & vbCrLf & vbTab & vbTab))
            Dim footerControl As System.Web.UI.HtmlControls.HtmlGenericControl = __BuildControlfooterDiv()
            parser.AddParsedSubObject(footerControl)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & "</div>" & vbCrLf & "    </div>" & vbCrLf))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlmainBody() As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim ctrl As New System.Web.UI.HtmlControls.HtmlGenericControl("body")
            Me.mainBody = ctrl
            ctrl.ID = "mainBody"
            Dim parser As System.Web.UI.IParserAccessor = ctrl
            ' The inline script comes before the form, so checkUnloadTime runs while the body is
            ' being parsed, before the form markup is read.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"">" & vbCrLf & vbTab & "    checkUnloadTime();" & vbCrLf & vbTab & "</script>" & vbCrLf))
            Dim formControl As System.Web.UI.HtmlControls.HtmlForm = __BuildControlmainForm()
            parser.AddParsedSubObject(formControl)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
            Return ctrl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As selectproject_aspx)
            ' "auto" takes culture and UI culture from the browser's language preferences. Both
            ' must be set before InitializeCulture, because every resource lookup in the builders
            ' below reads the culture that call establishes.
            __ctrl.Culture = "auto"
            __ctrl.UICulture = "auto"
            ' The theme must be set before any builder calls ApplyStyleSheetSkin.
            __ctrl.Theme = "DefaultTheme"
            Me.InitializeCulture()
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' The doctype and opening html tag are plain literal text, not controls, so they
            ' render exactly as written.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            Dim headControl As System.Web.UI.HtmlControls.HtmlHead = __BuildControl__control2()
            parser.AddParsedSubObject(headControl)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
            Dim bodyControl As System.Web.UI.HtmlControls.HtmlGenericControl = __BuildControlmainBody()
            parser.AddParsedSubObject(bodyControl)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</html>"))
            ' The page title is read from local resources after the whole tree exists, in the
            ' culture set at the start of this method.
            __ctrl.Title = Convert.ToString(Me.GetLocalResourceObject("SelectProjectPageKey.Title"), CType(System.Globalization.CultureInfo.CurrentCulture, IFormatProvider))
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base initialization runs first, then the control tree is built, then the shared
            ' dependencies are registered. Skipping the tree build would leave every field
            ' assigned by the builders as Nothing.
            MyBase.FrameworkInitialize()
            __BuildControlTree(Me)
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation, so form, query string and cookie values are checked
            ' when later code reads them.
            Me.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns a constant for this page type. The page framework uses this value when it
            ' validates view state, so changing it makes view state from pages rendered before the
            ' change fail validation.
            Return 1975552386
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Delegates the whole request to the base page, which runs FrameworkInitialize and the
            ' page life cycle.
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace

''' <summary>
''' The values are fixed explicitly at 0 and 1 with an Integer base, so code that stores or sends
''' these numbers keeps the same meaning if members are reordered.
''' </summary>
Public Enum ServerActionType As Integer
    LoadUserSettings = 0
    SaveUserSettings = 1
End Enum
