' Builds the control tree for the page at ~/SelectProjectAndTemplate.aspx and hands request
' processing to the base page class. FrameworkInitialize calls __BuildControlTree, which sets
' culture and theme and then nests the head and the body. The body holds a form with a header
' strip (logo, operator name, log-off and help links) and a selection area. The selection area has
' three drop-down lists (ProjectComboBox, BatchTypeComboBox, TemplateComboBox) and two buttons.
' Each __BuildControl function creates one control, stores named ones in the page member of the
' same name, and fills text and URLs from resources. Fixed markup between controls is added as
' LiteralControl text in exact render order.
Imports Resources
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls

Namespace Global.ASP
    ''' <summary>
    ''' The page implements IRequiresSessionState, so ASP.NET gives each request read/write session
    ''' access. Handlers for list changes and button clicks live in the base page and are attached
    ''' by the builder functions.
    ''' </summary>
    Public Class selectprojectandtemplate_aspx
        Inherits Torlatix.WelleLia.WebStations.Verification.SelectProjectAndTemplate
        Implements System.Web.SessionState.IRequiresSessionState, System.Web.IHttpHandler

        ''' <summary>
        ''' Shared by every instance in the application domain. It is set once by the first
        ''' constructor so later instances reuse the dependency array instead of rebuilding it.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Always Nothing. FrameworkInitialize passes it to SetStringResourcePointer with offset 0.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Holds the wrapped dependency list for the .aspx file. The constructor fills it once, and
        ''' FrameworkInitialize adds it on every request.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Sub New()
            ' The base page resolves local resources (GetLocalResourceObject) relative to this
            ' virtual path, so it must be set before any build function runs.
            MyBase.AppRelativeVirtualPath = "~/SelectProjectAndTemplate.aspx"
            ' Only the first instance pays for building the dependency list. Later instances skip
            ' this block because the flag is shared.
            If Not __initialized Then
                __stringResource = Nothing
                ' Dim dependencies(0) makes a one-element array (upper bound 0), holding just the
                ' page's own .aspx file.
                Dim dependencies(0) As String
                dependencies(0) = "~/SelectProjectAndTemplate.aspx"
                __fileDependencies = MyBase.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Casts the request's profile to DefaultProfile. CType throws InvalidCastException if the
        ''' configured profile is a different type.
        ''' </summary>
        Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
            Get
                Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
            End Get
        End Property

        ''' <summary>
        ''' Gives typed access to the application object. The cast throws if the running application
        ''' instance is not global_asax.
        ''' </summary>
        Protected ReadOnly Property ApplicationInstance() As global_asax
            Get
                Return CType(Me.Context.ApplicationInstance, global_asax)
            End Get
        End Property

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlMeta
            ' The meta is placed first in the head because Internet Explorer honours
            ' X-UA-Compatible only when it appears early. IE=Edge asks for the browser's newest
            ' document mode.
            Dim meta As HtmlMeta = New HtmlMeta()
            CType(meta, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
            meta.Content = "IE=Edge"
            Return meta
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlTitle
            ' The title is left empty here. __BuildControlTree assigns Page.Title from the local
            ' resource PageKey.Title after the tree exists, and this element gives that title a
            ' place in the head.
            Dim title As HtmlTitle = New HtmlTitle()
            Return title
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlLink
            Dim link As HtmlLink = New HtmlLink()
            CType(link, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
            ' Convert.ToString turns a missing resource (Nothing) into an empty string, so a
            ' missing TabIconPath yields an empty href rather than an exception.
            link.Href = System.Convert.ToString(MyBase.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), System.Globalization.CultureInfo.CurrentCulture)
            Return link
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlHead
            ' Uses HtmlHead rather than plain markup so the page has a server-side header, which
            ' Page.Title needs. Children are added in order: meta, title, icon link, then the
            ' script tags.
            Dim head As HtmlHead = New HtmlHead("head")
            Dim meta As HtmlMeta = __BuildControl__control3()
            Dim parser As IParserAccessor = head
            parser.AddParsedSubObject(meta)
            Dim title As HtmlTitle = __BuildControl__control4()
            parser.AddParsedSubObject(title)
            Dim link As HtmlLink = __BuildControl__control5()
            parser.AddParsedSubObject(link)
            ' The script tags are plain text, so their src paths are written exactly as given,
            ' relative to the page URL rather than resolved with ~.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "<script type=""text/javascript"" src=""Scripts/jquery-1.7.2.min.js""></script>" & vbCrLf & vbTab & vbTab & "<script type=""text/javascript"" src=""Scripts/SelectProjectScripts.js""></script>" & vbCrLf & "        <script type=""text/javascript"" src=""GlobalScripts.js""></script>" & vbCrLf & vbTab))
            Return head
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlImage1() As Image
            Dim logoImage As Image = New Image()
            ' Assigning the new control to Image1 before returning lets page code reach it by that
            ' member. The same pattern holds for every builder that assigns a named member.
            Image1 = logoImage
            ' ApplyStyleSheetSkin runs before the properties below are set, so any values set
            ' explicitly here override the skin's values for the same properties.
            logoImage.ApplyStyleSheetSkin(Me)
            logoImage.ID = "Image1"
            ' Image URL and alternate text come from the GlobalResources and NonLocalizedResources
            ' classes. They change with the UI culture chosen in __BuildControlTree, not with
            ' markup edits.
            logoImage.ImageUrl = System.Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "StationLogoImagePath"), System.Globalization.CultureInfo.CurrentCulture)
            logoImage.AlternateText = System.Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "StationLogoText"), System.Globalization.CultureInfo.CurrentCulture)
            Return logoImage
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlOperatorNameLabel() As Literal
            ' Has an ID but no text, so it renders nothing until code assigns its Text.
            Dim operatorLiteral As Literal = New Literal()
            OperatorNameLabel = operatorLiteral
            operatorLiteral.ID = "OperatorNameLabel"
            Return operatorLiteral
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlImage2() As Image
            Dim menuImage As Image = New Image()
            Image2 = menuImage
            menuImage.ApplyStyleSheetSkin(Me)
            menuImage.ID = "Image2"
            ' The CSS class header_UserMenuTriangleClass, together with the fixed ids userMenuDiv
            ' and userMenuItemsDiv in the surrounding markup, is what client script can use to
            ' find the user menu.
            menuImage.CssClass = "header_UserMenuTriangleClass"
            menuImage.ImageUrl = System.Convert.ToString(MyBase.GetGlobalResourceObject("NonLocalizedResources", "ExpandTriangleImagePath"), System.Globalization.CultureInfo.CurrentCulture)
            menuImage.AlternateText = System.Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "UserMenuText"), System.Globalization.CultureInfo.CurrentCulture)
            Return menuImage
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlHyperLink1() As HyperLink
            Dim logOffLink As HyperLink = New HyperLink()
            HyperLink1 = logOffLink
            logOffLink.ApplyStyleSheetSkin(Me)
            logOffLink.ID = "HyperLink1"
            logOffLink.Text = System.Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "LogOff"), System.Globalization.CultureInfo.CurrentCulture)
            ' The log-off link is an ordinary navigation to the page path in LoginEFormPagePath.
            ' It causes no postback, so no server handler runs when it is clicked.
            logOffLink.NavigateUrl = System.Convert.ToString(MyBase.GetGlobalResourceObject("NonLocalizedResources", "LoginEFormPagePath"), System.Globalization.CultureInfo.CurrentCulture)
            Return logOffLink
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlHyperLink2() As HyperLink
            Dim helpLink As HyperLink = New HyperLink()
            HyperLink2 = helpLink
            helpLink.ApplyStyleSheetSkin(Me)
            helpLink.ID = "HyperLink2"
            ' Target _blank opens the help page in a new window, so the selection page stays open
            ' with its current choices.
            helpLink.Target = "_blank"
            helpLink.CssClass = "header_LinkClass"
            ' The help URL is a local resource of this page, so each page can point at its own
            ' help. The link text is a shared global resource.
            helpLink.NavigateUrl = System.Convert.ToString(MyBase.GetLocalResourceObject("HelpPath"), System.Globalization.CultureInfo.CurrentCulture)
            helpLink.Text = System.Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "Help"), System.Globalization.CultureInfo.CurrentCulture)
            Return helpLink
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlheaderDiv() As HtmlGenericControl
            ' Builds the header as a server div so headerDiv can be reached from code. Its
            ' children alternate between fixed markup and the logo, operator name, menu image,
            ' log-off link and help link, in render order.
            Dim headerContainer As HtmlGenericControl = New HtmlGenericControl("div")
            headerDiv = headerContainer
            headerContainer.ID = "headerDiv"
            Dim parser As IParserAccessor = headerContainer
            ' The HeaderScripts.js tag sits inside the header div, so it loads only after the head
            ' scripts, in document order.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <script type=""text/javascript"" src=""Scripts/HeaderScripts.js""></script>" & vbCrLf & vbTab & "    <div>" & vbCrLf & vbTab & vbTab & "    "))
            Dim logoImage As Image = __BuildControlImage1()
            parser.AddParsedSubObject(logoImage)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "    </div>" & vbCrLf & vbTab & "    <div class=""header_UserTableDivClass"">" & vbCrLf & vbTab & vbTab & "    <table>" & vbCrLf & vbTab & vbTab & vbTab & "    <tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td class=""header_UserLabelClass"">"))
            Dim operatorLiteral As Literal = __BuildControlOperatorNameLabel()
            parser.AddParsedSubObject(operatorLiteral)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td rowspan=""2""><div id=""userMenuDiv"" class=""header_UserMenuDivClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "    "))
            Dim menuImage As Image = __BuildControlImage2()
            parser.AddParsedSubObject(menuImage)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "    </div></td>" & vbCrLf & vbTab & vbTab & vbTab & "    </tr>" & vbCrLf & vbTab & vbTab & vbTab & "    <tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td class=""header_UserLabelClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "    "))
            Dim logOffLink As HyperLink = __BuildControlHyperLink1()
            parser.AddParsedSubObject(logOffLink)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "    </td>" & vbCrLf & vbTab & vbTab & vbTab & "    </tr>" & vbCrLf & vbTab & vbTab & "    </table>" & vbCrLf & vbTab & "    </div>" & vbCrLf & vbTab & "    <div id=""userMenuItemsDiv"" class=""header_UserMenuItemsDivClass"">" & vbCrLf & vbTab & vbTab & "    <div class=""header_LinkDivClass"">" & vbCrLf & vbTab & vbTab & vbTab & "    "))
            Dim helpLink As HyperLink = __BuildControlHyperLink2()
            parser.AddParsedSubObject(helpLink)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "    </div>" & vbCrLf & vbTab & "    </div>" & vbCrLf & vbTab & "    <div class=""header_BottomLineDivClass""></div>" & vbCrLf & "    "))
            Return headerContainer
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As Literal
            Dim promptLiteral As Literal = New Literal()
            ' The prompt has no ID or member because it is never changed after construction; its
            ' text comes straight from the local resource PromptLabel.Text.
            promptLiteral.Text = System.Convert.ToString(MyBase.GetLocalResourceObject("PromptLabel.Text"), System.Globalization.CultureInfo.CurrentCulture)
            Return promptLiteral
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlErrorMessageLiteral() As Literal
            Dim errorLiteral As Literal = New Literal()
            ErrorMessageLiteral = errorLiteral
            errorLiteral.ID = "ErrorMessageLiteral"
            ' The error literal starts with the NoAvailableProjects message already in its Text.
            ' It shows that message unless page code changes Text or hides the control.
            errorLiteral.Text = System.Convert.ToString(MyBase.GetLocalResourceObject("NoAvailableProjects"), System.Globalization.CultureInfo.CurrentCulture)
            Return errorLiteral
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As Literal
            Dim projectPrompt As Literal = New Literal()
            projectPrompt.Text = System.Convert.ToString(MyBase.GetLocalResourceObject("ProjectPromptLabel.Text"), System.Globalization.CultureInfo.CurrentCulture)
            Return projectPrompt
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlProjectComboBox() As DropDownList
            Dim projectList As DropDownList = New DropDownList()
            ProjectComboBox = projectList
            projectList.ApplyStyleSheetSkin(Me)
            projectList.ID = "ProjectComboBox"
            projectList.CssClass = "select_ListClass"
            ' AutoPostBack makes a change of project submit the form at once, so ProjectChanged
            ' runs on the server during that postback.
            projectList.AutoPostBack = True
            ' Removing before adding keeps ProjectChanged subscribed exactly once. On a newly
            ' created list the removal does nothing.
            RemoveHandler projectList.SelectedIndexChanged, AddressOf MyBase.ProjectChanged
            AddHandler projectList.SelectedIndexChanged, AddressOf MyBase.ProjectChanged
            Return projectList
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As Literal
            Dim batchTypePrompt As Literal = New Literal()
            batchTypePrompt.Text = System.Convert.ToString(MyBase.GetLocalResourceObject("BatchTypePromptLabel.Text"), System.Globalization.CultureInfo.CurrentCulture)
            Return batchTypePrompt
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlBatchTypeComboBox() As DropDownList
            Dim batchTypeList As DropDownList = New DropDownList()
            BatchTypeComboBox = batchTypeList
            batchTypeList.ApplyStyleSheetSkin(Me)
            batchTypeList.ID = "BatchTypeComboBox"
            batchTypeList.CssClass = "select_ListClass"
            ' Like the project list, a change of batch type posts back immediately and raises
            ' BatchTypeChanged once, thanks to the remove-then-add pair below.
            batchTypeList.AutoPostBack = True
            RemoveHandler batchTypeList.SelectedIndexChanged, AddressOf MyBase.BatchTypeChanged
            AddHandler batchTypeList.SelectedIndexChanged, AddressOf MyBase.BatchTypeChanged
            Return batchTypeList
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As Literal
            Dim templatePrompt As Literal = New Literal()
            templatePrompt.Text = System.Convert.ToString(MyBase.GetLocalResourceObject("TemplatePromptLabel.Text"), System.Globalization.CultureInfo.CurrentCulture)
            Return templatePrompt
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlTemplateComboBox() As DropDownList
            ' The template list has neither AutoPostBack nor a change handler. Its selection
            ' reaches the server only with another postback, such as a click on the Select or
            ' Refresh button.
            Dim templateList As DropDownList = New DropDownList()
            TemplateComboBox = templateList
            templateList.ApplyStyleSheetSkin(Me)
            templateList.ID = "TemplateComboBox"
            templateList.CssClass = "select_ListClass"
            Return templateList
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlSelectButton() As Button
            Dim selectButtonControl As Button = New Button()
            SelectButton = selectButtonControl
            selectButtonControl.ApplyStyleSheetSkin(Me)
            selectButtonControl.ID = "SelectButton"
            selectButtonControl.CssClass = "select_ButtonClass"
            selectButtonControl.Text = System.Convert.ToString(MyBase.GetLocalResourceObject("SelectButton"), System.Globalization.CultureInfo.CurrentCulture)
            ' SelectButtonClicked is attached once per control instance. The remove-then-add pair
            ' avoids a double call if this function runs again for the same button.
            RemoveHandler selectButtonControl.Click, AddressOf MyBase.SelectButtonClicked
            AddHandler selectButtonControl.Click, AddressOf MyBase.SelectButtonClicked
            Return selectButtonControl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlRefreshButton() As Button
            Dim refreshButtonControl As Button = New Button()
            RefreshButton = refreshButtonControl
            refreshButtonControl.ApplyStyleSheetSkin(Me)
            refreshButtonControl.ID = "RefreshButton"
            refreshButtonControl.CssClass = "select_ButtonClass"
            refreshButtonControl.Text = System.Convert.ToString(MyBase.GetLocalResourceObject("RefreshButton"), System.Globalization.CultureInfo.CurrentCulture)
            ' RefreshButtonClicked is wired with the same remove-then-add pair, so one click
            ' raises one call.
            RemoveHandler refreshButtonControl.Click, AddressOf MyBase.RefreshButtonClicked
            AddHandler refreshButtonControl.Click, AddressOf MyBase.RefreshButtonClicked
            Return refreshButtonControl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlmainForm() As HtmlForm
            ' Every server control that posts back (both lists and both buttons) is placed inside
            ' this form. Moving one outside it would stop its events from reaching the server.
            Dim formControl As HtmlForm = New HtmlForm()
            mainForm = formControl
            ' The class attribute is set through IAttributeAccessor because HtmlForm has no
            ' CssClass property; the value is rendered as a plain HTML attribute.
            CType(formControl, IAttributeAccessor).SetAttribute("class", "header_MainFormClass")
            formControl.ID = "mainForm"
            Dim parser As IParserAccessor = formControl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    <div >" & vbCrLf & "    <div id=""mainDiv"">" & vbCrLf & "    "))
            ' The header is built inside the form, so the header controls render within the form
            ' element and ahead of the selection area.
            Dim headerContainer As HtmlGenericControl = __BuildControlheaderDiv()
            parser.AddParsedSubObject(headerContainer)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<div id=""outerDiv"" class=""select_OuterDivClass"">" & vbCrLf & vbTab & vbTab & "<div class=""select_PromptDivClass"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim promptLiteral As Literal = __BuildControl__control6()
            parser.AddParsedSubObject(promptLiteral)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & "<div class=""select_ErrorMessageLiteralClass"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim errorLiteral As Literal = __BuildControlErrorMessageLiteral()
            parser.AddParsedSubObject(errorLiteral)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & "<div class=""select_ProjectPromptDivClass"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim projectPrompt As Literal = __BuildControl__control7()
            parser.AddParsedSubObject(projectPrompt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab))
            Dim projectList As DropDownList = __BuildControlProjectComboBox()
            parser.AddParsedSubObject(projectList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "<div class=""select_RolePromptDivClass"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim batchTypePrompt As Literal = __BuildControl__control8()
            parser.AddParsedSubObject(batchTypePrompt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab))
            Dim batchTypeList As DropDownList = __BuildControlBatchTypeComboBox()
            parser.AddParsedSubObject(batchTypeList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "<div class=""select_RolePromptDivClass"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim templatePrompt As Literal = __BuildControl__control9()
            parser.AddParsedSubObject(templatePrompt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab))
            Dim templateList As DropDownList = __BuildControlTemplateComboBox()
            parser.AddParsedSubObject(templateList)
            ' The buttons sit in a one-row table: Select, a spacer cell holding a non-breaking
            ' space, then Refresh in a cell with width 1.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "<table class=""select_ButtonTableClass"" cellpadding=""0"" cellspacing=""0"">" & vbCrLf & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim selectButtonControl As Button = __BuildControlSelectButton()
            parser.AddParsedSubObject(selectButtonControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td width=""1"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim refreshButtonControl As Button = __BuildControlRefreshButton()
            parser.AddParsedSubObject(refreshButtonControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "</table>" & vbCrLf & vbTab & "</div>" & vbCrLf & "    </div>" & vbCrLf & "    </div>" & vbCrLf))
            Return formControl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Function __BuildControlmainBody() As HtmlGenericControl
            ' The body is a server control with ID mainBody so code can reach it. It wraps the
            ' inline script and the form.
            Dim bodyControl As HtmlGenericControl = New HtmlGenericControl("body")
            mainBody = bodyControl
            bodyControl.ID = "mainBody"
            Dim parser As IParserAccessor = bodyControl
            ' This inline script calls checkUnloadTime as soon as the browser reaches the start of
            ' the body, before the form is parsed.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"">" & vbCrLf & vbTab & "    checkUnloadTime();" & vbCrLf & vbTab & "</script>" & vbCrLf))
            Dim formControl As HtmlForm = __BuildControlmainForm()
            parser.AddParsedSubObject(formControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Return bodyControl
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As selectprojectandtemplate_aspx)
            ' With Culture and UICulture set to auto, InitializeCulture can take the language from
            ' the browser's Accept-Language header.
            __ctrl.Culture = "auto"
            __ctrl.UICulture = "auto"
            __ctrl.Theme = "DefaultTheme"
            ' Restoring the scroll position matters here because each list change causes a full
            ' postback.
            __ctrl.MaintainScrollPositionOnPostBack = True
            ' Runs before any build function, so every resource lookup in the tree below already
            ' uses the request's culture. Calling it later would fill text and URLs in the default
            ' culture.
            Me.InitializeCulture()
            Dim parser As IParserAccessor = __ctrl
            ' The doctype and opening html tag are fixed text, so they are emitted before the
            ' server head exactly as written.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf & vbTab))
            Dim head As HtmlHead = __BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim bodyControl As HtmlGenericControl = __BuildControlmainBody()
            parser.AddParsedSubObject(bodyControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</html>"))
            ' The page title is taken from the local resource PageKey.Title after the culture is
            ' set, so it is localized like the rest of the text.
            __ctrl.Title = System.Convert.ToString(MyBase.GetLocalResourceObject("PageKey.Title"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base initialization runs first, then the tree is built, then dependencies and
            ' validation are added; later steps assume the earlier ones have happened.
            MyBase.FrameworkInitialize()
            ' Registers the shared string-resource pointer, which is always Nothing, with offset
            ' 0.
            MyBase.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            ' Adds the page's own .aspx file as a dependency of the response, so cached output is
            ' dropped when that file changes.
            MyBase.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation. Later reads of form, query string or cookie values
            ' throw HttpRequestValidationException if they contain markup-like input.
            MyBase.Request.ValidateInput()
        End Sub

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -36170214
        End Function

        <System.Diagnostics.DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
