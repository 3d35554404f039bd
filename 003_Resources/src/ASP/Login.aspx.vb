' Builds the whole login page out of controls: a head with a compatibility meta tag, a title, a
' tab icon link and two scripts, then a body holding one server form with a logo header, a
' language drop-down, a login box, a password box, a log-on button, a registration link and a
' footer with two links. FrameworkInitialize starts the work by calling __BuildControlTree. Each
' builder creates its control, sets its properties and returns it, and the parent adds it through
' IParserAccessor.AddParsedSubObject, with LiteralControl chunks of fixed markup in between, so
' the order of the calls is the order of the rendered HTML. Builders for named controls also store
' the new instance in the page field of the same name, which is how the rest of the class reaches
' that control. Behaviour comes back in only through two event hookups, to LanguageChanged and
' LogOnButtonClicked on the base class.
Imports Resources
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
Partial Public Class login_aspx
    Inherits Torlatix.WelleLia.WebStations.Verification.Login
    Implements System.Web.SessionState.IRequiresSessionState, System.Web.IHttpHandler

    ''' <summary>
    ''' Shared by every instance of the page, so the block in the constructor that fills the two
    ''' fields below runs once per type instead of once per request.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Left Nothing and later passed to SetStringResourcePointer with offset 0, so this page
    ''' registers no string resource block.
    ''' </summary>
    Private Shared __stringResource As Object
    ''' <summary>
    ''' Wrapped dependency list for ~/Login.aspx, computed once in the constructor and attached to
    ''' each request's page in FrameworkInitialize.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        ' Set before anything else because GetLocalResourceObject finds the local resource file
        ' from this virtual path, and every builder below calls it.
        MyBase.AppRelativeVirtualPath = "~/Login.aspx"
        If Not __initialized Then
            __stringResource = Nothing
            ' A VB array bound of 0 gives exactly one slot, which holds the page's own path.
            Dim dependencies(0) As String
            dependencies(0) = "~/Login.aspx"
            __fileDependencies = MyBase.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As HtmlMeta
        Dim ctrl As HtmlMeta = New HtmlMeta()
        ' Sends X-UA-Compatible IE=Edge, which asks Internet Explorer to use its newest document
        ' mode instead of a compatibility mode.
        CType(ctrl, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
        ctrl.Content = "IE=Edge"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As HtmlTitle
        ' Left empty here. The page Title set at the end of __BuildControlTree is the text this
        ' element renders.
        Dim ctrl As HtmlTitle = New HtmlTitle()
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As HtmlLink
        Dim ctrl As HtmlLink = New HtmlLink()
        CType(ctrl, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
        ' Convert.ToString turns a missing resource entry (Nothing) into an empty string instead
        ' of throwing, so a missing TabIconPath produces an empty href.
        ctrl.Href = Convert.ToString(MyBase.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As HtmlHead
        Dim ctrl As HtmlHead = New HtmlHead("head")
        Dim meta As HtmlMeta = __BuildControl__control3()
        ' Children added through IParserAccessor behave like markup children, so the meta, the
        ' title, the link and the scripts render in the order they are added.
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(meta)
        Dim title As HtmlTitle = __BuildControl__control4()
        parser.AddParsedSubObject(title)
        Dim link As HtmlLink = __BuildControl__control5()
        parser.AddParsedSubObject(link)
        ' jQuery is emitted before GlobalScripts.js, so the browser runs them in that order. The
        ' inline script at the top of the body runs after both.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"" src=""Scripts/jquery-1.7.2.min.js""></script>" & vbCrLf & "    <script type=""text/javascript"" src=""GlobalScripts.js""></script>" & vbCrLf))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlImage1() As Image
        Dim ctrl As Image = New Image()
        ' The field is assigned before the properties are set, so it points at the same instance
        ' that is placed in the tree.
        Image1 = ctrl
        ' Applies any style-sheet-theme skin first, so the explicit values set on the lines below
        ' override the skin.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Image1"
        ' The alt text comes from the page's local resources, and the image path comes from the
        ' shared GlobalResources file.
        ctrl.AlternateText = Convert.ToString(MyBase.GetLocalResourceObject("StationLogoKey.AlternateText"), CultureInfo.CurrentCulture)
        ctrl.ImageUrl = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "StationLogoImagePath"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlheaderImage() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        headerImage = ctrl
        ctrl.ID = "headerImage"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "    "))
        Dim logo As Image = __BuildControlImage1()
        parser.AddParsedSubObject(logo)
        ' Static markup after the logo adds a horizontal rule. It is not a server control, so code
        ' cannot reach it.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "    <div class=""global_HorizontalLineDivClass"">" & vbCrLf & vbTab & vbTab & vbTab & "    <hr />" & vbCrLf & vbTab & vbTab & "    </div>" & vbCrLf & "        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As Label
        Dim ctrl As Label = New Label()
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.CssClass = "global_LanguagePromptClass"
        ctrl.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "PromptForLanguage"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As ListItem
        Dim item As ListItem = New ListItem()
        ' Value holds a culture name, here en-US, and Text holds the display name taken from
        ' resources in the current UI culture. When the user picks this entry, Value is what the
        ' selection reports.
        item.Value = "en-US"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "LanguageEnglish"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control9() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "en-GB"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "LanguageEnglishUK"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control10() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "ru"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "LanguageRussian"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control11() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "de"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "GermanLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control12() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "fr"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "FrenchLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control13() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "es"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "SpanishLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control14() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "it"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "ItalianLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control15() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "pl"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "PolishLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control16() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "cs"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "CzechLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control17() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "hu"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "HungarianLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control18() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "pt-BR"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "PortugueseBrazilianLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control19() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "sr"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "SerbianLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control20() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "ko"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "KoreanLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control21() As ListItem
        Dim item As ListItem = New ListItem()
        item.Value = "zh-Hans"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "ChineseLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control7(ByVal __ctrl As ListItemCollection)
        ' The order of the Add calls fixes both the list order and the indexes: en-US is index 0
        ' and zh-Hans is index 13. With no selection made, a DropDownList renders its first item
        ' as selected, so English (US) is shown.
        Dim englishItem As ListItem = __BuildControl__control8()
        __ctrl.Add(englishItem)
        Dim englishUkItem As ListItem = __BuildControl__control9()
        __ctrl.Add(englishUkItem)
        Dim russianItem As ListItem = __BuildControl__control10()
        __ctrl.Add(russianItem)
        Dim germanItem As ListItem = __BuildControl__control11()
        __ctrl.Add(germanItem)
        Dim frenchItem As ListItem = __BuildControl__control12()
        __ctrl.Add(frenchItem)
        Dim spanishItem As ListItem = __BuildControl__control13()
        __ctrl.Add(spanishItem)
        Dim italianItem As ListItem = __BuildControl__control14()
        __ctrl.Add(italianItem)
        Dim polishItem As ListItem = __BuildControl__control15()
        __ctrl.Add(polishItem)
        Dim czechItem As ListItem = __BuildControl__control16()
        __ctrl.Add(czechItem)
        Dim hungarianItem As ListItem = __BuildControl__control17()
        __ctrl.Add(hungarianItem)
        Dim portugueseItem As ListItem = __BuildControl__control18()
        __ctrl.Add(portugueseItem)
        Dim serbianItem As ListItem = __BuildControl__control19()
        __ctrl.Add(serbianItem)
        Dim koreanItem As ListItem = __BuildControl__control20()
        __ctrl.Add(koreanItem)
        Dim chineseItem As ListItem = __BuildControl__control21()
        __ctrl.Add(chineseItem)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlLanguageCombo() As DropDownList
        Dim ctrl As DropDownList = New DropDownList()
        LanguageCombo = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LanguageCombo"
        ' Changing the selection submits the form straight away, and SelectedIndexChanged is
        ' raised during that postback.
        ctrl.AutoPostBack = True
        ' Items are added before the handler is wired up, so filling the list does not raise the
        ' event.
        __BuildControl__control7(ctrl.Items)
        ' Removing the handler before adding it keeps exactly one subscription. On a freshly
        ' created control the removal does nothing.
        RemoveHandler ctrl.SelectedIndexChanged, AddressOf MyBase.LanguageChanged
        AddHandler ctrl.SelectedIndexChanged, AddressOf MyBase.LanguageChanged
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control22() As Literal
        Dim ctrl As Literal = New Literal()
        ctrl.Text = Convert.ToString(MyBase.GetLocalResourceObject("EnterTheStationKey.Text"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlErrorMessageLiteral() As Literal
        Dim ctrl As Literal = New Literal()
        ' No Text is set here, so this literal renders nothing until code sets its Text, for
        ' example after a failed log-on.
        ErrorMessageLiteral = ctrl
        ctrl.ID = "ErrorMessageLiteral"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control23() As Literal
        Dim ctrl As Literal = New Literal()
        ctrl.Text = Convert.ToString(MyBase.GetLocalResourceObject("LoginLiteralKey.Text"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLoginTextBox() As TextBox
        Dim ctrl As TextBox = New TextBox()
        LoginTextBox = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LoginTextBox"
        ctrl.CssClass = "login_LoginTextBoxClass"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control24() As Literal
        Dim ctrl As Literal = New Literal()
        ctrl.Text = Convert.ToString(MyBase.GetLocalResourceObject("PasswordLiteralKey.Text"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlPasswordTextBox() As TextBox
        Dim ctrl As TextBox = New TextBox()
        PasswordTextBox = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "PasswordTextBox"
        ' Password mode renders an input of type password, and ASP.NET does not write the typed
        ' value back into the page after a postback.
        ctrl.TextMode = TextBoxMode.Password
        ctrl.CssClass = "login_LoginTextBoxClass"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLogOnButton() As Button
        Dim ctrl As Button = New Button()
        LogOnButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "LogOnButton"
        ctrl.CssClass = "login_LogOnButtonClass"
        ctrl.Text = Convert.ToString(MyBase.GetLocalResourceObject("LogOnButtonKey.Text"), CultureInfo.CurrentCulture)
        ' The same remove-then-add pattern as the language list, so a click reaches
        ' LogOnButtonClicked once.
        RemoveHandler ctrl.Click, AddressOf MyBase.LogOnButtonClicked
        AddHandler ctrl.Click, AddressOf MyBase.LogOnButtonClicked
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlRegistrationLink() As HyperLink
        Dim ctrl As HyperLink = New HyperLink()
        RegistrationLink = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RegistrationLink"
        ' This URL is fixed text rather than a resource lookup, unlike the help and EULA links, so
        ' it does not change with the culture.
        ctrl.NavigateUrl = "www.vendor.example"
        ctrl.CssClass = "login_RegistrationClass"
        ctrl.Text = Convert.ToString(MyBase.GetLocalResourceObject("RegistrationKey.Text"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control25() As HyperLink
        Dim ctrl As HyperLink = New HyperLink()
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.CssClass = "login_LinkClass"
        ' The link opens in a new browser window. Both its URL and its text come from local
        ' resources, so each culture can point to its own help page.
        ctrl.Target = "_blank"
        ctrl.NavigateUrl = Convert.ToString(MyBase.GetLocalResourceObject("HelpLinkKey.NavigateUrl"), CultureInfo.CurrentCulture)
        ctrl.Text = Convert.ToString(MyBase.GetLocalResourceObject("HelpLinkKey.Text"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control26() As HyperLink
        Dim ctrl As HyperLink = New HyperLink()
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.CssClass = "login_LinkClass"
        ctrl.Target = "_blank"
        ctrl.Text = Convert.ToString(MyBase.GetLocalResourceObject("EulaLinkKey.Text"), CultureInfo.CurrentCulture)
        ctrl.NavigateUrl = Convert.ToString(MyBase.GetLocalResourceObject("EulaLinkKey.NavigateUrl"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlfooterDiv() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        footerDiv = ctrl
        ' Set through IAttributeAccessor, class and align render as plain HTML attributes on the
        ' div.
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "login_LinkDivClass")
        CType(ctrl, IAttributeAccessor).SetAttribute("align", "center")
        ctrl.ID = "footerDiv"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Dim helpLink As HyperLink = __BuildControl__control25()
        parser.AddParsedSubObject(helpLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Dim eulaLink As HyperLink = __BuildControl__control26()
        parser.AddParsedSubObject(eulaLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlmainForm() As HtmlForm
        ' Every control that posts back (the language list, the text boxes and the button) is
        ' placed inside this single server form, which is what lets their values and events come
        ' back on postback.
        Dim ctrl As HtmlForm = New HtmlForm()
        mainForm = ctrl
        ctrl.ID = "mainForm"
        Dim parser As IParserAccessor = ctrl
        ' contentDiv and the other ids written inside literal markup are plain HTML, not server
        ' controls, so code can reach them only from script.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<div id=""contentDiv"" class=""login_MainDivClass"">" & vbCrLf & "        "))
        Dim header As HtmlGenericControl = __BuildControlheaderImage()
        parser.AddParsedSubObject(header)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "<div class=""global_LanguageDivClass"" id=""languageDiv"">" & vbCrLf & vbTab & vbTab & vbTab))
        Dim languagePrompt As Label = __BuildControl__control6()
        parser.AddParsedSubObject(languagePrompt)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Dim languageList As DropDownList = __BuildControlLanguageCombo()
        parser.AddParsedSubObject(languageList)
        ' The centered table and the loginDiv and loginTitle blocks are fixed markup that frames
        ' the server controls inserted between these chunks.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & "<table align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & "<tr><td><div class=""login_RectangleDivClass"" id=""loginDiv"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div class=""login_EnterTheStationClass"" id=""loginTitle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim enterTheStation As Literal = __BuildControl__control22()
        parser.AddParsedSubObject(enterTheStation)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div class=""login_ErrorMessageLiteralClass"" id=""loginError"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim errorMessage As Literal = __BuildControlErrorMessageLiteral()
        parser.AddParsedSubObject(errorMessage)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div class=""login_LoginLiteralClass"" id=""loginText"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim loginPrompt As Literal = __BuildControl__control23()
        parser.AddParsedSubObject(loginPrompt)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim loginBox As TextBox = __BuildControlLoginTextBox()
        parser.AddParsedSubObject(loginBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div class=""login_LoginLiteralClass"" id=""passwordText"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim passwordPrompt As Literal = __BuildControl__control24()
        parser.AddParsedSubObject(passwordPrompt)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim passwordBox As TextBox = __BuildControlPasswordTextBox()
        parser.AddParsedSubObject(passwordBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div class=""login_LogOnDivClass"" id=""logOnButtons"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim logOn As Button = __BuildControlLogOnButton()
        parser.AddParsedSubObject(logOn)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim registration As HyperLink = __BuildControlRegistrationLink()
        parser.AddParsedSubObject(registration)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & "</div></td></tr>" & vbCrLf & vbTab & vbTab & "</table>" & vbCrLf & vbTab & vbTab))
        Dim footer As HtmlGenericControl = __BuildControlfooterDiv()
        parser.AddParsedSubObject(footer)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "</div>" & vbCrLf))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlmainBody() As HtmlGenericControl
        ' The body is a server control with the ID mainBody, so it can be reached from code.
        ' Everything visible on the page is nested under it.
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("body")
        mainBody = ctrl
        ctrl.ID = "mainBody"
        Dim parser As IParserAccessor = ctrl
        ' This inline script comes before the form, so registerUnloadTime runs while the page is
        ' still loading, before the form markup is read.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"">" & vbCrLf & vbTab & "    registerUnloadTime();" & vbCrLf & vbTab & "</script>" & vbCrLf))
        Dim form As HtmlForm = __BuildControlmainForm()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As login_aspx)
        ' With Culture and UICulture set to auto, the culture is taken from the browser's
        ' Accept-Language header. InitializeCulture runs next, before any builder reads a
        ' resource, so the culture it sets decides which resource texts the controls receive.
        __ctrl.Culture = "auto"
        __ctrl.UICulture = "auto"
        ' The theme is set before any control is built, so each control is created under
        ' DefaultTheme.
        __ctrl.Theme = "DefaultTheme"
        __ctrl.MaintainScrollPositionOnPostBack = True
        Me.InitializeCulture()
        Dim parser As IParserAccessor = __ctrl
        ' The XHTML 1.0 Transitional doctype and the opening html tag are written as fixed text
        ' ahead of the head.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        Dim head As HtmlHead = __BuildControl__control2()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim body As HtmlGenericControl = __BuildControlmainBody()
        parser.AddParsedSubObject(body)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</html>"))
        ' The title is set after the head is already in the tree, so it lands in the HtmlTitle
        ' created by __BuildControl__control4. It comes from the local resources in the culture
        ' chosen above.
        __ctrl.Title = Convert.ToString(MyBase.GetLocalResourceObject("LoginKey.Title"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        ' The base initialization runs first, and the control tree is built on top of it.
        MyBase.FrameworkInitialize()
        ' Passes the shared string resource field (Nothing here) with offset 0.
        MyBase.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        ' Attaches the shared dependency on ~/Login.aspx to this request, so anything that depends
        ' on the response is tied to that file.
        MyBase.AddWrappedFileDependencies(__fileDependencies)
        ' Turns on request validation. From here on, reading Form, QueryString or Cookies values
        ' that look like markup throws an HttpRequestValidationException, which covers the login
        ' and password posted back.
        MyBase.Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        ' Returns a fixed number that identifies this page type. View state from this page is
        ' checked against it on postback, so it must stay the same between the render and the
        ' postback.
        Return -1703031603
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        ' Hands the request to the base Page pipeline, which calls FrameworkInitialize and then
        ' runs the page life cycle.
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
