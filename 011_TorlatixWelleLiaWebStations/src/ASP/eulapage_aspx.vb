' Builds the whole EULA page in code: a head, a header row with logo, role title, operator name
' and switch-user link, a language drop-down, a read-only EULA text box, accept and decline
' buttons, an error label and a help link. FrameworkInitialize calls __BuildControlTree, which
' calls __BuildControlHead1 and __BuildControlmainBody, and these call the smaller builders and
' add their results in render order between blocks of literal markup. Builders that store their
' control in a page member let the inherited EULAPage handlers read and change it. The file
' dependency list is computed once per application domain and kept in shared fields.
Imports Torlatix.WelleLia.WebStations
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
    ''' <summary>
    ''' Request handler for ~/EULAPage.aspx. It adds the control tree to the inherited EULAPage,
    ''' whose members it fills and whose handlers it wires to control events.
    ''' </summary>
    Public Class eulapage_aspx
        Inherits EULAPage
        Implements System.Web.IHttpHandler

        ''' <summary>
        ''' Shared by every instance. Only the first page object reads the file dependencies, and later requests reuse them.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped dependency list from GetWrappedFileDependencies, computed once and passed to
        ''' AddWrappedFileDependencies on every request in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' Set before any builder runs, because GetLocalResourceObject finds the page's local
            ' resources by this virtual path.
            Me.AppRelativeVirtualPath = "~/EULAPage.aspx"
            If Not __initialized Then
                ' VB arrays take an upper bound, so New String(1) has two slots: index 0 for the
                ' markup file and index 1 for the code file.
                Dim dependencies As String() = New String(1) {}
                dependencies(0) = "~/EULAPage.aspx"
                dependencies(1) = "~/EULAPage.aspx.cs"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlCompatibilityMeta() As HtmlMeta
            Dim ctrl As New HtmlMeta()
            ' HtmlMeta is given the http-equiv attribute through IAttributeAccessor, so it renders
            ' as a raw attribute. X-UA-Compatible with IE=Edge asks Internet Explorer to use its
            ' newest document mode.
            CType(ctrl, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
            ctrl.Content = "IE=Edge"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlTitle() As HtmlTitle
            ' Left empty here. The page.Title assignment at the end of __BuildControlTree supplies
            ' the text this element renders.
            Dim ctrl As New HtmlTitle()
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlIconLink() As HtmlLink
            Dim ctrl As New HtmlLink()
            CType(ctrl, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
            ' Convert.ToString turns a missing resource (Nothing) into an empty string, so an
            ' absent TabIconPath key gives an empty Href rather than an exception. The same holds
            ' for every resource lookup in this class.
            ctrl.Href = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlHead1() As HtmlHead
            Dim ctrl As New HtmlHead("head")
            Head1 = ctrl
            ctrl.ID = "Head1"
            ' The order of AddParsedSubObject calls is the order the head renders: compatibility
            ' meta, then title, then icon link, then the script tag.
            Dim meta As HtmlMeta = __BuildControlCompatibilityMeta()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(meta)
            Dim titleControl As HtmlTitle = __BuildControlTitle()
            parser.AddParsedSubObject(titleControl)
            Dim iconLink As HtmlLink = __BuildControlIconLink()
            parser.AddParsedSubObject(iconLink)
            ' GlobalScripts.js is added as plain markup, not as a server control, so nothing on
            ' the server can change or remove it.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"" src=""GlobalScripts.js""></script>" & vbCrLf & vbCrLf))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlImage1() As System.Web.UI.WebControls.Image
            Dim ctrl As New System.Web.UI.WebControls.Image()
            Image1 = ctrl
            ' The style-sheet skin is applied before any property is set, so the ID, CSS class and
            ' image URL set below override skin values rather than being overwritten by them.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Image1"
            ctrl.ImageUrl = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "StationLogoImagePath"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRoleTitle() As Label
            Dim ctrl As New Label()
            RoleTitle = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "project_RoleTitleClass"
            ctrl.ID = "RoleTitle"
            ' Text comes from the page's local resources under OperatorNameLabelKey.Text, read in
            ' the culture chosen in __BuildControlTree.
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("OperatorNameLabelKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControloperatorNameLabel() As Label
            Dim ctrl As New Label()
            ' Stored in the operatorNameLabel member with no text, so the label renders empty
            ' unless the page sets its text.
            operatorNameLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "operatorNameLabel"
            ctrl.CssClass = "project_OperatorNameClass"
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
            ' Clicks post back and reach switchUserButton_Click on the inherited page.
            AddHandler ctrl.Click, AddressOf Me.switchUserButton_Click
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlLanguagePrompt() As Label
            Dim ctrl As New Label()
            ' No ID is set and no member holds this label, so the page cannot reach it. Only its
            ' resource text and CSS class decide what shows.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "global_LanguagePromptClass"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "LanguagePrompt"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlEnglishItem() As ListItem
            Dim ctrl As New ListItem()
            ' Value is a culture name that LanguageChanged passes to SetLanguage. Text is the
            ' language's display name in the current UI culture.
            ctrl.Value = "en-US"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "EnglishLanguage"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlEnglishUKItem() As ListItem
            Dim ctrl As New ListItem()
            ctrl.Value = "en-GB"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "EnglishLanguageUK"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRussianItem() As ListItem
            Dim ctrl As New ListItem()
            ctrl.Value = "ru"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "RussianLanguage"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlGermanItem() As ListItem
            Dim ctrl As New ListItem()
            ctrl.Value = "de"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "GermanLanguage"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlFrenchItem() As ListItem
            Dim ctrl As New ListItem()
            ctrl.Value = "fr"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "FrenchLanguage"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlSpanishItem() As ListItem
            Dim ctrl As New ListItem()
            ctrl.Value = "es"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "SpanishLanguage"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlItalianItem() As ListItem
            Dim ctrl As New ListItem()
            ctrl.Value = "it"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "ItalianLanguage"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlPolishItem() As ListItem
            Dim ctrl As New ListItem()
            ctrl.Value = "pl"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "PolishLanguage"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCzechItem() As ListItem
            Dim ctrl As New ListItem()
            ctrl.Value = "cs"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "CzechLanguage"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlHungarianItem() As ListItem
            Dim ctrl As New ListItem()
            ctrl.Value = "hu"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "HungarianLanguage"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlPortugueseBrazilianItem() As ListItem
            Dim ctrl As New ListItem()
            ctrl.Value = "pt-BR"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "PortugueseBrazilianLanguage"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlSerbianItem() As ListItem
            Dim ctrl As New ListItem()
            ctrl.Value = "sr"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "SerbianLanguage"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlArabicItem() As ListItem
            Dim ctrl As New ListItem()
            ctrl.Value = "ar"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "ArabicLanguage"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlKoreanItem() As ListItem
            Dim ctrl As New ListItem()
            ctrl.Value = "ko"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "KoreanLanguage"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlChineseItem() As ListItem
            Dim ctrl As New ListItem()
            ctrl.Value = "zh-Hans"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "ChineseLanguage"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlLanguageItems(ByVal items As ListItemCollection)
            ' The order of the Add calls is the drop-down order. With fifteen items and none
            ' marked selected, the list shows the first item, en-US, until something else selects
            ' one.
            Dim englishItem As ListItem = __BuildControlEnglishItem()
            items.Add(englishItem)
            Dim englishUKItem As ListItem = __BuildControlEnglishUKItem()
            items.Add(englishUKItem)
            Dim russianItem As ListItem = __BuildControlRussianItem()
            items.Add(russianItem)
            Dim germanItem As ListItem = __BuildControlGermanItem()
            items.Add(germanItem)
            Dim frenchItem As ListItem = __BuildControlFrenchItem()
            items.Add(frenchItem)
            Dim spanishItem As ListItem = __BuildControlSpanishItem()
            items.Add(spanishItem)
            Dim italianItem As ListItem = __BuildControlItalianItem()
            items.Add(italianItem)
            Dim polishItem As ListItem = __BuildControlPolishItem()
            items.Add(polishItem)
            Dim czechItem As ListItem = __BuildControlCzechItem()
            items.Add(czechItem)
            Dim hungarianItem As ListItem = __BuildControlHungarianItem()
            items.Add(hungarianItem)
            Dim portugueseBrazilianItem As ListItem = __BuildControlPortugueseBrazilianItem()
            items.Add(portugueseBrazilianItem)
            Dim serbianItem As ListItem = __BuildControlSerbianItem()
            items.Add(serbianItem)
            Dim arabicItem As ListItem = __BuildControlArabicItem()
            items.Add(arabicItem)
            Dim koreanItem As ListItem = __BuildControlKoreanItem()
            items.Add(koreanItem)
            Dim chineseItem As ListItem = __BuildControlChineseItem()
            items.Add(chineseItem)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControllanguageCombo() As DropDownList
            Dim ctrl As New DropDownList()
            languageCombo = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "languageCombo"
            ' AutoPostBack makes the browser post the form as soon as the selection changes. That
            ' raises SelectedIndexChanged, handled by LanguageChanged.
            ctrl.AutoPostBack = True
            __BuildControlLanguageItems(ctrl.Items)
            AddHandler ctrl.SelectedIndexChanged, AddressOf Me.LanguageChanged
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltitleLiteral() As Label
            Dim ctrl As New Label()
            titleLiteral = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "titleLiteral"
            ' The inline style goes on as a raw attribute, so it is written out as is next to any
            ' skin styling.
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: 18px;color:Gray;margin-bottom:5px")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControleulaText() As TextBox
            Dim ctrl As New TextBox()
            eulaText = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ' Width is 100% of the containing div and height is a fixed 200 pixels. Longer EULA
            ' text scrolls because of the overflow:auto style set below.
            ctrl.Width = New Unit(100.0, UnitType.Percentage)
            ctrl.Height = New Unit(200.0, UnitType.Pixel)
            ctrl.ID = "eulaText"
            ' Multi-line and read-only, so the EULA renders as a textarea the user can scroll but
            ' not edit.
            ctrl.TextMode = TextBoxMode.MultiLine
            ctrl.ReadOnly = True
            ctrl.Wrap = True
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "overflow:auto;padding:5px")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlOkButton() As Button
            Dim ctrl As New Button()
            ctrl.ApplyStyleSheetSkin(Me)
            ' No ID or member is set for the accept button, so the framework gives it an automatic
            ' ID. Its Command event goes to okButton_Command.
            ctrl.Text = "Accept the EULA"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: 12px;padding:7px;margin-left:1px;margin-right:5px;font-weight:bolder")
            AddHandler ctrl.Command, AddressOf Me.okButton_Command
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCancelButton() As Button
            Dim ctrl As New Button()
            CancelButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CancelButton"
            ctrl.Text = "Decline the EULA"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: 12px;padding:7px")
            ' Command goes to cancelButton_Command, which clears the authentication state.
            AddHandler ctrl.Command, AddressOf Me.cancelButton_Command
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlErrorLabel() As Label
            Dim ctrl As New Label()
            ' okButton_Command writes its failure messages here, and they show on the page
            ' rendered after the postback.
            ErrorLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ErrorLabel"
            ctrl.CssClass = "login_BriefErrorClass"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlHelpLink() As HyperLink
            Dim ctrl As New HyperLink()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "login_LinkClass"
            ' Target _blank opens the help page in a new window. Its URL and text come from local
            ' resources.
            ctrl.Target = "_blank"
            ctrl.NavigateUrl = Convert.ToString(Me.GetLocalResourceObject("HelpLinkKey.NavigateUrl"), CultureInfo.CurrentCulture)
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("HelpLinkKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlmainForm() As HtmlForm
            Dim ctrl As New HtmlForm()
            mainForm = ctrl
            ctrl.ID = "mainForm"
            Dim parser As IParserAccessor = ctrl
            ' Literal markup opens the outer div, the layout table and the logo cell. Every
            ' control built below is added between such literals, so markup and controls must stay
            ' in this exact order for the tags to nest correctly.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<div class=""selectProject_OuterDivClass"">" & vbCrLf & StrDup(2, vbTab) & "<table width=""100%"">" & vbCrLf & StrDup(3, vbTab) & "<tr><td class=""selectProject_LogoClass"">" & vbCrLf & StrDup(4, vbTab)))
            Dim logoImage As System.Web.UI.WebControls.Image = __BuildControlImage1()
            parser.AddParsedSubObject(logoImage)
            ' PageLiterals.EulaHeaderStart supplies the markup between the logo and the role
            ' title.
            parser.AddParsedSubObject(New LiteralControl(PageLiterals.EulaHeaderStart))
            Dim roleTitleControl As Label = __BuildControlRoleTitle()
            parser.AddParsedSubObject(roleTitleControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab) & "</td>" & vbCrLf & StrDup(6, vbTab) & "<td align=""right"" width=""1px"">" & vbCrLf & StrDup(7, vbTab)))
            Dim operatorNameControl As Label = __BuildControloperatorNameLabel()
            parser.AddParsedSubObject(operatorNameControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab) & "</td>" & vbCrLf & StrDup(6, vbTab) & "<td align=""right"" width=""1px"">" & vbCrLf & StrDup(7, vbTab)))
            Dim switchUserControl As LinkButton = __BuildControlswitchUserButton()
            parser.AddParsedSubObject(switchUserControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab) & "</td>" & vbCrLf & StrDup(5, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "</table>" & vbCrLf & StrDup(3, vbTab) & "</td></tr>" & StrDup(3, vbTab) & vbCrLf & StrDup(3, vbTab) & "<tr><td>" & vbCrLf & StrDup(4, vbTab) & "<div class=""global_LanguageDiv2Class"">" & vbCrLf & StrDup(5, vbTab)))
            Dim languagePrompt As Label = __BuildControlLanguagePrompt()
            parser.AddParsedSubObject(languagePrompt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(5, vbTab)))
            Dim languageList As DropDownList = __BuildControllanguageCombo()
            parser.AddParsedSubObject(languageList)
            ' Closes the language row and opens the Block div with fixed 100-pixel side margins,
            ' which holds the title, EULA text, buttons and error label.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(4, vbTab) & "</div>" & vbCrLf & StrDup(3, vbTab) & "</td></tr>" & vbCrLf & StrDup(3, vbTab) & "<tr><td align=""left"">" & vbCrLf & StrDup(4, vbTab) & "<div id=""Block"" style=""margin-left:100px;margin-right:100px;margin-top:40px;margin-bottom:40px"" >" & vbCrLf & StrDup(6, vbTab)))
            Dim titleControl As Label = __BuildControltitleLiteral()
            parser.AddParsedSubObject(titleControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab) & "<br />" & vbCrLf & StrDup(6, vbTab) & "<div style=""margin-left:2px;margin-top:5px"">" & vbCrLf & StrDup(7, vbTab)))
            Dim eulaTextControl As TextBox = __BuildControleulaText()
            parser.AddParsedSubObject(eulaTextControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab) & "</div>" & vbCrLf & StrDup(6, vbTab) & "<br />" & vbCrLf & vbCrLf & StrDup(6, vbTab)))
            Dim okButtonControl As Button = __BuildControlOkButton()
            parser.AddParsedSubObject(okButtonControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab)))
            Dim cancelButtonControl As Button = __BuildControlCancelButton()
            parser.AddParsedSubObject(cancelButtonControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab) & "<br />" & vbCrLf & StrDup(6, vbTab)))
            Dim errorLabelControl As Label = __BuildControlErrorLabel()
            parser.AddParsedSubObject(errorLabelControl)
            ' Closes the Block div and its row, then opens a centered nested table for the help
            ' link.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(4, vbTab) & "</div>" & vbCrLf & StrDup(3, vbTab) & "</td></tr>" & vbCrLf & StrDup(3, vbTab) & "<tr><td align=""center"">" & vbCrLf & StrDup(4, vbTab) & "<table>" & vbCrLf & StrDup(5, vbTab) & "<tr><td align=""center"">" & vbCrLf & StrDup(6, vbTab) & "<div class=""login_LinkDivClass"" align=""center"">" & vbCrLf & StrDup(7, vbTab)))
            Dim helpLink As HyperLink = __BuildControlHelpLink()
            parser.AddParsedSubObject(helpLink)
            ' Closes every tag still open from the first literal of this method, down to the outer
            ' div.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab) & "</div>" & vbCrLf & StrDup(5, vbTab) & "</td></tr>" & vbCrLf & StrDup(4, vbTab) & "</table>" & vbCrLf & vbCrLf & StrDup(3, vbTab) & "</td></tr>" & vbCrLf & StrDup(2, vbTab) & "</table>" & vbCrLf & vbTab & "</div>" & vbCrLf))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlmainBody() As HtmlGenericControl
            ' The body is a server-side HtmlGenericControl rather than plain markup, so it has an
            ' ID and the page can reach it through mainBody.
            Dim ctrl As New HtmlGenericControl("body")
            mainBody = ctrl
            ctrl.ID = "mainBody"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim form As HtmlForm = __BuildControlmainForm()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal page As eulapage_aspx)
            ' Culture and UICulture "auto" take the culture from the browser's language
            ' preferences. These settings and InitializeCulture come before any builder runs, so
            ' every resource lookup below uses the request's culture.
            page.Culture = "auto"
            page.UICulture = "auto"
            page.Theme = "DefaultTheme"
            page.MaintainScrollPositionOnPostBack = True
            InitializeCulture()
            Dim parser As IParserAccessor = page
            ' The doctype and the opening html tag are literal text. Only head and body below are
            ' server controls.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            Dim head As HtmlHead = __BuildControlHead1()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim body As HtmlGenericControl = __BuildControlmainBody()
            parser.AddParsedSubObject(body)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</html>"))
            ' Set after the head, with its empty HtmlTitle, is already in the tree. The page title
            ' is read from local resource EULAPageKey.Title.
            page.Title = Convert.ToString(Me.GetLocalResourceObject("EULAPageKey.Title"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base initialization runs first, then the tree is built. File dependencies are
            ' registered after that, and request validation is switched on last, before any event
            ' handler reads posted values.
            MyBase.FrameworkInitialize()
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            ' ValidateInput marks the request collections for checking, so suspicious input raises
            ' an exception when the Form, QueryString or Cookies collections are read.
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Fixed value the page framework uses to identify this page type's control hierarchy,
            ' for example when checking that posted view state belongs to it.
            Return -806025274
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Entry point for the handler interface. It passes the request straight to the
            ' inherited page life cycle.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
