Option Strict On
Option Explicit On

Imports Torlatix.WelleLia.WebStations
Imports System.Globalization
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
Public Class login_aspx
    Inherits Login
    Implements System.Web.IHttpHandler

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode>
    Public Sub New()
        MyBase.New()
        Me.AppRelativeVirtualPath = "~/Login.aspx"
        If Not __initialized Then
            Dim dependencies(1) As String
            dependencies(0) = "~/Login.aspx"
            dependencies(1) = "~/Login.aspx.vb"
            __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControlCompatibilityMeta() As HtmlMeta
        Dim meta As New HtmlMeta()
        DirectCast(meta, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
        meta.Content = "IE=Edge"
        Return meta
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlTitle() As HtmlTitle
        Dim title As New HtmlTitle()
        Return title
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlIconLink() As HtmlLink
        Dim link As New HtmlLink()
        DirectCast(link, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
        link.Href = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CultureInfo.CurrentCulture)
        Return link
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlHead() As HtmlHead
        Dim head As New HtmlHead("head")
        Dim meta As HtmlMeta = __BuildControlCompatibilityMeta()
        Dim parser As IParserAccessor = head
        parser.AddParsedSubObject(meta)
        Dim title As HtmlTitle = __BuildControlTitle()
        parser.AddParsedSubObject(title)
        Dim link As HtmlLink = __BuildControlIconLink()
        parser.AddParsedSubObject(link)
        parser.AddParsedSubObject(New LiteralControl(PageLiterals.LoginHead))
        Return head
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlImage1() As WebControls.Image
        Dim logo As New WebControls.Image()
        Image1 = logo
        logo.ApplyStyleSheetSkin(Me)
        logo.ID = "Image1"
        logo.AlternateText = Convert.ToString(Me.GetLocalResourceObject("StationLogoKey.AlternateText"), CultureInfo.CurrentCulture)
        logo.ImageUrl = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "StationLogoImagePath"), CultureInfo.CurrentCulture)
        Return logo
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlheaderImage() As HtmlGenericControl
        Dim header As New HtmlGenericControl("div")
        headerImage = header
        header.ID = "headerImage"
        Dim parser As IParserAccessor = header
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "    "))
        Dim logo As WebControls.Image = __BuildControlImage1()
        parser.AddParsedSubObject(logo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "    <div class=""global_HorizontalLineDivClass"">" & vbCrLf & vbTab & vbTab & vbTab & "    <hr />" & vbCrLf & vbTab & vbTab & "    </div>" & vbCrLf & "        "))
        Return header
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlLanguagePrompt() As Label
        Dim prompt As New Label()
        prompt.ApplyStyleSheetSkin(Me)
        prompt.CssClass = "global_LanguagePromptClass"
        prompt.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "LanguagePrompt"), CultureInfo.CurrentCulture)
        Return prompt
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlEnglishItem() As ListItem
        Dim item As New ListItem()
        item.Value = "en-US"
        item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "EnglishLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlEnglishUKItem() As ListItem
        Dim item As New ListItem()
        item.Value = "en-GB"
        item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "EnglishLanguageUK"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlRussianItem() As ListItem
        Dim item As New ListItem()
        item.Value = "ru"
        item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "RussianLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlGermanItem() As ListItem
        Dim item As New ListItem()
        item.Value = "de"
        item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "GermanLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlFrenchItem() As ListItem
        Dim item As New ListItem()
        item.Value = "fr"
        item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "FrenchLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlSpanishItem() As ListItem
        Dim item As New ListItem()
        item.Value = "es"
        item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "SpanishLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlItalianItem() As ListItem
        Dim item As New ListItem()
        item.Value = "it"
        item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "ItalianLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlPolishItem() As ListItem
        Dim item As New ListItem()
        item.Value = "pl"
        item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "PolishLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlCzechItem() As ListItem
        Dim item As New ListItem()
        item.Value = "cs"
        item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "CzechLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlHungarianItem() As ListItem
        Dim item As New ListItem()
        item.Value = "hu"
        item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "HungarianLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlPortugueseBrazilianItem() As ListItem
        Dim item As New ListItem()
        item.Value = "pt-BR"
        item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "PortugueseBrazilianLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlSerbianItem() As ListItem
        Dim item As New ListItem()
        item.Value = "sr"
        item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "SerbianLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlArabicItem() As ListItem
        Dim item As New ListItem()
        item.Value = "ar"
        item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "ArabicLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlKoreanItem() As ListItem
        Dim item As New ListItem()
        item.Value = "ko"
        item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "KoreanLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlChineseItem() As ListItem
        Dim item As New ListItem()
        item.Value = "zh-Hans"
        item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "ChineseLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode>
    Private Sub __BuildControlLanguageItems(items As ListItemCollection)
        Dim english As ListItem = __BuildControlEnglishItem()
        items.Add(english)
        Dim englishUK As ListItem = __BuildControlEnglishUKItem()
        items.Add(englishUK)
        Dim russian As ListItem = __BuildControlRussianItem()
        items.Add(russian)
        Dim german As ListItem = __BuildControlGermanItem()
        items.Add(german)
        Dim french As ListItem = __BuildControlFrenchItem()
        items.Add(french)
        Dim spanish As ListItem = __BuildControlSpanishItem()
        items.Add(spanish)
        Dim italian As ListItem = __BuildControlItalianItem()
        items.Add(italian)
        Dim polish As ListItem = __BuildControlPolishItem()
        items.Add(polish)
        Dim czech As ListItem = __BuildControlCzechItem()
        items.Add(czech)
        Dim hungarian As ListItem = __BuildControlHungarianItem()
        items.Add(hungarian)
        Dim portugueseBrazilian As ListItem = __BuildControlPortugueseBrazilianItem()
        items.Add(portugueseBrazilian)
        Dim serbian As ListItem = __BuildControlSerbianItem()
        items.Add(serbian)
        Dim arabic As ListItem = __BuildControlArabicItem()
        items.Add(arabic)
        Dim korean As ListItem = __BuildControlKoreanItem()
        items.Add(korean)
        Dim chinese As ListItem = __BuildControlChineseItem()
        items.Add(chinese)
    End Sub

    <DebuggerNonUserCode>
    Private Function __BuildControllanguageCombo() As DropDownList
        Dim combo As New DropDownList()
        languageCombo = combo
        combo.ApplyStyleSheetSkin(Me)
        combo.ID = "languageCombo"
        combo.AutoPostBack = True
        __BuildControlLanguageItems(combo.Items)
        AddHandler combo.SelectedIndexChanged, AddressOf Me.LanguageChanged
        Return combo
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlEnterTheStationLiteral() As Literal
        Dim text As New Literal()
        text.Text = Convert.ToString(Me.GetLocalResourceObject("EnterTheStationKey.Text"), CultureInfo.CurrentCulture)
        Return text
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlErrorMessageLiteral() As Literal
        Dim text As New Literal()
        ErrorMessageLiteral = text
        text.ID = "ErrorMessageLiteral"
        Return text
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlLoginLiteral() As Literal
        Dim text As New Literal()
        text.Text = Convert.ToString(Me.GetLocalResourceObject("LoginLiteralKey.Text"), CultureInfo.CurrentCulture)
        Return text
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlLoginTextBox() As TextBox
        Dim box As New TextBox()
        LoginTextBox = box
        box.ApplyStyleSheetSkin(Me)
        box.ID = "LoginTextBox"
        box.CssClass = "login_LoginTextBoxClass"
        Return box
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlPasswordLiteral() As Literal
        Dim text As New Literal()
        text.Text = Convert.ToString(Me.GetLocalResourceObject("PasswordLiteralKey.Text"), CultureInfo.CurrentCulture)
        Return text
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlPasswordTextBox() As TextBox
        Dim box As New TextBox()
        PasswordTextBox = box
        box.ApplyStyleSheetSkin(Me)
        box.ID = "PasswordTextBox"
        box.TextMode = TextBoxMode.Password
        box.CssClass = "login_LoginTextBoxClass"
        Return box
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlLogOnButton() As Button
        Dim logOn As New Button()
        LogOnButton = logOn
        logOn.ApplyStyleSheetSkin(Me)
        logOn.ID = "LogOnButton"
        logOn.CssClass = "login_LogOnButtonClass"
        logOn.Text = Convert.ToString(Me.GetLocalResourceObject("LogOnButtonKey.Text"), CultureInfo.CurrentCulture)
        AddHandler logOn.Click, AddressOf Me.LogOnButtonClicked
        Return logOn
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlRegistrationLink() As HyperLink
        Dim link As New HyperLink()
        RegistrationLink = link
        link.ApplyStyleSheetSkin(Me)
        link.ID = "RegistrationLink"
        link.CssClass = "login_RegistrationClass"
        link.Text = Convert.ToString(Me.GetLocalResourceObject("RegistrationKey.Text"), CultureInfo.CurrentCulture)
        Return link
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlHelpLink() As HyperLink
        Dim link As New HyperLink()
        link.ApplyStyleSheetSkin(Me)
        link.CssClass = "login_LinkClass"
        link.Target = "_blank"
        link.NavigateUrl = Convert.ToString(Me.GetLocalResourceObject("HelpLinkKey.NavigateUrl"), CultureInfo.CurrentCulture)
        link.Text = Convert.ToString(Me.GetLocalResourceObject("HelpLinkKey.Text"), CultureInfo.CurrentCulture)
        Return link
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlEulaLink() As HyperLink
        Dim link As New HyperLink()
        link.ApplyStyleSheetSkin(Me)
        link.CssClass = "login_LinkClass"
        link.Target = "_blank"
        link.Text = Convert.ToString(Me.GetLocalResourceObject("EulaLinkKey.Text"), CultureInfo.CurrentCulture)
        link.NavigateUrl = Convert.ToString(Me.GetLocalResourceObject("EulaLinkKey.NavigateUrl"), CultureInfo.CurrentCulture)
        Return link
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlfooterDiv() As HtmlGenericControl
        Dim footer As New HtmlGenericControl("div")
        footerDiv = footer
        DirectCast(footer, IAttributeAccessor).SetAttribute("class", "login_LinkDivClass")
        DirectCast(footer, IAttributeAccessor).SetAttribute("align", "center")
        footer.ID = "footerDiv"
        Dim parser As IParserAccessor = footer
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Dim helpLink As HyperLink = __BuildControlHelpLink()
        parser.AddParsedSubObject(helpLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Dim eulaLink As HyperLink = __BuildControlEulaLink()
        parser.AddParsedSubObject(eulaLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab))
        Return footer
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlmainForm() As HtmlForm
        Dim form As New HtmlForm()
        mainForm = form
        form.ID = "mainForm"
        Dim parser As IParserAccessor = form
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<div id=""contentDiv"" class=""login_MainDivClass"">" & vbCrLf & "        "))
        Dim header As HtmlGenericControl = __BuildControlheaderImage()
        parser.AddParsedSubObject(header)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "<div class=""global_LanguageDivClass"" id=""languageDiv"">" & vbCrLf & vbTab & vbTab & vbTab))
        Dim prompt As Label = __BuildControlLanguagePrompt()
        parser.AddParsedSubObject(prompt)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Dim combo As DropDownList = __BuildControllanguageCombo()
        parser.AddParsedSubObject(combo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & "<table align=""center"">" & vbCrLf & vbTab & vbTab & vbTab & "<tr><td><div class=""login_RectangleDivClass"" id=""loginDiv"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div class=""login_EnterTheStationClass"" id=""loginTitle"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim enterTheStation As Literal = __BuildControlEnterTheStationLiteral()
        parser.AddParsedSubObject(enterTheStation)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div class=""login_ErrorMessageLiteralClass"" id=""loginError"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim errorMessage As Literal = __BuildControlErrorMessageLiteral()
        parser.AddParsedSubObject(errorMessage)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div class=""login_LoginLiteralClass"" id=""loginText"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim loginText As Literal = __BuildControlLoginLiteral()
        parser.AddParsedSubObject(loginText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim loginBox As TextBox = __BuildControlLoginTextBox()
        parser.AddParsedSubObject(loginBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div class=""login_LoginLiteralClass"" id=""passwordText"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim passwordText As Literal = __BuildControlPasswordLiteral()
        parser.AddParsedSubObject(passwordText)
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
        Return form
    End Function

    <DebuggerNonUserCode>
    Private Function __BuildControlmainBody() As HtmlGenericControl
        Dim body As New HtmlGenericControl("body")
        mainBody = body
        body.ID = "mainBody"
        Dim parser As IParserAccessor = body
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"">" & vbCrLf & vbTab & "    registerUnloadTime();" & vbCrLf & vbTab & "</script>" & vbCrLf))
        Dim form As HtmlForm = __BuildControlmainForm()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Return body
    End Function

    <DebuggerNonUserCode>
    Private Sub __BuildControlTree(pageControl As login_aspx)
        pageControl.Culture = "auto"
        pageControl.UICulture = "auto"
        pageControl.Theme = "DefaultTheme"
        pageControl.MaintainScrollPositionOnPostBack = True
        InitializeCulture()
        Dim parser As IParserAccessor = pageControl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        Dim head As HtmlHead = __BuildControlHead()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim body As HtmlGenericControl = __BuildControlmainBody()
        parser.AddParsedSubObject(body)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</html>"))
        pageControl.Title = Convert.ToString(Me.GetLocalResourceObject("LoginKey.Title"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        __BuildControlTree(Me)
        AddWrappedFileDependencies(__fileDependencies)
        Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -841549573
    End Function

    <DebuggerNonUserCode>
    Public Overrides Sub ProcessRequest(context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
