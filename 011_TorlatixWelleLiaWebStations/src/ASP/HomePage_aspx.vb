' Builds the home page's control tree in code, around a language picker. FrameworkInitialize calls
' BuildControlTree, which sets culture, theme and scroll options, calls InitializeCulture, and
' then appends the doctype literal, the head, the body and the closing tag. Each Build helper
' creates one control, fills it and returns it to its parent, which adds it through
' IParserAccessor, so the order of the AddParsedSubObject calls is the order of the rendered
' markup. While the tree is built, the form, body and drop-down are stored in mainForm, mainBody
' and languageCombo, which Page_Load and LanguageChanged in HomePage then read. The shared fields
' hold a file-dependency list that the first instance of the type builds and every later instance
' reuses.
Imports Torlatix.WelleLia.WebStations
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
    Public Class homepage_aspx
        Inherits Global.HomePage

        ''' <summary>
        ''' Shared across all instances and requests, and set by the first constructor, so the
        ''' dependency list below is built only once.
        ''' </summary>
        Private Shared initialized As Boolean
        Private Shared stringResource As Object
        ''' <summary>
        ''' Holds the wrapped result of GetWrappedFileDependencies, which FrameworkInitialize passes
        ''' to AddWrappedFileDependencies on every instance.
        ''' </summary>
        Private Shared fileDependencies As Object

        <DebuggerNonUserCode>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/HomePage.aspx"
            If Not initialized Then
                ' New String(1) gives two elements, indexes 0 and 1, one for the markup file and
                ' one for its code file.
                Dim dependencies As String() = New String(1) {}
                dependencies(0) = "~/HomePage.aspx"
                dependencies(1) = "~/HomePage.aspx.vb"
                fileDependencies = GetWrappedFileDependencies(dependencies)
                initialized = True
            End If
        End Sub

        <DebuggerNonUserCode>
        Private Function BuildMetaControl() As HtmlMeta
            Dim meta As New HtmlMeta()
            ' Written through IAttributeAccessor as a raw attribute, so it renders as http-equiv
            ' next to the content value set below.
            DirectCast(meta, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
            meta.Content = "IE=Edge"
            Return meta
        End Function

        <DebuggerNonUserCode>
        Private Function BuildTitleControl() As HtmlTitle
            ' The title has no child text here, so any title text has to be set elsewhere, for
            ' example through Page.Title.
            Dim title As New HtmlTitle()
            Return title
        End Function

        <DebuggerNonUserCode>
        Private Function BuildIconLinkControl() As HtmlLink
            Dim link As New HtmlLink()
            DirectCast(link, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
            ' Convert.ToString with a null object returns an empty string, so a missing
            ' TabIconPath resource gives an empty Href instead of an exception.
            link.Href = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), Globalization.CultureInfo.CurrentCulture)
            Return link
        End Function

        <DebuggerNonUserCode>
        Private Function BuildHeadControl() As HtmlHead
            ' Children are added as meta, title, icon link and then the script reference, and
            ' render in that order; the script reference sits in the head, ahead of the body's
            ' inline checkUnloadTime call, so whatever GlobalScripts.js defines is available to
            ' that call.
            Dim head As New HtmlHead("head")
            Dim meta As HtmlMeta = BuildMetaControl()
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(meta)
            Dim title As HtmlTitle = BuildTitleControl()
            parser.AddParsedSubObject(title)
            Dim link As HtmlLink = BuildIconLinkControl()
            parser.AddParsedSubObject(link)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"" src=""GlobalScripts.js""></script>" & vbCrLf))
            Return head
        End Function

        <DebuggerNonUserCode>
        Private Function BuildLanguagePromptLabel() As Label
            Dim prompt As New Label()
            ' The skin is applied before CssClass and Text are assigned, so the values assigned
            ' afterwards take precedence over anything the skin sets.
            prompt.ApplyStyleSheetSkin(Me)
            prompt.CssClass = "global_LanguagePromptClass"
            prompt.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "LanguagePrompt"), Globalization.CultureInfo.CurrentCulture)
            Return prompt
        End Function

        <DebuggerNonUserCode>
        Private Function BuildEnglishUsItem() As ListItem
            Dim item As New ListItem()
            ' Each item's Value is a culture name: LanguageChanged stores it in the profile, and
            ' Page_Load matches CurrentUserLanguage against it, while Text is the display name
            ' read from GlobalResources.
            item.Value = "en-US"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "EnglishLanguage"), Globalization.CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode>
        Private Function BuildEnglishUkItem() As ListItem
            Dim item As New ListItem()
            item.Value = "en-GB"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "EnglishLanguageUK"), Globalization.CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode>
        Private Function BuildRussianItem() As ListItem
            Dim item As New ListItem()
            item.Value = "ru"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "RussianLanguage"), Globalization.CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode>
        Private Function BuildGermanItem() As ListItem
            Dim item As New ListItem()
            item.Value = "de"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "GermanLanguage"), Globalization.CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode>
        Private Function BuildFrenchItem() As ListItem
            Dim item As New ListItem()
            item.Value = "fr"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "FrenchLanguage"), Globalization.CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode>
        Private Function BuildSpanishItem() As ListItem
            Dim item As New ListItem()
            item.Value = "es"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "SpanishLanguage"), Globalization.CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode>
        Private Function BuildItalianItem() As ListItem
            Dim item As New ListItem()
            item.Value = "it"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "ItalianLanguage"), Globalization.CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode>
        Private Function BuildPolishItem() As ListItem
            Dim item As New ListItem()
            item.Value = "pl"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "PolishLanguage"), Globalization.CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode>
        Private Function BuildCzechItem() As ListItem
            Dim item As New ListItem()
            item.Value = "cs"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "CzechLanguage"), Globalization.CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode>
        Private Function BuildHungarianItem() As ListItem
            Dim item As New ListItem()
            item.Value = "hu"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "HungarianLanguage"), Globalization.CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode>
        Private Function BuildPortugueseBrazilianItem() As ListItem
            Dim item As New ListItem()
            item.Value = "pt-BR"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "PortugueseBrazilianLanguage"), Globalization.CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode>
        Private Function BuildSerbianItem() As ListItem
            Dim item As New ListItem()
            item.Value = "sr"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "SerbianLanguage"), Globalization.CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode>
        Private Function BuildArabicItem() As ListItem
            Dim item As New ListItem()
            item.Value = "ar"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "ArabicLanguage"), Globalization.CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode>
        Private Function BuildKoreanItem() As ListItem
            Dim item As New ListItem()
            item.Value = "ko"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "KoreanLanguage"), Globalization.CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode>
        Private Function BuildChineseItem() As ListItem
            Dim item As New ListItem()
            ' Unlike the others, this value is a script-based culture name instead of a plain
            ' language or a language-region pair.
            item.Value = "zh-Hans"
            item.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "ChineseLanguage"), Globalization.CultureInfo.CurrentCulture)
            Return item
        End Function

        <DebuggerNonUserCode>
        Private Sub BuildLanguageItems(ByVal items As ListItemCollection)
            ' Adds fifteen items in a fixed order, which is their display order, so the first
            ' item, en-US, is selected by default; a language stored in the profile must equal one
            ' of these values exactly, because assigning a missing value to SelectedValue in
            ' Page_Load throws.
            Dim englishUs As ListItem = BuildEnglishUsItem()
            items.Add(englishUs)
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

        <DebuggerNonUserCode>
        Private Function BuildLanguageCombo() As DropDownList
            Dim combo As New DropDownList()
            ' The field is assigned before the control is configured, so it refers to the same
            ' instance that is placed in the tree.
            languageCombo = combo
            combo.ApplyStyleSheetSkin(Me)
            combo.ID = "languageCombo"
            ' AutoPostBack makes a change of selection post the form back, which raises
            ' SelectedIndexChanged and runs LanguageChanged.
            combo.AutoPostBack = True
            BuildLanguageItems(combo.Items)
            ' The handler is wired while the tree is built, so it is already attached when the
            ' postback event fires.
            AddHandler combo.SelectedIndexChanged, AddressOf LanguageChanged
            Return combo
        End Function

        <DebuggerNonUserCode>
        Private Function BuildMainForm() As HtmlForm
            ' The label and drop-down go inside this server form, because an AutoPostBack
            ' drop-down has to render within one.
            Dim form As New HtmlForm()
            mainForm = form
            form.ID = "mainForm"
            Dim parser As IParserAccessor = form
            ' This literal opens two nested divs that the literal at the end of the method closes;
            ' the opening and closing pieces must stay balanced when either is edited.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<div class=""selectProject_OuterDivClass"">" & vbCrLf & vbTab & vbTab & "<div class=""global_LanguageDiv2Class"" id=""languageDiv"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim prompt As Label = BuildLanguagePromptLabel()
            parser.AddParsedSubObject(prompt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
            Dim combo As DropDownList = BuildLanguageCombo()
            parser.AddParsedSubObject(combo)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & "</div>" & vbCrLf))
            Return form
        End Function

        <DebuggerNonUserCode>
        Private Function BuildMainBody() As HtmlGenericControl
            ' A server-side body with the ID mainBody, so Page_Load can set its onload and
            ' userIdleTimeout attributes and append a script element after the form.
            Dim body As New HtmlGenericControl("body")
            mainBody = body
            body.ID = "mainBody"
            Dim parser As IParserAccessor = body
            ' This inline call runs while the body is parsed, before the form and before the
            ' onload handler that Page_Load attaches.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"">" & vbCrLf & vbTab & "    checkUnloadTime();" & vbCrLf & vbTab & "</script>" & vbCrLf))
            Dim form As HtmlForm = BuildMainForm()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Return body
        End Function

        <DebuggerNonUserCode>
        Private Sub BuildControlTree(ByVal page As homepage_aspx)
            ' Culture and UICulture are set to auto before InitializeCulture runs, and the
            ' HomePage override calls Tools.SetUserLanguage before the base method applies them.
            page.Culture = "auto"
            page.UICulture = "auto"
            page.Theme = "DefaultTheme"
            page.MaintainScrollPositionOnPostBack = True
            InitializeCulture()
            Dim parser As IParserAccessor = page
            ' Opens the document with the doctype and html element; the final literal of this
            ' method closes it after the head and body.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            Dim head As HtmlHead = BuildHeadControl()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim body As HtmlGenericControl = BuildMainBody()
            parser.AddParsedSubObject(body)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</html>"))
        End Sub

        <DebuggerNonUserCode>
        Protected Overrides Sub FrameworkInitialize()
            ' Base initialization comes first, then the control tree, then the dependencies, and
            ' finally ValidateInput, which makes the form, query string and cookie collections be
            ' checked when they are read.
            MyBase.FrameworkInitialize()
            BuildControlTree(Me)
            AddWrappedFileDependencies(fileDependencies)
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1884909642
        End Function

        <DebuggerNonUserCode>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
