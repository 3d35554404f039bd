' Builds the server control tree for a page where an operator picks a project and a role, and
' connects its controls to fields and event handlers declared on the base class.
' FrameworkInitialize calls __BuildControlTree, which sets culture and theme and then assembles
' the head and body from the __BuildControl functions. Each of those functions creates one
' control, stores it in a base-class field where one exists, and returns it so its caller can add
' it as a parsed child. Fixed markup between controls is added as LiteralControl text, so the
' order of AddParsedSubObject calls is the order of the rendered HTML. Shared fields hold the file
' dependency list, which the first constructor call builds and every later instance reuses.
Imports Resources
Namespace Global.ASP
    ''' <summary>
    ''' The page handler. IRequiresSessionState gives each request read-write session access, and
    ''' IHttpHandler lets the class serve requests directly through ProcessRequest.
    ''' </summary>
    Public Class selectprojectandrole_aspx
        Inherits Torlatix.WelleLia.WebStations.Verification.SelectProjectAndRole
        Implements System.Web.SessionState.IRequiresSessionState, System.Web.IHttpHandler

        ''' <summary>
        ''' Shared across all instances, so the dependency setup in New runs only on the first
        ''' construction in the application domain rather than on every request.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Stays Nothing and is passed to SetStringResourcePointer with a length of 0, so this page
        ''' registers no string resource block.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped dependency object built once from the page's .aspx path and then registered by
        ''' FrameworkInitialize on every instance, which ties the page to changes in that file.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' Set on every instance, outside the shared check, because each page object needs its
            ' own virtual path to resolve relative URLs and to locate its local resources for
            ' GetLocalResourceObject.
            MyBase.AppRelativeVirtualPath = "~/SelectProjectAndRole.aspx"
            If Not __initialized Then
                __stringResource = Nothing
                ' VB declares arrays by upper bound, so dependencies(0) has exactly one element,
                ' the page's own path.
                Dim dependencies(0) As String
                dependencies(0) = "~/SelectProjectAndRole.aspx"
                __fileDependencies = MyBase.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Typed view of the request's profile. CType throws InvalidCastException if the configured
        ''' profile is not a DefaultProfile.
        ''' </summary>
        Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
            Get
                Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
            End Get
        End Property

        ''' <summary>
        ''' Typed view of the running application object. It follows the same cast rule: it throws
        ''' if the instance is not global_asax.
        ''' </summary>
        Protected ReadOnly Property ApplicationInstance() As global_asax
            Get
                Return CType(Me.Context.ApplicationInstance, global_asax)
            End Get
        End Property

        ''' <summary>
        ''' The X-UA-Compatible meta with content IE=Edge asks the browser to use its most current
        ''' document mode.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As System.Web.UI.HtmlControls.HtmlMeta
            Dim meta As New System.Web.UI.HtmlControls.HtmlMeta()
            CType(meta, System.Web.UI.IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
            meta.Content = "IE=Edge"
            Return meta
        End Function

        ''' <summary>
        ''' Left empty here. Setting Page.Title at the end of __BuildControlTree writes into this
        ''' HtmlTitle, so the title text comes from the local PageKey.Title resource.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As System.Web.UI.HtmlControls.HtmlTitle
            Dim title As New System.Web.UI.HtmlControls.HtmlTitle()
            Return title
        End Function

        ''' <summary>
        ''' Tab icon link. Its href comes from the culture-independent NonLocalizedResources file.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As System.Web.UI.HtmlControls.HtmlLink
            Dim link As New System.Web.UI.HtmlControls.HtmlLink()
            CType(link, System.Web.UI.IAttributeAccessor).SetAttribute("rel", "shortcut icon")
            ' Convert.ToString with CurrentCulture turns the resource object into the string
            ' assigned to Href.
            link.Href = Convert.ToString(MyBase.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), System.Globalization.CultureInfo.CurrentCulture)
            Return link
        End Function

        ''' <summary>
        ''' Builds the head in order: meta, title, icon link, then script tags. Browsers run these
        ''' script tags in the order listed, so jQuery is loaded before SelectProjectScripts.js and
        ''' GlobalScripts.js run.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As System.Web.UI.HtmlControls.HtmlHead
            Dim head As New System.Web.UI.HtmlControls.HtmlHead("head")
            Dim meta As System.Web.UI.HtmlControls.HtmlMeta = __BuildControl__control3()
            ' AddParsedSubObject adds the child to the head's Controls collection, so each call
            ' appends the next rendered element.
            Dim parser As System.Web.UI.IParserAccessor = head
            parser.AddParsedSubObject(meta)
            Dim title As System.Web.UI.HtmlControls.HtmlTitle = __BuildControl__control4()
            parser.AddParsedSubObject(title)
            Dim link As System.Web.UI.HtmlControls.HtmlLink = __BuildControl__control5()
            parser.AddParsedSubObject(link)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & "<script type=""text/javascript"" src=""Scripts/jquery-1.7.2.min.js""></script>" & vbCrLf & vbTab & vbTab & "<script type=""text/javascript"" src=""Scripts/SelectProjectScripts.js""></script>" & vbCrLf & "        <script type=""text/javascript"" src=""GlobalScripts.js""></script>" & vbCrLf & vbTab))
            Return head
        End Function

        ''' <summary>
        ''' Station logo. The reference goes into the base-class field Image1 before any property is
        ''' set, so base-class code can reach the control.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlImage1() As System.Web.UI.WebControls.Image
            Dim logoImage As New System.Web.UI.WebControls.Image()
            Image1 = logoImage
            ' ApplyStyleSheetSkin applies the page's stylesheet-theme skin, if there is one,
            ' before the explicit properties below. Because of this order, the values set here
            ' override the skin's values.
            logoImage.ApplyStyleSheetSkin(Me)
            logoImage.ID = "Image1"
            logoImage.ImageUrl = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "StationLogoImagePath"), System.Globalization.CultureInfo.CurrentCulture)
            logoImage.AlternateText = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "StationLogoText"), System.Globalization.CultureInfo.CurrentCulture)
            Return logoImage
        End Function

        ''' <summary>
        ''' Created with no text. Whatever operator name it shows has to be assigned later through
        ''' the OperatorNameLabel field.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlOperatorNameLabel() As System.Web.UI.WebControls.Literal
            Dim nameLiteral As New System.Web.UI.WebControls.Literal()
            OperatorNameLabel = nameLiteral
            nameLiteral.ID = "OperatorNameLabel"
            Return nameLiteral
        End Function

        ''' <summary>
        ''' Expand triangle shown inside the client-side user menu cell. Its image path is
        ''' culture-independent, but its alternate text is localized.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlImage2() As System.Web.UI.WebControls.Image
            Dim triangleImage As New System.Web.UI.WebControls.Image()
            Image2 = triangleImage
            triangleImage.ApplyStyleSheetSkin(Me)
            triangleImage.ID = "Image2"
            triangleImage.CssClass = "header_UserMenuTriangleClass"
            triangleImage.ImageUrl = Convert.ToString(MyBase.GetGlobalResourceObject("NonLocalizedResources", "ExpandTriangleImagePath"), System.Globalization.CultureInfo.CurrentCulture)
            triangleImage.AlternateText = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "UserMenuText"), System.Globalization.CultureInfo.CurrentCulture)
            Return triangleImage
        End Function

        ''' <summary>
        ''' Log-off link. It simply navigates to the login page path taken from
        ''' NonLocalizedResources.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlHyperLink1() As System.Web.UI.WebControls.HyperLink
            Dim logOffLink As New System.Web.UI.WebControls.HyperLink()
            HyperLink1 = logOffLink
            logOffLink.ApplyStyleSheetSkin(Me)
            logOffLink.ID = "HyperLink1"
            logOffLink.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "LogOff"), System.Globalization.CultureInfo.CurrentCulture)
            logOffLink.NavigateUrl = Convert.ToString(MyBase.GetGlobalResourceObject("NonLocalizedResources", "LoginPagePath"), System.Globalization.CultureInfo.CurrentCulture)
            Return logOffLink
        End Function

        ''' <summary>
        ''' Help link. It opens in a new window because Target is _blank. Its URL is a local
        ''' resource, HelpPath, so each culture's resource file can point to a different help
        ''' location.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlHyperLink2() As System.Web.UI.WebControls.HyperLink
            Dim helpLink As New System.Web.UI.WebControls.HyperLink()
            HyperLink2 = helpLink
            helpLink.ApplyStyleSheetSkin(Me)
            helpLink.ID = "HyperLink2"
            helpLink.Target = "_blank"
            helpLink.CssClass = "header_LinkClass"
            helpLink.NavigateUrl = Convert.ToString(MyBase.GetLocalResourceObject("HelpPath"), System.Globalization.CultureInfo.CurrentCulture)
            helpLink.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "Help"), System.Globalization.CultureInfo.CurrentCulture)
            Return helpLink
        End Function

        ''' <summary>
        ''' Assembles the header div. The layout is a logo, then a two-row table: row one holds the
        ''' operator name and a menu cell spanning both rows, and row two holds the log-off link. A
        ''' hidden menu with the help link follows, then a bottom line. HeaderScripts.js is included
        ''' inside the div itself.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlheaderDiv() As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim header As New System.Web.UI.HtmlControls.HtmlGenericControl("div")
            headerDiv = header
            header.ID = "headerDiv"
            Dim parser As System.Web.UI.IParserAccessor = header
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "        <script type=""text/javascript"" src=""Scripts/HeaderScripts.js""></script>" & vbCrLf & vbTab & "    <div>" & vbCrLf & vbTab & vbTab & "    "))
            Dim logoImage As System.Web.UI.WebControls.Image = __BuildControlImage1()
            parser.AddParsedSubObject(logoImage)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & "    </div>" & vbCrLf & vbTab & "    <div class=""header_UserTableDivClass"">" & vbCrLf & vbTab & vbTab & "    <table>" & vbCrLf & vbTab & vbTab & vbTab & "    <tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td class=""header_UserLabelClass"">"))
            Dim nameLiteral As System.Web.UI.WebControls.Literal = __BuildControlOperatorNameLabel()
            parser.AddParsedSubObject(nameLiteral)
            ' userMenuDiv and userMenuItemsDiv are plain HTML ids rather than server controls, so
            ' client scripts can find them by these exact strings.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td rowspan=""2""><div id=""userMenuDiv"" class=""header_UserMenuDivClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "    "))
            Dim triangleImage As System.Web.UI.WebControls.Image = __BuildControlImage2()
            parser.AddParsedSubObject(triangleImage)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "    </div></td>" & vbCrLf & vbTab & vbTab & vbTab & "    </tr>" & vbCrLf & vbTab & vbTab & vbTab & "    <tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td class=""header_UserLabelClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "    "))
            Dim logOffLink As System.Web.UI.WebControls.HyperLink = __BuildControlHyperLink1()
            parser.AddParsedSubObject(logOffLink)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "    </td>" & vbCrLf & vbTab & vbTab & vbTab & "    </tr>" & vbCrLf & vbTab & vbTab & "    </table>" & vbCrLf & vbTab & "    </div>" & vbCrLf & vbTab & "    <div id=""userMenuItemsDiv"" class=""header_UserMenuItemsDivClass"">" & vbCrLf & vbTab & vbTab & "    <div class=""header_LinkDivClass"">" & vbCrLf & vbTab & vbTab & vbTab & "    "))
            Dim helpLink As System.Web.UI.WebControls.HyperLink = __BuildControlHyperLink2()
            parser.AddParsedSubObject(helpLink)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & "    </div>" & vbCrLf & vbTab & "    </div>" & vbCrLf & vbTab & "    <div class=""header_BottomLineDivClass""></div>" & vbCrLf & "    "))
            Return header
        End Function

        ''' <summary>
        ''' Top prompt text from the local PromptLabel.Text resource. It has no ID and no field, so
        ''' server code cannot change it after the build.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As System.Web.UI.WebControls.Literal
            Dim promptLiteral As New System.Web.UI.WebControls.Literal()
            promptLiteral.Text = Convert.ToString(MyBase.GetLocalResourceObject("PromptLabel.Text"), System.Globalization.CultureInfo.CurrentCulture)
            Return promptLiteral
        End Function

        ''' <summary>
        ''' Starts with the NoAvailableProjects message as its text. It therefore renders that
        ''' message unless code changes or hides it through the ErrorMessageLiteral field.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlErrorMessageLiteral() As System.Web.UI.WebControls.Literal
            Dim errorLiteral As New System.Web.UI.WebControls.Literal()
            ErrorMessageLiteral = errorLiteral
            errorLiteral.ID = "ErrorMessageLiteral"
            errorLiteral.Text = Convert.ToString(MyBase.GetLocalResourceObject("NoAvailableProjects"), System.Globalization.CultureInfo.CurrentCulture)
            Return errorLiteral
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As System.Web.UI.WebControls.Literal
            Dim projectPromptLiteral As New System.Web.UI.WebControls.Literal()
            projectPromptLiteral.Text = Convert.ToString(MyBase.GetLocalResourceObject("ProjectPromptLabel.Text"), System.Globalization.CultureInfo.CurrentCulture)
            Return projectPromptLiteral
        End Function

        ''' <summary>
        ''' Project list. AutoPostBack submits the form whenever the selection changes, which raises
        ''' SelectedIndexChanged on the server and runs ProjectChanged.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlProjectComboBox() As System.Web.UI.WebControls.DropDownList
            Dim projectList As New System.Web.UI.WebControls.DropDownList()
            ProjectComboBox = projectList
            projectList.ApplyStyleSheetSkin(Me)
            projectList.ID = "ProjectComboBox"
            projectList.CssClass = "select_ListClass"
            projectList.AutoPostBack = True
            ' RemoveHandler followed by AddHandler leaves exactly one ProjectChanged subscription,
            ' even if this wiring runs more than once on the same control.
            RemoveHandler projectList.SelectedIndexChanged, AddressOf ProjectChanged
            AddHandler projectList.SelectedIndexChanged, AddressOf ProjectChanged
            Return projectList
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As System.Web.UI.WebControls.Literal
            Dim rolePromptLiteral As New System.Web.UI.WebControls.Literal()
            rolePromptLiteral.Text = Convert.ToString(MyBase.GetLocalResourceObject("RolePromptLabel.Text"), System.Globalization.CultureInfo.CurrentCulture)
            Return rolePromptLiteral
        End Function

        ''' <summary>
        ''' Role list without AutoPostBack. Its selection reaches the server only with the next
        ''' postback, such as a Select or Refresh click.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlRoleComboBox() As System.Web.UI.WebControls.DropDownList
            Dim roleList As New System.Web.UI.WebControls.DropDownList()
            RoleComboBox = roleList
            roleList.ApplyStyleSheetSkin(Me)
            roleList.ID = "RoleComboBox"
            roleList.CssClass = "select_ListClass"
            Return roleList
        End Function

        ''' <summary>
        ''' Select button. Clicking it posts back and runs SelectButtonClicked, wired with the same
        ''' remove-then-add pattern so only one subscription exists.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlSelectButton() As System.Web.UI.WebControls.Button
            Dim selectBtn As New System.Web.UI.WebControls.Button()
            SelectButton = selectBtn
            selectBtn.ApplyStyleSheetSkin(Me)
            selectBtn.ID = "SelectButton"
            selectBtn.CssClass = "select_ButtonClass"
            selectBtn.Text = Convert.ToString(MyBase.GetLocalResourceObject("SelectButton"), System.Globalization.CultureInfo.CurrentCulture)
            RemoveHandler selectBtn.Click, AddressOf SelectButtonClicked
            AddHandler selectBtn.Click, AddressOf SelectButtonClicked
            Return selectBtn
        End Function

        ''' <summary>
        ''' Refresh button. Clicking it posts back and runs RefreshButtonClicked.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlRefreshButton() As System.Web.UI.WebControls.Button
            Dim refreshBtn As New System.Web.UI.WebControls.Button()
            RefreshButton = refreshBtn
            refreshBtn.ApplyStyleSheetSkin(Me)
            refreshBtn.ID = "RefreshButton"
            refreshBtn.CssClass = "select_ButtonClass"
            refreshBtn.Text = Convert.ToString(MyBase.GetLocalResourceObject("RefreshButton"), System.Globalization.CultureInfo.CurrentCulture)
            RemoveHandler refreshBtn.Click, AddressOf RefreshButtonClicked
            AddHandler refreshBtn.Click, AddressOf RefreshButtonClicked
            Return refreshBtn
        End Function

        ''' <summary>
        ''' The server form. The dropdowns and buttons must sit inside it, because ASP.NET raises an
        ''' error when those controls render outside a server form. Children are added in this
        ''' order: header, prompt, error message, project prompt and list, role prompt and list,
        ''' button table.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlmainForm() As System.Web.UI.HtmlControls.HtmlForm
            Dim form As New System.Web.UI.HtmlControls.HtmlForm()
            mainForm = form
            CType(form, System.Web.UI.IAttributeAccessor).SetAttribute("class", "header_MainFormClass")
            form.ID = "mainForm"
            Dim parser As System.Web.UI.IParserAccessor = form
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "    <div >" & vbCrLf & "    <div id=""mainDiv"">" & vbCrLf & "    "))
            Dim header As System.Web.UI.HtmlControls.HtmlGenericControl = __BuildControlheaderDiv()
            parser.AddParsedSubObject(header)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & "<div id=""outerDiv"" class=""select_OuterDivClass"">" & vbCrLf & vbTab & vbTab & "<div class=""select_PromptDivClass"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim promptLiteral As System.Web.UI.WebControls.Literal = __BuildControl__control6()
            parser.AddParsedSubObject(promptLiteral)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & "<div class=""select_ErrorMessageLiteralClass"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim errorLiteral As System.Web.UI.WebControls.Literal = __BuildControlErrorMessageLiteral()
            parser.AddParsedSubObject(errorLiteral)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & "<div class=""select_ProjectPromptDivClass"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim projectPromptLiteral As System.Web.UI.WebControls.Literal = __BuildControl__control7()
            parser.AddParsedSubObject(projectPromptLiteral)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab))
            Dim projectList As System.Web.UI.WebControls.DropDownList = __BuildControlProjectComboBox()
            parser.AddParsedSubObject(projectList)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & "<div class=""select_RolePromptDivClass"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim rolePromptLiteral As System.Web.UI.WebControls.Literal = __BuildControl__control8()
            parser.AddParsedSubObject(rolePromptLiteral)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab))
            Dim roleList As System.Web.UI.WebControls.DropDownList = __BuildControlRoleComboBox()
            parser.AddParsedSubObject(roleList)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & "<table class=""select_ButtonTableClass"" cellpadding=""0"" cellspacing=""0"">" & vbCrLf & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim selectBtn As System.Web.UI.WebControls.Button = __BuildControlSelectButton()
            parser.AddParsedSubObject(selectBtn)
            ' The &nbsp; cell and the width="1" cell keep a small gap between the two buttons and
            ' hold the refresh button's cell to its minimum width.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td width=""1"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim refreshBtn As System.Web.UI.WebControls.Button = __BuildControlRefreshButton()
            parser.AddParsedSubObject(refreshBtn)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "</table>" & vbCrLf & vbTab & "</div>" & vbCrLf & "    </div>" & vbCrLf & "    </div>" & vbCrLf))
            Return form
        End Function

        ''' <summary>
        ''' Body element. The inline script calling checkUnloadTime runs as soon as the browser
        ''' parses it, before the form exists. That function must therefore already be defined by a
        ''' script loaded in the head.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlmainBody() As System.Web.UI.HtmlControls.HtmlGenericControl
            Dim body As New System.Web.UI.HtmlControls.HtmlGenericControl("body")
            mainBody = body
            body.ID = "mainBody"
            Dim parser As System.Web.UI.IParserAccessor = body
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"">" & vbCrLf & vbTab & "    checkUnloadTime();" & vbCrLf & vbTab & "</script>" & vbCrLf))
            Dim form As System.Web.UI.HtmlControls.HtmlForm = __BuildControlmainForm()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
            Return body
        End Function

        ''' <summary>
        ''' Builds the whole page. Culture settings come first, so that every resource read below
        ''' uses the culture chosen for this request.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As selectprojectandrole_aspx)
            ' With "auto", Culture and UICulture are taken from the browser's Accept-Language
            ' header. For example, a request preferring de-DE reads the German resources when they
            ' exist.
            __ctrl.Culture = "auto"
            __ctrl.UICulture = "auto"
            ' Theme skins are applied later in the page lifecycle. Unlike the stylesheet skins
            ' applied through ApplyStyleSheetSkin, they take precedence over the properties set in
            ' this class.
            __ctrl.Theme = "DefaultTheme"
            ' Keeps the scroll position across postbacks, such as the automatic one after a
            ' project is chosen.
            __ctrl.MaintainScrollPositionOnPostBack = True
            ' Applies the Culture and UICulture values set just above to the current thread. It
            ' must run before the build functions call GetGlobalResourceObject and
            ' GetLocalResourceObject.
            Me.InitializeCulture()
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' Markup before the head: the XHTML Transitional doctype and the opening html tag.
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf & vbTab))
            Dim head As System.Web.UI.HtmlControls.HtmlHead = __BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf))
            Dim body As System.Web.UI.HtmlControls.HtmlGenericControl = __BuildControlmainBody()
            parser.AddParsedSubObject(body)
            parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</html>"))
            ' Must come after the head is added, because Page.Title writes into the head's
            ' HtmlTitle and needs that control to be in place.
            __ctrl.Title = Convert.ToString(MyBase.GetLocalResourceObject("PageKey.Title"), System.Globalization.CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Runs early in the page lifecycle, before Init. The order matters: base setup, string
        ''' resources, control tree, file dependencies, then input validation.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            MyBase.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            MyBase.AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation, so that reading form, query string or cookie values
            ' containing markup-like input raises HttpRequestValidationException.
            MyBase.Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a fixed value that identifies this page type to the Page base class. It stays
        ''' the same for every instance.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 1244544722
        End Function

        ''' <summary>
        ''' IHttpHandler entry point. It delegates to Page.ProcessRequest, which runs the full
        ''' lifecycle, including FrameworkInitialize and the event handlers wired above.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
