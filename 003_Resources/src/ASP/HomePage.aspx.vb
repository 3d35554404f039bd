' Builds the home page's control tree in code: a head with a compatibility meta tag, an empty
' title, a favicon link and a script include, then a body whose form holds a resource-text prompt
' label and an auto-posting language drop-down of culture names. FrameworkInitialize drives the
' build through __BuildControlTree. That method sets culture, theme and scroll options, then
' composes the head and body builders. Each builder calls smaller builders and appends their
' results in markup order. The constructor records the page's file dependency once in shared
' fields, FrameworkInitialize attaches it to every instance, and request handling is passed to the
' base page.
Imports Resources
Imports Torlatix.WelleLia.WebStations.Verification
Imports System.Globalization
Imports System.Web
Imports System.Web.Profile
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
Public Class homepage_aspx
    Inherits HomePage
    Implements System.Web.SessionState.IRequiresSessionState, System.Web.IHttpHandler

    ''' <summary>
    ''' Becomes True after the first constructor call, so the dependency list is built once per
    ''' application domain rather than once per request.
    ''' </summary>
    Private Shared __initialized As Boolean
    ''' <summary>
    ''' Holds the wrapped dependency list returned by GetWrappedFileDependencies; every later
    ''' instance reads it in FrameworkInitialize.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        ' Assigned on every instance, outside the shared check, because each page object needs its
        ' own virtual path.
        MyBase.AppRelativeVirtualPath = "~/HomePage.aspx"
        If Not __initialized Then
            ' Dim dependencies(0) gives an array of length one, since VB declares the upper bound;
            ' its one entry is the page's own markup file.
            Dim dependencies(0) As String
            dependencies(0) = "~/HomePage.aspx"
            __fileDependencies = MyBase.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
    End Sub

    Protected ReadOnly Property Profile() As DefaultProfile
        Get
            ' Direct cast of the context profile; it throws InvalidCastException if the configured
            ' profile is of another type.
            Return CType(Me.Context.Profile, DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As global_asax
        Get
            ' Same cast pattern as Profile, so it throws if the running application object is not
            ' global_asax.
            Return CType(Me.Context.ApplicationInstance, global_asax)
        End Get
    End Property

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As HtmlMeta
        Dim meta As New HtmlMeta()
        ' HtmlMeta has no typed property for http-equiv, so it is written as a raw attribute
        ' through IAttributeAccessor.
        DirectCast(meta, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
        meta.Content = "IE=Edge"
        Return meta
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As HtmlTitle
        ' No text is set, so the title renders empty unless Title is assigned later in the page
        ' lifecycle.
        Dim title As New HtmlTitle()
        Return title
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As HtmlLink
        Dim link As New HtmlLink()
        DirectCast(link, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
        ' The icon path is read from NonLocalizedResources while the tree is built and converted
        ' with the current culture.
        link.Href = Convert.ToString(MyBase.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CultureInfo.CurrentCulture)
        Return link
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As HtmlHead
        Dim head As New HtmlHead("head")
        Dim meta As HtmlMeta = __BuildControl__control3()
        ' Children go through IParserAccessor.AddParsedSubObject, the same path the markup parser
        ' uses, so call order is render order: meta, title, link, then the literal script tag.
        Dim parser As IParserAccessor = head
        parser.AddParsedSubObject(meta)
        Dim title As HtmlTitle = __BuildControl__control4()
        parser.AddParsedSubObject(title)
        Dim link As HtmlLink = __BuildControl__control5()
        parser.AddParsedSubObject(link)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <script type=""text/javascript"" src=""GlobalScripts.js""></script>" & vbCrLf & vbTab))
        Return head
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As Label
        Dim promptLabel As New Label()
        ' The skin is applied before CssClass and Text, so these explicit values take precedence
        ' over the style sheet theme.
        promptLabel.ApplyStyleSheetSkin(Me)
        promptLabel.CssClass = "global_LanguagePromptClass"
        ' Resolved while the tree is built, after InitializeCulture has run in __BuildControlTree,
        ' so the prompt appears in the culture chosen there.
        promptLabel.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "PromptForLanguage"), CultureInfo.CurrentCulture)
        Return promptLabel
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As ListItem
        Dim item As New ListItem()
        ' Each item pairs a culture name as its value with a localized display name as its text;
        ' this one posts back "en-US".
        item.Value = "en-US"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "LanguageEnglish"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control9() As ListItem
        Dim item As New ListItem()
        item.Value = "en-GB"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "LanguageEnglishUK"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control10() As ListItem
        Dim item As New ListItem()
        item.Value = "ru"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "LanguageRussian"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control11() As ListItem
        Dim item As New ListItem()
        item.Value = "de"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "GermanLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control12() As ListItem
        Dim item As New ListItem()
        item.Value = "fr"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "FrenchLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control13() As ListItem
        Dim item As New ListItem()
        item.Value = "es"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "SpanishLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control14() As ListItem
        Dim item As New ListItem()
        item.Value = "it"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "ItalianLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control15() As ListItem
        Dim item As New ListItem()
        item.Value = "pl"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "PolishLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control16() As ListItem
        Dim item As New ListItem()
        item.Value = "cs"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "CzechLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control17() As ListItem
        Dim item As New ListItem()
        item.Value = "hu"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "HungarianLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control18() As ListItem
        Dim item As New ListItem()
        ' Region-specific culture name, unlike the neutral two-letter values used by most other
        ' items.
        item.Value = "pt-BR"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "PortugueseBrazilianLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control19() As ListItem
        Dim item As New ListItem()
        item.Value = "sr"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "SerbianLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control20() As ListItem
        Dim item As New ListItem()
        item.Value = "ko"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "KoreanLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control21() As ListItem
        Dim item As New ListItem()
        ' Script-based neutral culture name rather than a language-region pair.
        item.Value = "zh-Hans"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "ChineseLanguage"), CultureInfo.CurrentCulture)
        Return item
    End Function

    ''' <summary>
    ''' Adds fourteen items in a fixed order, which is both the display order and the index order
    ''' SelectedIndex refers to: en-US is index 0, ru is index 2 and zh-Hans is index 13.
    ''' </summary>
    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control7(ByVal __ctrl As ListItemCollection)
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
        Dim combo As New DropDownList()
        ' Stored in the LanguageCombo member before configuration, so that member refers to this
        ' instance once the tree is built.
        LanguageCombo = combo
        combo.ApplyStyleSheetSkin(Me)
        combo.ID = "LanguageCombo"
        ' AutoPostBack makes a change of selection submit the form at once, which raises
        ' SelectedIndexChanged on the server.
        combo.AutoPostBack = True
        ' The items are filled before the handler is attached, so loading them here raises no
        ' change event.
        __BuildControl__control7(combo.Items)
        ' Removing the handler before adding it keeps exactly one subscription; on this freshly
        ' created list the removal has no effect.
        RemoveHandler combo.SelectedIndexChanged, AddressOf MyBase.LanguageChanged
        AddHandler combo.SelectedIndexChanged, AddressOf MyBase.LanguageChanged
        Return combo
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlmainForm() As HtmlForm
        Dim form As New HtmlForm()
        mainForm = form
        form.ID = "mainForm"
        Dim parser As IParserAccessor = form
        ' Opens two nested divs that are closed only by the literal after the combo, so these two
        ' literals must stay paired around the label and list.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<div class=""login_MainDivClass"">" & vbCrLf & vbTab & vbTab & "<div class=""global_LanguageDivClass"" id=""languageDiv"">" & vbCrLf & vbTab & vbTab & vbTab))
        Dim promptLabel As Label = __BuildControl__control6()
        ' The label is added before the combo, so the prompt renders first inside the language
        ' div.
        parser.AddParsedSubObject(promptLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Dim combo As DropDownList = __BuildControlLanguageCombo()
        parser.AddParsedSubObject(combo)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & "</div>" & vbCrLf))
        Return form
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlmainBody() As HtmlGenericControl
        Dim body As New HtmlGenericControl("body")
        mainBody = body
        body.ID = "mainBody"
        Dim parser As IParserAccessor = body
        ' This inline script sits in the body, after the head's GlobalScripts.js include, so any
        ' function that script defines exists when the call runs during page parsing.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"">" & vbCrLf & vbTab & "    checkUnloadTime();" & vbCrLf & vbTab & "</script>" & vbCrLf))
        Dim form As HtmlForm = __BuildControlmainForm()
        parser.AddParsedSubObject(form)
        ' Adds the line break that follows the form in the markup, keeping the rendered whitespace
        ' identical.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Return body
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As homepage_aspx)
        ' With "auto", ASP.NET takes the culture and UI culture from the browser's Accept-Language
        ' header.
        __ctrl.Culture = "auto"
        __ctrl.UICulture = "auto"
        ' The theme is set before any child control calls ApplyStyleSheetSkin in the builders
        ' below.
        __ctrl.Theme = "DefaultTheme"
        __ctrl.MaintainScrollPositionOnPostBack = True
        ' Runs the page's InitializeCulture hook after the auto settings and before any builder
        ' reads resources, so a culture chosen there applies to every label and list item text.
        Me.InitializeCulture()
        Dim parser As IParserAccessor = __ctrl
        ' The doctype and opening html tag are plain literals, so the head and body controls that
        ' follow render inside them.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf & vbTab))
        Dim head As HtmlHead = __BuildControl__control2()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim body As HtmlGenericControl = __BuildControlmainBody()
        parser.AddParsedSubObject(body)
        ' The closing html tag is added last, after the body, to end the document.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</html>"))
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        ' Order matters: the base setup runs first, the tree is built next, the shared
        ' dependencies are attached after it, and input validation is switched on last.
        MyBase.FrameworkInitialize()
        __BuildControlTree(Me)
        MyBase.AddWrappedFileDependencies(__fileDependencies)
        ' Turns on validation of Form, QueryString and Cookies, so reading a posted value that
        ' looks like markup throws HttpRequestValidationException.
        MyBase.Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        ' Returns a constant, so every instance reports the same type hash.
        Return -1976851549
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        ' Passes straight to the base page, which runs the full page lifecycle, including
        ' FrameworkInitialize.
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
