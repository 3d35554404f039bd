' Builds the control tree of the registration form: a head with a compatibility meta tag, title,
' icon and script include, then a body holding one server form with a logo header, a title, a
' field for each of name, login, mail, password and repeated password (each with a caption and an
' error literal below it), a register button, a cancel button and a footer with two links. Control
' enters through FrameworkInitialize, which calls __BuildControlTree, and that descends through
' the __BuildControl methods. Each method returns a new control, and its parent adds it with
' AddParsedSubObject, so the call order is the render order. Controls the base page must read or
' fill are stored in inherited fields as they are built. All visible text, link targets and image
' paths come from resource lookups in the request's culture, so the culture must be set before any
' builder runs.
Imports Torlatix.WelleLia.WebStations
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
    ''' <summary>
    ''' Wires controls into RegistrationPage. The base class owns the fields, such as NameTextBox
    ''' and ErrorMessageLiteral, and the Click handlers RegistrationButtonClicked and
    ''' CancelButtonClicked. This class only creates the controls, assigns them to those fields and
    ''' hooks up the handlers, so the base class's logic works on the controls built here.
    ''' </summary>
    Public Class registrationpage_aspx
        Inherits RegistrationPage
        Implements System.Web.IHttpHandler

        ''' <summary>
        ''' Shared across every instance in the application domain. It becomes True only after
        ''' __fileDependencies has been filled.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Holds the wrapped dependency list produced once in the constructor. FrameworkInitialize
        ''' passes it to AddWrappedFileDependencies on every request.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' Local resource lookups (GetLocalResourceObject) resolve against the page's virtual
            ' path, so this must be set before FrameworkInitialize runs any builder.
            Me.AppRelativeVirtualPath = "~/RegistrationPage.aspx"
            ' The Shared flag means the dependency list is built by the first
            ' instance only. Every later instance reuses them.
            If Not __initialized Then
                ' An upper bound of 1 gives two slots, one per path that follows.
                Dim dependencies(1) As String
                dependencies(0) = "~/RegistrationPage.aspx"
                dependencies(1) = "~/RegistrationPage.aspx.cs"
                ' Wrapped once here and reused by every later instance through the Shared field.
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlCompatibilityMeta() As HtmlMeta
            Dim ctrl As New HtmlMeta()
            ' Written through IAttributeAccessor, so http-equiv goes out as a raw attribute on the
            ' meta element.
            CType(ctrl, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
            ctrl.Content = "IE=Edge"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlTitle() As HtmlTitle
            ' Left empty here. The pageControl.Title assignment at the end of __BuildControlTree
            ' fills it through Page.Header, which only works once this head is part of the tree.
            Dim ctrl As New HtmlTitle()
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlIconLink() As HtmlLink
            Dim ctrl As New HtmlLink()
            CType(ctrl, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
            ' Reads from the NonLocalizedResources global resource class, so the icon path is the
            ' same for every culture. If the lookup yields Nothing, Convert.ToString gives an
            ' empty string and the link has an empty href.
            ctrl.Href = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlHead() As HtmlHead
            ' The "head" argument sets the tag name. Once added to the page, this control becomes
            ' Page.Header.
            Dim ctrl As New HtmlHead("head")
            Dim meta As HtmlMeta = __BuildControlCompatibilityMeta()
            ' The order of AddParsedSubObject calls below is the order in which the elements
            ' render inside head: meta, title, icon link, script.
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(meta)
            Dim titleControl As HtmlTitle = __BuildControlTitle()
            parser.AddParsedSubObject(titleControl)
            Dim iconLink As HtmlLink = __BuildControlIconLink()
            parser.AddParsedSubObject(iconLink)
            ' The body's inline call to registerUnloadTime runs while the page is still parsing.
            ' It can therefore use only functions from scripts loaded before it, such as this head
            ' include.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <script type=""text/javascript"" src=""GlobalScripts.js""></script>" & vbCrLf))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlImage1() As Image
            Dim ctrl As New Image()
            ' Stored in the inherited field before anything else, so base-class code reaches the
            ' same instance that is rendered.
            Image1 = ctrl
            ' Applies the skin from the page theme first. Properties set after this line override
            ' skin values for the same property. The theme itself is set in __BuildControlTree
            ' before any builder runs.
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Image1"
            ' Alternate text is culture-specific and comes from local resources, while the image
            ' path comes from the non-localized global resources.
            ctrl.AlternateText = Convert.ToString(Me.GetLocalResourceObject("StationLogoKey.AlternateText"), CultureInfo.CurrentCulture)
            ctrl.ImageUrl = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "StationLogoImagePath"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlheaderImage() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            headerImage = ctrl
            ctrl.ID = "headerImage"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "    "))
            Dim logo As Image = __BuildControlImage1()
            parser.AddParsedSubObject(logo)
            ' Markup after the logo: a horizontal rule in its own div, closing out the header
            ' block.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "    <div class=""global_HorizontalLineDivClass"">" & vbCrLf & vbTab & vbTab & vbTab & "    <hr />" & vbCrLf & vbTab & vbTab & "    </div>" & vbCrLf & "        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRegistrationTitle() As Literal
            Dim ctrl As New Literal()
            ' Static caption; no field keeps it, so the base class can't change it per request.
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("RegistrationTitleKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlFillAllBoxes() As Literal
            Dim ctrl As New Literal()
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("FillAllBoxesKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlErrorMessageLiteral() As Literal
            Dim ctrl As New Literal()
            ' Created with no text. The base page is expected to write the general error message
            ' here; without the field assignment it would have no handle on it.
            ErrorMessageLiteral = ctrl
            ctrl.ID = "ErrorMessageLiteral"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlNameLiteral() As Literal
            Dim ctrl As New Literal()
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("NameLiteralKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlNameTextBox() As TextBox
            Dim ctrl As New TextBox()
            ' The ID is set before the control is added to the form. Posted values are matched to
            ' the control by its resulting unique ID, so renaming it changes which form field it
            ' reads.
            NameTextBox = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "NameTextBox"
            ' The same CSS class is used on every text box of this form, so all input fields share
            ' one style.
            ctrl.CssClass = "login_LoginTextBoxClass"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlErrorNameMessageLiteral() As Literal
            Dim ctrl As New Literal()
            ' Each input has its own error literal, placed in a div right below that input, so
            ' messages can be shown per field.
            ErrorNameMessageLiteral = ctrl
            ctrl.ID = "ErrorNameMessageLiteral"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlLoginLiteral() As Literal
            Dim ctrl As New Literal()
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("LoginLiteralKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlLoginTextBox() As TextBox
            Dim ctrl As New TextBox()
            LoginTextBox = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LoginTextBox"
            ctrl.CssClass = "login_LoginTextBoxClass"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlErrorLoginMessageLiteral() As Literal
            Dim ctrl As New Literal()
            ErrorLoginMessageLiteral = ctrl
            ctrl.ID = "ErrorLoginMessageLiteral"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlMailLiteral() As Literal
            Dim ctrl As New Literal()
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("MailLiteralKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlMailTextBox() As TextBox
            Dim ctrl As New TextBox()
            MailTextBox = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "MailTextBox"
            ctrl.CssClass = "login_LoginTextBoxClass"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlErrorMailMessageLiteral() As Literal
            Dim ctrl As New Literal()
            ErrorMailMessageLiteral = ctrl
            ctrl.ID = "ErrorMailMessageLiteral"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlPasswordLiteral() As Literal
            Dim ctrl As New Literal()
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("PasswordLiteralKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlPasswordTextBox() As TextBox
            Dim ctrl As New TextBox()
            PasswordTextBox = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "PasswordTextBox"
            ' In Password mode the value is not written back into the rendered input, so after any
            ' postback that redisplays the page this box comes back empty.
            ctrl.TextMode = TextBoxMode.Password
            ctrl.CssClass = "login_LoginTextBoxClass"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlErrorPasswordMessageLiteral() As Literal
            Dim ctrl As New Literal()
            ErrorPasswordMessageLiteral = ctrl
            ctrl.ID = "ErrorPasswordMessageLiteral"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRepeatPasswordLiteral() As Literal
            Dim ctrl As New Literal()
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("RepeatPasswordLiteralKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRepeatPasswordTextBox() As TextBox
            Dim ctrl As New TextBox()
            RepeatPasswordTextBox = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RepeatPasswordTextBox"
            ' Like PasswordTextBox, this box renders empty after a postback, so the user must
            ' retype both passwords together.
            ctrl.TextMode = TextBoxMode.Password
            ctrl.CssClass = "login_LoginTextBoxClass"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlErrorRepeatMessageLiteral() As Literal
            Dim ctrl As New Literal()
            ErrorRepeatMessageLiteral = ctrl
            ctrl.ID = "ErrorRepeatMessageLiteral"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlRegistrationButton() As Button
            Dim ctrl As New Button()
            RegistrationButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RegistrationButton"
            ctrl.CssClass = "login_LogOnButtonClass"
            ' Button has no NavigateUrl property, so this value is stored as an expando attribute
            ' and rendered as-is on the input element. A click still posts back to the Click
            ' handler below.
            CType(ctrl, IAttributeAccessor).SetAttribute("NavigateUrl", Convert.ToString(Me.GetLocalResourceObject("RegistrationKey.NavigateUrl"), CultureInfo.CurrentCulture))
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("RegistrationKey.Text"), CultureInfo.CurrentCulture)
            ' The handler runs during postback event processing, after posted values have been
            ' loaded into the text boxes above.
            AddHandler ctrl.Click, AddressOf Me.RegistrationButtonClicked
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlCancelButton() As Button
            Dim ctrl As New Button()
            CancelButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CancelButton"
            ctrl.CssClass = "login_LogOnButtonClass"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("CancelKey.Text"), CultureInfo.CurrentCulture)
            ' Handled by the base page's CancelButtonClicked. It posts back like the register
            ' button does.
            AddHandler ctrl.Click, AddressOf Me.CancelButtonClicked
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlHelpLink() As HyperLink
            Dim ctrl As New HyperLink()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "login_LinkClass"
            ' "_blank" makes the help link open in a new browser window or tab.
            ctrl.Target = "_blank"
            ctrl.NavigateUrl = Convert.ToString(Me.GetLocalResourceObject("HelpLinkKey.NavigateUrl"), CultureInfo.CurrentCulture)
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("HelpLinkKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlEulaLink() As HyperLink
            Dim ctrl As New HyperLink()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "login_LinkClass"
            ctrl.Target = "_blank"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("EulaLinkKey.Text"), CultureInfo.CurrentCulture)
            ' Both text and target URL are culture-specific, so each language can point to its own
            ' document.
            ctrl.NavigateUrl = Convert.ToString(Me.GetLocalResourceObject("EulaLinkKey.NavigateUrl"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlfooterDiv() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            footerDiv = ctrl
            ' Written as raw attributes, so class and align render exactly as given, next to the
            ' id from the ID line.
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "login_LinkDivClass")
            CType(ctrl, IAttributeAccessor).SetAttribute("align", "center")
            ctrl.ID = "footerDiv"
            Dim parser As IParserAccessor = ctrl
            ' The whitespace literals around the links only keep the rendered markup readable.
            ' They also put a space between the two links.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
            Dim helpLink As HyperLink = __BuildControlHelpLink()
            parser.AddParsedSubObject(helpLink)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
            Dim eulaLink As HyperLink = __BuildControlEulaLink()
            parser.AddParsedSubObject(eulaLink)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlmainForm() As HtmlForm
            ' Buttons and text boxes post back only inside a server form. Both buttons and all
            ' five text boxes are placed inside this one.
            Dim ctrl As New HtmlForm()
            mainForm = ctrl
            ctrl.ID = "mainForm"
            Dim parser As IParserAccessor = ctrl
            ' Opens the login_MainDivClass wrapper. The final literal of this method closes it, so
            ' literals added in between must keep their div tags balanced.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<div class=""login_MainDivClass"">" & vbCrLf & "        "))
            Dim header As HtmlGenericControl = __BuildControlheaderImage()
            parser.AddParsedSubObject(header)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbTab & vbTab & "<div class=""login_EnterTheStationClass"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim registrationTitle As Literal = __BuildControlRegistrationTitle()
            parser.AddParsedSubObject(registrationTitle)
            ' The note built below is styled inline in small red text rather than through a CSS
            ' class.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & "<div style=""font-size: 10pt; color: Red;"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim fillAllBoxes As Literal = __BuildControlFillAllBoxes()
            parser.AddParsedSubObject(fillAllBoxes)
            ' The general error literal sits before all fields, so a form-wide message shows above
            ' the inputs.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & "<div class=""login_ErrorMessageLiteralClass"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim errorMessage As Literal = __BuildControlErrorMessageLiteral()
            parser.AddParsedSubObject(errorMessage)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbCrLf & vbTab & vbTab & "<div class=""login_LoginLiteralClass"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim nameLabel As Literal = __BuildControlNameLiteral()
            parser.AddParsedSubObject(nameLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab))
            Dim nameInput As TextBox = __BuildControlNameTextBox()
            parser.AddParsedSubObject(nameInput)
            ' Each per-field error div is indented 50px to line up under its text box. The same
            ' pattern repeats for every field below.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "<div class=""login_ErrorMessageLiteralClass"" style=""margin-left:50px;margin-top:2px"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim errorName As Literal = __BuildControlErrorNameMessageLiteral()
            parser.AddParsedSubObject(errorName)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbCrLf & vbTab & vbTab & "<div class=""login_LoginLiteralClass"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim loginLabel As Literal = __BuildControlLoginLiteral()
            parser.AddParsedSubObject(loginLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab))
            Dim loginInput As TextBox = __BuildControlLoginTextBox()
            parser.AddParsedSubObject(loginInput)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "<div class=""login_ErrorMessageLiteralClass"" style=""margin-left:50px;margin-top:2px"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim errorLogin As Literal = __BuildControlErrorLoginMessageLiteral()
            parser.AddParsedSubObject(errorLogin)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbCrLf & vbTab & vbTab & "<div class=""login_LoginLiteralClass"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim mailLabel As Literal = __BuildControlMailLiteral()
            parser.AddParsedSubObject(mailLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab))
            Dim mailInput As TextBox = __BuildControlMailTextBox()
            parser.AddParsedSubObject(mailInput)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "<div class=""login_ErrorMessageLiteralClass"" style=""margin-left:50px;margin-top:2px"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim errorMail As Literal = __BuildControlErrorMailMessageLiteral()
            parser.AddParsedSubObject(errorMail)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbCrLf & vbTab & vbTab & "<div class=""login_LoginLiteralClass"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim passwordLabel As Literal = __BuildControlPasswordLiteral()
            parser.AddParsedSubObject(passwordLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab))
            Dim passwordInput As TextBox = __BuildControlPasswordTextBox()
            parser.AddParsedSubObject(passwordInput)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "<div class=""login_ErrorMessageLiteralClass"" style=""margin-left:50px;margin-top:2px"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim errorPassword As Literal = __BuildControlErrorPasswordMessageLiteral()
            parser.AddParsedSubObject(errorPassword)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbCrLf & vbTab & vbTab & "<div class=""login_LoginLiteralClass"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim repeatLabel As Literal = __BuildControlRepeatPasswordLiteral()
            parser.AddParsedSubObject(repeatLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab))
            Dim repeatInput As TextBox = __BuildControlRepeatPasswordTextBox()
            parser.AddParsedSubObject(repeatInput)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "<div class=""login_ErrorMessageLiteralClass"" style=""margin-left:50px;margin-top:2px"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim errorRepeat As Literal = __BuildControlErrorRepeatMessageLiteral()
            parser.AddParsedSubObject(errorRepeat)
            ' Opens the div that holds both buttons side by side. It is closed right after the
            ' cancel button.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbCrLf & vbTab & vbTab & "<div class=""login_LogOnDivClass"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim registrationButtonControl As Button = __BuildControlRegistrationButton()
            parser.AddParsedSubObject(registrationButtonControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
            Dim cancelButtonControl As Button = __BuildControlCancelButton()
            parser.AddParsedSubObject(cancelButtonControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbCrLf & vbTab & vbTab))
            Dim footer As HtmlGenericControl = __BuildControlfooterDiv()
            parser.AddParsedSubObject(footer)
            ' Closes the main wrapper opened at the start of this method.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "</div>" & vbCrLf))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlmainBody() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("body")
            mainBody = ctrl
            ctrl.ID = "mainBody"
            Dim parser As IParserAccessor = ctrl
            ' This inline script is the first content of the body, so it runs before the form
            ' markup below is parsed.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"">" & vbCrLf & vbTab & "    registerUnloadTime();" & vbCrLf & vbTab & "</script>" & vbCrLf))
            ' The whole form, including all inputs and buttons, is nested inside this body.
            Dim form As HtmlForm = __BuildControlmainForm()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal pageControl As registrationpage_aspx)
            ' "auto" takes culture and UI culture from the browser's language header. For example,
            ' a request preferring German makes every GetLocalResourceObject call below return the
            ' German strings, if they exist.
            pageControl.Culture = "auto"
            pageControl.UICulture = "auto"
            ' The theme must be set before any builder calls ApplyStyleSheetSkin, or no skin would
            ' be found.
            pageControl.Theme = "DefaultTheme"
            ' Restores the browser's scroll position after a postback, so a user who clicks
            ' register at the bottom of the form stays near the buttons.
            pageControl.MaintainScrollPositionOnPostBack = True
            ' Applies the "auto" cultures now. Every resource lookup made by the builders below
            ' then resolves in the request's culture.
            InitializeCulture()
            Dim parser As IParserAccessor = pageControl
            ' Emits the doctype and the opening html element. The last literal in this method
            ' closes html, so head and body land between them.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            Dim head As HtmlHead = __BuildControlHead()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim body As HtmlGenericControl = __BuildControlmainBody()
            parser.AddParsedSubObject(body)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</html>"))
            ' Set last because Page.Title writes into the head built above. With no head in the
            ' tree, this assignment would have nowhere to go.
            pageControl.Title = Convert.ToString(Me.GetLocalResourceObject("RegistrationPageKey.Title"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base initialization runs first, then the whole control tree is built, so every
            ' control exists before Init and postback data loading.
            MyBase.FrameworkInitialize()
            __BuildControlTree(Me)
            ' Registers the files so that a change to any of them causes the page to be rebuilt on
            ' a later request.
            AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation for form, query string and cookie values. Posted text
            ' that looks like markup then raises an exception when the base page reads it, instead
            ' of reaching the handlers.
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Returns one fixed value for this page type. ASP.NET uses it when checking view state
            ' posted back to the page, so every instance must report the same number.
            Return 685459136
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            ' Adds nothing to the base pipeline. Init, postback handling, the button handlers and
            ' rendering all run inside this call.
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
