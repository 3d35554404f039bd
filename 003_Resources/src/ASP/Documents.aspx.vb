' Builds the server-side control tree for the document list page and connects it to the inherited
' Documents page logic. FrameworkInitialize sets culture and theme, then __BuildControlTree
' assembles head and body by calling builder methods that each create one control, store it in an
' inherited member where one exists, and nest its children in the order they render. Text and
' image paths come from global and local resource files, read under the request's UI culture. A
' GridView lists documents from an ObjectDataSource; its column templates are rebuilt for every
' row and read that row's data item through Eval in DataBinding handlers. Command buttons and row
' creation are routed to handlers of the base class.
Option Strict On
Option Explicit On
Imports Resources
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace Global.ASP
''' <summary>
''' Page handler for ~/Documents.aspx. Implementing IRequiresSessionState gives each request
''' read-write session access, and ASP.NET runs requests that share one session one after another
''' while this handler holds the session. Everything beyond building controls lives in the inherited
''' Documents class, whose members this class fills and whose handlers it subscribes.
''' </summary>
Public Class documents_aspx
    Inherits Torlatix.WelleLia.WebStations.Verification.Documents
    Implements System.Web.SessionState.IRequiresSessionState, System.Web.IHttpHandler

    ''' <summary>
    ''' Becomes True once the first instance has filled the two shared fields below, so later
    ''' constructors skip that work. Shared fields live per application domain, so an application
    ''' restart runs the setup again.
    ''' </summary>
    Private Shared __initialized As Boolean

    ''' <summary>
    ''' Shared string-resource pointer handed to the base page in FrameworkInitialize; the
    ''' constructor assigns it and nothing else in this class changes it.
    ''' </summary>
    Private Shared __stringResource As Object

    ''' <summary>
    ''' Wrapped dependency list built once in the constructor and attached to every instance in
    ''' FrameworkInitialize, so all instances pass the same object.
    ''' </summary>
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()> _
    Public Sub New()
        ' Set on every instance, before the shared setup. The base page uses the app-relative path
        ' to find this page's local resources for GetLocalResourceObject and to resolve relative
        ' URLs.
        MyBase.AppRelativeVirtualPath = "~/Documents.aspx"
        ' Runs the shared setup only for the first instance; the fields it writes are Shared, so
        ' every later request reuses them.
        If Not documents_aspx.__initialized Then
            documents_aspx.__stringResource = Nothing
            ' Dim dependencies(0) declares an upper bound of 0, which gives a one-element array
            ' that holds the page's own path.
            Dim dependencies(0) As String
            dependencies(0) = "~/Documents.aspx"
            ' Records the page file as the page's dependency in the wrapped form that
            ' AddWrappedFileDependencies expects later.
            documents_aspx.__fileDependencies = MyBase.GetWrappedFileDependencies(dependencies)
            ' Set only after both shared fields are assigned, so later instances go straight past
            ' the block.
            documents_aspx.__initialized = True
        End If
    End Sub

    ''' <summary>
    ''' Typed view of the request's profile. CType throws InvalidCastException if the profile object
    ''' is not a DefaultProfile and passes Nothing through unchanged.
    ''' </summary>
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    ''' <summary>
    ''' Typed access to the application object. The cast succeeds only when the running
    ''' HttpApplication is the global_asax type; otherwise CType throws InvalidCastException.
    ''' </summary>
    Protected ReadOnly Property ApplicationInstance() As global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, global_asax)
        End Get
    End Property

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control3() As HtmlMeta
        ' Builds the X-UA-Compatible meta tag that is added first in the head. IE=Edge asks the
        ' browser to use its newest document mode, and a tag of this kind is honored only near the
        ' top of the head.
        Dim ctrl As HtmlMeta = New HtmlMeta()
        CType(ctrl, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
        ctrl.Content = "IE=Edge"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control4() As HtmlTitle
        ' Empty title element. Because it sits inside a server-side head, the page Title property
        ' can fill it later.
        Dim ctrl As HtmlTitle = New HtmlTitle()
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control5() As HtmlLink
        Dim ctrl As HtmlLink = New HtmlLink()
        CType(ctrl, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
        ' Icon path from the NonLocalizedResources global file. Convert.ToString maps a Nothing
        ' result to an empty string, so the link then renders with an empty href instead of
        ' throwing.
        ctrl.Href = System.Convert.ToString(GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), System.Globalization.CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control6() As PlaceHolder
        ' Placeholder whose output comes entirely from __Render__control6. SetRenderMethodDelegate
        ' replaces normal child rendering, so anything later added to its Controls collection is
        ' handed to the delegate and not rendered automatically.
        Dim ctrl As PlaceHolder = New PlaceHolder()
        ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control6))
        Return ctrl
    End Function

    ''' <summary>
    ''' Render delegate for the placeholder above. It writes two script includes and a one-line
    ''' script that declares confirmDeleteText, which page scripts can read as a global variable.
    ''' </summary>
    Private Sub __Render__control6(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        ' The localized ConfirmDelete text is written into the page's script. It is fetched at
        ' render time, so it follows the request's UI culture.
        __w.Write(vbCrLf & vbTab & "<script type=""text/javascript"" src=""Scripts/jquery-1.7.2.min.js""></script>" & vbCrLf & vbTab & "<script type=""text/javascript"" src=""GlobalScripts.js""></script>" & vbCrLf & vbTab & "<script type=""text/javascript"">var confirmDeleteText = """)
        ' Write(Object) writes the value's text form. A missing resource returns Nothing, which
        ' writes nothing and leaves confirmDeleteText as an empty string.
        __w.Write(GetLocalResourceObject("ConfirmDelete"))
        __w.Write(""";</script>" & vbCrLf)
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control2() As HtmlHead
        ' Assembles the head. Children render in the order they are added: meta tag, title, icon
        ' link, the static script block, and finally the placeholder whose script defines
        ' confirmDeleteText after the other scripts have loaded.
        Dim ctrl As HtmlHead = New HtmlHead("head")
        Dim headMeta As HtmlMeta = Me.__BuildControl__control3()
        ' AddParsedSubObject appends each child to the head's Controls collection in call order,
        ' which is also the order of the HTML output.
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(headMeta)
        Dim headTitle As HtmlTitle = Me.__BuildControl__control4()
        parser.AddParsedSubObject(headTitle)
        Dim iconLink As HtmlLink = Me.__BuildControl__control5()
        parser.AddParsedSubObject(iconLink)
        ' Markup between server controls is carried as LiteralControl text and written verbatim.
        ' The tabs and line breaks only shape the emitted HTML, and DocumentListScripts.js is
        ' loaded here next to the shared scripts.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"" src=""Scripts/jquery-1.7.2.min.js""></script>" & vbCrLf & vbTab & "<script type=""text/javascript"" src=""Scripts/DocumentListScripts.js""></script>" & vbCrLf & "    <script type=""text/javascript"" src=""GlobalScripts.js""></script>" & vbCrLf & vbTab))
        Dim scriptHolder As PlaceHolder = Me.__BuildControl__control6()
        ' Added last so its inline script follows all script includes in the head.
        parser.AddParsedSubObject(scriptHolder)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlImage1() As Image
        Dim ctrl As Image = New Image()
        ' Storing the control in the inherited Image1 member gives the base page a direct
        ' reference to it before any property is set.
        Image1 = ctrl
        ' If a stylesheet theme is configured, ApplyStyleSheetSkin applies its skin values now,
        ' before the explicit ID, URL and text below, so those explicit values win over it.
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Image1"
        ' Logo path and alternate text come from the GlobalResources file, so both follow the
        ' request's UI culture.
        ctrl.ImageUrl = System.Convert.ToString(GetGlobalResourceObject("GlobalResources", "StationLogoImagePath"), System.Globalization.CultureInfo.CurrentCulture)
        ctrl.AlternateText = System.Convert.ToString(GetGlobalResourceObject("GlobalResources", "StationLogoText"), System.Globalization.CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlProjectLabel() As Literal
        Dim ctrl As Literal = New Literal()
        ' A Literal with no text. Whatever the inherited code puts in ProjectLabel.Text before
        ' render appears in the first header cell, written without a wrapping element.
        ProjectLabel = ctrl
        ctrl.ID = "ProjectLabel"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlOperatorNameLabel() As Literal
        Dim ctrl As Literal = New Literal()
        ' Same pattern as ProjectLabel: an empty Literal in the second header cell, filled through
        ' the inherited OperatorNameLabel member.
        OperatorNameLabel = ctrl
        ctrl.ID = "OperatorNameLabel"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlImage2() As Image
        Dim ctrl As Image = New Image()
        Image2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Image2"
        ' Triangle image inside the user menu cell. Its path comes from the non-localized file,
        ' while its alternate text comes from the localized GlobalResources file.
        ctrl.CssClass = "header_UserMenuTriangleClass"
        ctrl.ImageUrl = System.Convert.ToString(GetGlobalResourceObject("NonLocalizedResources", "ExpandTriangleImagePath"), System.Globalization.CultureInfo.CurrentCulture)
        ctrl.AlternateText = System.Convert.ToString(GetGlobalResourceObject("GlobalResources", "UserMenuText"), System.Globalization.CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlSelectProjectLink() As HyperLink
        Dim ctrl As HyperLink = New HyperLink()
        ' No NavigateUrl is set here, so the anchor has no href until code assigns one through the
        ' inherited SelectProjectLink member.
        SelectProjectLink = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "SelectProjectLink"
        ctrl.Text = System.Convert.ToString(GetGlobalResourceObject("GlobalResources", "SelectProject"), System.Globalization.CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlHyperLink1() As HyperLink
        Dim ctrl As HyperLink = New HyperLink()
        HyperLink1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "HyperLink1"
        ctrl.Text = System.Convert.ToString(GetGlobalResourceObject("GlobalResources", "LogOff"), System.Globalization.CultureInfo.CurrentCulture)
        ' Log-off link that is a plain navigation to the login page path from
        ' NonLocalizedResources; clicking it sends no postback to this page.
        ctrl.NavigateUrl = System.Convert.ToString(GetGlobalResourceObject("NonLocalizedResources", "LoginPagePath"), System.Globalization.CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlHyperLink2() As HyperLink
        Dim ctrl As HyperLink = New HyperLink()
        HyperLink2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "HyperLink2"
        ' The help link opens in a new window. Its URL is a local resource, so each UI culture can
        ' point to a different help page.
        ctrl.Target = "_blank"
        ctrl.CssClass = "header_LinkClass"
        ctrl.NavigateUrl = System.Convert.ToString(GetLocalResourceObject("HelpPath"), System.Globalization.CultureInfo.CurrentCulture)
        ctrl.Text = System.Convert.ToString(GetGlobalResourceObject("GlobalResources", "Help"), System.Globalization.CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlheaderDiv() As HtmlGenericControl
        ' Builds the page header: the logo, then a two-row table with project and operator names,
        ' the menu triangle spanning both rows, and the select-project and log-off links, followed
        ' by the user menu items holding the help link.
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        headerDiv = ctrl
        ctrl.ID = "headerDiv"
        Dim parser As IParserAccessor = ctrl
        ' HeaderScripts.js is included inside the header div itself, so it loads after the head
        ' scripts and before the header markup that follows it.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "<script type=""text/javascript"" src=""Scripts/HeaderScripts.js""></script>" & vbCrLf & vbTab & "    <div>" & vbCrLf & vbTab & vbTab & "    "))
        Dim logoImage As Image = Me.__BuildControlImage1()
        parser.AddParsedSubObject(logoImage)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "    </div>" & vbCrLf & vbTab & "    <div class=""header_UserTableDivClass"">" & vbCrLf & vbTab & vbTab & "    <table>" & vbCrLf & vbTab & vbTab & vbTab & "    <tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td class=""header_UserLabelClass"">"))
        Dim projectText As Literal = Me.__BuildControlProjectLabel()
        parser.AddParsedSubObject(projectText)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td class=""header_UserLabelClass"">"))
        Dim operatorText As Literal = Me.__BuildControlOperatorNameLabel()
        parser.AddParsedSubObject(operatorText)
        ' rowspan="2" makes the menu cell cover both table rows. The id userMenuDiv is plain
        ' markup, not a server ID, so it reaches the browser without a naming prefix.
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td rowspan=""2""><div id=""userMenuDiv"" class=""header_UserMenuDivClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "    "))
        Dim menuImage As Image = Me.__BuildControlImage2()
        parser.AddParsedSubObject(menuImage)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "    </div></td>" & vbCrLf & vbTab & vbTab & vbTab & "    </tr>" & vbCrLf & vbTab & vbTab & vbTab & "    <tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td class=""header_UserLabelClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "    "))
        Dim projectLink As HyperLink = Me.__BuildControlSelectProjectLink()
        parser.AddParsedSubObject(projectLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "    </td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td class=""header_UserLabelClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "    "))
        Dim logOffLink As HyperLink = Me.__BuildControlHyperLink1()
        parser.AddParsedSubObject(logOffLink)
        ' userMenuItemsDiv holds the help link. Like userMenuDiv, it is literal markup that script
        ' can find by its exact id.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "    </td>" & vbCrLf & vbTab & vbTab & vbTab & "    </tr>" & vbCrLf & vbTab & vbTab & "    </table>" & vbCrLf & vbTab & "    </div>" & vbCrLf & vbTab & "    <div id=""userMenuItemsDiv"" class=""header_UserMenuItemsDivClass"">" & vbCrLf & vbTab & vbTab & "    <div class=""header_LinkDivClass"">" & vbCrLf & vbTab & vbTab & vbTab & "    "))
        Dim helpLink As HyperLink = Me.__BuildControlHyperLink2()
        parser.AddParsedSubObject(helpLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "    </div>" & vbCrLf & vbTab & "    </div>" & vbCrLf & vbTab & "    <div class=""header_BottomLineDivClass""></div>" & vbCrLf & "    "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control7() As Literal
        Dim ctrl As Literal = New Literal()
        ' Back symbol text from local resources, placed just before the back link inside
        ' documents_BackDivClass.
        ctrl.Text = System.Convert.ToString(GetLocalResourceObject("BackSymbol"), System.Globalization.CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlBatchesPageLink() As HyperLink
        Dim ctrl As HyperLink = New HyperLink()
        ' Back link stored in the inherited BatchesPageLink member. As with the select-project
        ' link, no NavigateUrl is set here.
        BatchesPageLink = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.CssClass = "documents_BackLinkClass"
        ctrl.ID = "BatchesPageLink"
        ctrl.Text = System.Convert.ToString(GetLocalResourceObject("BackText"), System.Globalization.CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control8() As Label
        ' Page caption with no ID and no inherited member, so it can be reached only by walking
        ' the control tree.
        Dim ctrl As Label = New Label()
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.Text = System.Convert.ToString(GetLocalResourceObject("DocumentsHeader"), System.Globalization.CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlBatchNameLabel() As Label
        Dim ctrl As Label = New Label()
        ' Empty label next to the caption; its text is left for the inherited code to fill through
        ' BatchNameLabel.
        BatchNameLabel = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "BatchNameLabel"
        ctrl.CssClass = "documents_BatchNameClass"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlPropertiesButton() As LinkButton
        Dim ctrl As LinkButton = New LinkButton()
        ' First command button of the command row. The click is a LinkButton postback handled by
        ' the inherited PropertiesButtonClicked during postback event processing.
        PropertiesButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "PropertiesButton"
        ctrl.CssClass = "documents_CommandLinkClass"
        ctrl.Text = System.Convert.ToString(GetLocalResourceObject("PropertiesButton"), System.Globalization.CultureInfo.CurrentCulture)
        ' Removing before adding keeps exactly one subscription of the base handler. On this newly
        ' created button the removal finds nothing to remove.
        RemoveHandler ctrl.Click, AddressOf MyBase.PropertiesButtonClicked
        AddHandler ctrl.Click, AddressOf MyBase.PropertiesButtonClicked
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlPrioritySeparator1() As HtmlTableCell
        Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
        ' One-pixel spacer cell before the priority button. As a server control stored in an
        ' inherited member, setting its Visible to False removes it from the output, unlike the
        ' literal cells in the same row.
        PrioritySeparator1 = ctrl
        ctrl.ID = "PrioritySeparator1"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 1px;")
        Dim parser As IParserAccessor = ctrl
        ' The non-breaking space keeps the otherwise empty cell from collapsing.
        parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlPrioritySeparator2() As HtmlTableCell
        Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
        ' Second separator cell of the priority group, styled by
        ' documents_CommandTableSeparatorClass instead of an inline width.
        PrioritySeparator2 = ctrl
        ctrl.ID = "PrioritySeparator2"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "documents_CommandTableSeparatorClass")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlPriorityButton() As LinkButton
        Dim ctrl As LinkButton = New LinkButton()
        ' Priority command button, handled by the inherited PriorityButtonClicked and subscribed
        ' once by the Remove and Add pair below.
        PriorityButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "PriorityButton"
        ctrl.CssClass = "documents_CommandLinkClass"
        ctrl.Text = System.Convert.ToString(GetLocalResourceObject("PriorityButton"), System.Globalization.CultureInfo.CurrentCulture)
        RemoveHandler ctrl.Click, AddressOf MyBase.PriorityButtonClicked
        AddHandler ctrl.Click, AddressOf MyBase.PriorityButtonClicked
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlExceptionsButton() As LinkButton
        Dim ctrl As LinkButton = New LinkButton()
        ' Unlike the priority, stage and delete buttons, this one has no server-side separator
        ' cells. The row places a plain literal spacer cell before it instead.
        ExceptionsButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ExceptionsButton"
        ctrl.CssClass = "documents_CommandLinkClass"
        ctrl.Text = System.Convert.ToString(GetLocalResourceObject("ExceptionsButton"), System.Globalization.CultureInfo.CurrentCulture)
        RemoveHandler ctrl.Click, AddressOf MyBase.ExceptionsButtonClicked
        AddHandler ctrl.Click, AddressOf MyBase.ExceptionsButtonClicked
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlStageSeparator1() As HtmlTableCell
        Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
        ' Spacer cell of the stage group, built like PrioritySeparator1: one pixel wide, with a
        ' non-breaking space.
        StageSeparator1 = ctrl
        ctrl.ID = "StageSeparator1"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 1px;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlStageSeparator2() As HtmlTableCell
        Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
        ' Styled separator of the stage group, built like PrioritySeparator2.
        StageSeparator2 = ctrl
        ctrl.ID = "StageSeparator2"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "documents_CommandTableSeparatorClass")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlStageButton() As LinkButton
        Dim ctrl As LinkButton = New LinkButton()
        ' Stage command button, handled by the inherited StageButtonClicked.
        StageButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "StageButton"
        ctrl.CssClass = "documents_CommandLinkClass"
        ctrl.Text = System.Convert.ToString(GetLocalResourceObject("StageButton"), System.Globalization.CultureInfo.CurrentCulture)
        RemoveHandler ctrl.Click, AddressOf MyBase.StageButtonClicked
        AddHandler ctrl.Click, AddressOf MyBase.StageButtonClicked
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlDeleteSeparator1() As HtmlTableCell
        Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
        ' Spacer cell of the delete group, built like the other one-pixel separators.
        DeleteSeparator1 = ctrl
        ctrl.ID = "DeleteSeparator1"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 1px;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlDeleteSeparator2() As HtmlTableCell
        Dim ctrl As HtmlTableCell = New HtmlTableCell("td")
        ' Styled separator of the delete group.
        DeleteSeparator2 = ctrl
        ctrl.ID = "DeleteSeparator2"
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "documents_CommandTableSeparatorClass")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl("&nbsp;"))
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlDeleteButton() As LinkButton
        Dim ctrl As LinkButton = New LinkButton()
        ' Delete command button. The row check boxes from the selection column are posted with
        ' this click, so their checked state is available to the inherited DeleteButtonClicked.
        DeleteButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "DeleteButton"
        ctrl.CssClass = "documents_CommandLinkClass"
        ctrl.Text = System.Convert.ToString(GetLocalResourceObject("DeleteButton"), System.Globalization.CultureInfo.CurrentCulture)
        RemoveHandler ctrl.Click, AddressOf MyBase.DeleteButtonClicked
        AddHandler ctrl.Click, AddressOf MyBase.DeleteButtonClicked
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control10() As DataBoundLiteralControl
        ' Sized for two static strings and one bound string. These render interleaved as static 0,
        ' bound 0, static 1, so the EmptyBatch text sits between the two whitespace runs.
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & vbTab & vbTab & vbTab & vbTab)
        ctrl.SetStaticString(1, vbCrLf & vbTab & vbTab & vbTab)
        ' The bound string is filled only when DataBinding fires, which happens when the grid
        ' binds its empty-data row.
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control10
        Return ctrl
    End Function

    ''' <summary>
    ''' Fills the empty-data message from the local EmptyBatch resource. The message ignores the
    ''' data item, so the same text appears for any empty result.
    ''' </summary>
    Public Sub __DataBind__control10(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
        Dim container As GridViewRow = CType(target.BindingContainer, GridViewRow)
        target.SetDataBoundString(0, System.Convert.ToString(GetLocalResourceObject("EmptyBatch"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control9(ByVal __ctrl As Control)
        Dim boundText As DataBoundLiteralControl = Me.__BuildControl__control10()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(boundText)
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control11(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Right
        __ctrl.CssClass = "table_PagerClass"
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control15() As CheckBox
        ' The ID selectAllCheckBox is unique within the header row because GridViewRow is a naming
        ' container, and its rendered client ID carries the row's prefix.
        Dim ctrl As CheckBox = New CheckBox()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "selectAllCheckBox"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control14(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim selectAllBox As CheckBox = Me.__BuildControl__control15()
        parser.AddParsedSubObject(selectAllBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control17() As CheckBox
        ' Built once per data row. Each row gets its own isRowSelectedCheckBox, kept apart by the
        ' row's naming container, and its checked state is restored from posted form data on
        ' postback.
        Dim ctrl As CheckBox = New CheckBox()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "isRowSelectedCheckBox"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control19() As DataBoundLiteralControl
        ' Sized for one static and one bound string, but no static string is set, so only the Id
        ' text renders.
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(1, 1)
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control19
        Return ctrl
    End Function

    ''' <summary>
    ''' Eval resolves Id against the row's current data item and works only while data binding is in
    ''' progress. A null Id renders as an empty string through Convert.ToString.
    ''' </summary>
    Public Sub __DataBind__control19(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.SetDataBoundString(0, System.Convert.ToString(Eval("Id"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control18() As HtmlGenericControl
        ' Hidden div carrying the row's document Id as text. display:none keeps it out of the
        ' layout while client script, or server code using FindControl with this ID, can still
        ' read it.
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        ctrl.TemplateControl = Me
        ctrl.ID = "rowDocumentId"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display:none;")
        Dim boundText As DataBoundLiteralControl = Me.__BuildControl__control19()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(boundText)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control21() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(1, 1)
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control21
        Return ctrl
    End Function

    Public Sub __DataBind__control21(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.SetDataBoundString(0, System.Convert.ToString(Eval("TaskId"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control20() As HtmlGenericControl
        ' Same idea as the Id div but for TaskId, and without an ID, so server code can reach it
        ' only by its position among the cell's controls.
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        ctrl.TemplateControl = Me
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
        Dim boundText As DataBoundLiteralControl = Me.__BuildControl__control21()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(boundText)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control16(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim rowSelectBox As CheckBox = Me.__BuildControl__control17()
        parser.AddParsedSubObject(rowSelectBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim idDiv As HtmlGenericControl = Me.__BuildControl__control18()
        parser.AddParsedSubObject(idDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim taskIdDiv As HtmlGenericControl = Me.__BuildControl__control20()
        parser.AddParsedSubObject(taskIdDiv)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control13() As TemplateField
        Dim ctrl As TemplateField = New TemplateField()
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control14))
        ' CompiledBindableTemplateBuilder with Nothing as its extract method means the template
        ' supplies no values for two-way binding, so nothing in the row is written back through
        ' the data source.
        ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control16), Nothing)
        ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Center
        ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
        ' Fixed 20-pixel header width for the check-box column; the column carries no
        ' SortExpression, so it cannot be sorted.
        ctrl.HeaderStyle.Width = New Unit(20.0R, UnitType.Pixel)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control25() As Image
        ' Header icon of the priority column. It has no data binding, so its path is fixed for the
        ' whole page.
        Dim ctrl As Image = New Image()
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ImageUrl = System.Convert.ToString(GetGlobalResourceObject("NonLocalizedResources", "PriorityColumnImagePath"), System.Globalization.CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control24() As LinkButton
        ' Sort header. A LinkButton with CommandName Sort bubbles to the GridView, which sorts by
        ' the CommandArgument; with DataSourceID set, that expression reaches GetDocuments through
        ' the sortExpression parameter.
        Dim ctrl As LinkButton = New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.CommandName = "Sort"
        ctrl.CommandArgument = "Priority"
        Dim priorityImage As Image = Me.__BuildControl__control25()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(priorityImage)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control23(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim sortLink As LinkButton = Me.__BuildControl__control24()
        parser.AddParsedSubObject(sortLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control27() As Image
        ' Per-row priority icon; both its visibility and its URL are set in
        ' __DataBinding__control27.
        Dim ctrl As Image = New Image()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control27
        Return ctrl
    End Function

    ''' <summary>
    ''' CBool(Eval(...)) throws InvalidCastException for a DBNull value, while Nothing converts to
    ''' False and hides the icon. A null PriorityIconUrl becomes an empty ImageUrl through
    ''' Convert.ToString.
    ''' </summary>
    Public Sub __DataBinding__control27(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As Image = DirectCast(sender, Image)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.Visible = CBool(Eval("PriorityIconVisible"))
        target.ImageUrl = System.Convert.ToString(Eval("PriorityIconUrl"), System.Globalization.CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control26(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim priorityIcon As Image = Me.__BuildControl__control27()
        parser.AddParsedSubObject(priorityIcon)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control22() As TemplateField
        ' SortExpression Priority matches the header link's CommandArgument. The GridView compares
        ' this value with its current sort expression to decide whether a repeated click flips the
        ' direction.
        Dim ctrl As TemplateField = New TemplateField()
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control23))
        ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control26), Nothing)
        ctrl.SortExpression = "Priority"
        ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
        ctrl.HeaderStyle.Width = New Unit(50.0R, UnitType.Pixel)
        ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Center
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control30() As LinkButton
        ' Index sort link, with its caption from the GlobalResources file.
        Dim ctrl As LinkButton = New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.CommandName = "Sort"
        ctrl.CommandArgument = "Index"
        ctrl.CssClass = "table_HeaderClass"
        ctrl.Text = System.Convert.ToString(GetGlobalResourceObject("GlobalResources", "IndexColumn"), System.Globalization.CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control29(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim sortLink As LinkButton = Me.__BuildControl__control30()
        parser.AddParsedSubObject(sortLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control32() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(1, 1)
        ctrl.TemplateControl = Me
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control32
        Return ctrl
    End Function

    ''' <summary>
    ''' Convert.ToString with CurrentCulture uses default number formatting without group
    ''' separators, so an integer 1234 prints as 1234 in any culture.
    ''' </summary>
    Public Sub __DataBind__control32(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.SetDataBoundString(0, System.Convert.ToString(Eval("Index"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control31(ByVal __ctrl As Control)
        Dim boundText As DataBoundLiteralControl = Me.__BuildControl__control32()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(boundText)
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control28() As TemplateField
        Dim ctrl As TemplateField = New TemplateField()
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control29))
        ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control31), Nothing)
        ctrl.SortExpression = "Index"
        ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
        ctrl.HeaderStyle.Width = New Unit(50.0R, UnitType.Pixel)
        ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Center
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control35() As LinkButton
        Dim ctrl As LinkButton = New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.CommandName = "Sort"
        ctrl.CommandArgument = "TaskId"
        ctrl.CssClass = "table_HeaderClass"
        ctrl.Text = System.Convert.ToString(GetLocalResourceObject("TaskIdColumn"), System.Globalization.CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control34(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim sortLink As LinkButton = Me.__BuildControl__control35()
        parser.AddParsedSubObject(sortLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control37() As LinkButton
        Dim ctrl As LinkButton = New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "getTaskButton"
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control37
        ' MyBase.GetTask receives CommandEventArgs whose CommandArgument is the TaskId string set
        ' during binding. The button keeps that argument in its view state, so on postback it
        ' matches what the row showed.
        RemoveHandler ctrl.Command, AddressOf MyBase.GetTask
        AddHandler ctrl.Command, AddressOf MyBase.GetTask
        Return ctrl
    End Function

    ''' <summary>
    ''' Four row fields drive the link: OpenIdString as its text, TaskId as its argument, HasTask
    ''' for visibility and CanOpenTask for whether it can be clicked. With HasTask False no link
    ''' renders at all; with CanOpenTask False it renders without postback script.
    ''' </summary>
    Public Sub __DataBinding__control37(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As LinkButton = DirectCast(sender, LinkButton)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.Text = System.Convert.ToString(Eval("OpenIdString"), System.Globalization.CultureInfo.CurrentCulture)
        target.CommandArgument = System.Convert.ToString(Eval("TaskId"), System.Globalization.CultureInfo.CurrentCulture)
        target.Visible = CBool(Eval("HasTask"))
        target.Enabled = CBool(Eval("CanOpenTask"))
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control36(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim taskLink As LinkButton = Me.__BuildControl__control37()
        parser.AddParsedSubObject(taskLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control33() As TemplateField
        ' Task column: left-aligned header and values with no fixed width, sortable by TaskId.
        Dim ctrl As TemplateField = New TemplateField()
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control34))
        ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control36), Nothing)
        ctrl.SortExpression = "TaskId"
        ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
        ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Left
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control40() As LinkButton
        Dim ctrl As LinkButton = New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.CommandName = "Sort"
        ctrl.CommandArgument = "StageName"
        ctrl.CssClass = "table_HeaderClass"
        ctrl.Text = System.Convert.ToString(GetGlobalResourceObject("GlobalResources", "StageNameColumn"), System.Globalization.CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control39(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim sortLink As LinkButton = Me.__BuildControl__control40()
        parser.AddParsedSubObject(sortLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control42() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(1, 1)
        ctrl.TemplateControl = Me
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control42
        Return ctrl
    End Function

    ''' <summary>
    ''' Writes the row's StageName as the cell text; Convert.ToString maps a null name to an empty
    ''' cell.
    ''' </summary>
    Public Sub __DataBind__control42(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.SetDataBoundString(0, System.Convert.ToString(Eval("StageName"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control41(ByVal __ctrl As Control)
        Dim boundText As DataBoundLiteralControl = Me.__BuildControl__control42()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(boundText)
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control38() As TemplateField
        Dim ctrl As TemplateField = New TemplateField()
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control39))
        ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control41), Nothing)
        ctrl.SortExpression = "StageName"
        ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
        ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Left
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control45() As LinkButton
        Dim ctrl As LinkButton = New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.CommandName = "Sort"
        ctrl.CommandArgument = "PageCount"
        ctrl.CssClass = "table_HeaderClass"
        ctrl.Text = System.Convert.ToString(GetGlobalResourceObject("GlobalResources", "PagesColumn"), System.Globalization.CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control44(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim sortLink As LinkButton = Me.__BuildControl__control45()
        parser.AddParsedSubObject(sortLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control47() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(1, 1)
        ctrl.TemplateControl = Me
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control47
        Return ctrl
    End Function

    ''' <summary>
    ''' Writes the row's PageCount, formatted with the request's current culture.
    ''' </summary>
    Public Sub __DataBind__control47(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.SetDataBoundString(0, System.Convert.ToString(Eval("PageCount"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control46(ByVal __ctrl As Control)
        Dim boundText As DataBoundLiteralControl = Me.__BuildControl__control47()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(boundText)
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control43() As TemplateField
        Dim ctrl As TemplateField = New TemplateField()
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control44))
        ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control46), Nothing)
        ctrl.SortExpression = "PageCount"
        ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
        ctrl.HeaderStyle.Width = New Unit(100.0R, UnitType.Pixel)
        ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Right
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control50() As LinkButton
        Dim ctrl As LinkButton = New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.CommandName = "Sort"
        ctrl.CommandArgument = "Characters"
        ctrl.CssClass = "table_HeaderClass"
        ctrl.Text = System.Convert.ToString(GetLocalResourceObject("CharactersColumn"), System.Globalization.CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control49(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim sortLink As LinkButton = Me.__BuildControl__control50()
        parser.AddParsedSubObject(sortLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control52() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(1, 1)
        ctrl.TemplateControl = Me
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control52
        Return ctrl
    End Function

    ''' <summary>
    ''' Culture matters for non-integer values: if Characters held the Double 1.5, a request with
    ''' culture de-DE (set through Culture auto) would render 1,5.
    ''' </summary>
    Public Sub __DataBind__control52(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.SetDataBoundString(0, System.Convert.ToString(Eval("Characters"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control51(ByVal __ctrl As Control)
        Dim boundText As DataBoundLiteralControl = Me.__BuildControl__control52()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(boundText)
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control48() As TemplateField
        Dim ctrl As TemplateField = New TemplateField()
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control49))
        ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control51), Nothing)
        ctrl.SortExpression = "Characters"
        ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
        ctrl.HeaderStyle.Width = New Unit(100.0R, UnitType.Pixel)
        ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Right
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control55() As LinkButton
        Dim ctrl As LinkButton = New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.CommandName = "Sort"
        ctrl.CommandArgument = "UncertainCharacters"
        ctrl.CssClass = "table_HeaderClass"
        ctrl.Text = System.Convert.ToString(GetLocalResourceObject("UncertainCharactersColumn"), System.Globalization.CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control54(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim sortLink As LinkButton = Me.__BuildControl__control55()
        parser.AddParsedSubObject(sortLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control57() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(1, 1)
        ctrl.TemplateControl = Me
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control57
        Return ctrl
    End Function

    ''' <summary>
    ''' Writes the row's UncertainCharacters value, culture-formatted like the other numeric
    ''' columns.
    ''' </summary>
    Public Sub __DataBind__control57(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.SetDataBoundString(0, System.Convert.ToString(Eval("UncertainCharacters"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control56(ByVal __ctrl As Control)
        Dim boundText As DataBoundLiteralControl = Me.__BuildControl__control57()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(boundText)
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control53() As TemplateField
        Dim ctrl As TemplateField = New TemplateField()
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control54))
        ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control56), Nothing)
        ctrl.SortExpression = "UncertainCharacters"
        ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
        ctrl.HeaderStyle.Width = New Unit(100.0R, UnitType.Pixel)
        ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Right
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control60() As LinkButton
        Dim ctrl As LinkButton = New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.CommandName = "Sort"
        ctrl.CommandArgument = "CharactersForVerification"
        ctrl.CssClass = "table_HeaderClass"
        ctrl.Text = System.Convert.ToString(GetLocalResourceObject("CharactersForVerificationColumn"), System.Globalization.CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control59(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim sortLink As LinkButton = Me.__BuildControl__control60()
        parser.AddParsedSubObject(sortLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control62() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(1, 1)
        ctrl.TemplateControl = Me
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control62
        Return ctrl
    End Function

    ''' <summary>
    ''' Writes the row's CharactersForVerification value through the same Convert.ToString path.
    ''' </summary>
    Public Sub __DataBind__control62(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.SetDataBoundString(0, System.Convert.ToString(Eval("CharactersForVerification"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control61(ByVal __ctrl As Control)
        Dim boundText As DataBoundLiteralControl = Me.__BuildControl__control62()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(boundText)
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control58() As TemplateField
        Dim ctrl As TemplateField = New TemplateField()
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control59))
        ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control61), Nothing)
        ctrl.SortExpression = "CharactersForVerification"
        ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
        ctrl.HeaderStyle.Width = New Unit(100.0R, UnitType.Pixel)
        ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Right
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control65() As LinkButton
        Dim ctrl As LinkButton = New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.CommandName = "Sort"
        ctrl.CommandArgument = "HasErrors"
        ctrl.CssClass = "table_HeaderClass"
        ctrl.Text = System.Convert.ToString(GetLocalResourceObject("HasErrorsColumn"), System.Globalization.CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control64(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim sortLink As LinkButton = Me.__BuildControl__control65()
        parser.AddParsedSubObject(sortLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control67() As Image
        Dim ctrl As Image = New Image()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ImageUrl = System.Convert.ToString(GetGlobalResourceObject("NonLocalizedResources", "CheckImagePath"), System.Globalization.CultureInfo.CurrentCulture)
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control67
        Return ctrl
    End Function

    ''' <summary>
    ''' HasErrors True shows the check image and False hides it. A Nothing value also hides it,
    ''' while DBNull makes CBool throw.
    ''' </summary>
    Public Sub __DataBinding__control67(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As Image = DirectCast(sender, Image)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.Visible = CBool(Eval("HasErrors"))
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control66(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim errorImage As Image = Me.__BuildControl__control67()
        parser.AddParsedSubObject(errorImage)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control63() As TemplateField
        Dim ctrl As TemplateField = New TemplateField()
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control64))
        ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control66), Nothing)
        ctrl.SortExpression = "HasErrors"
        ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
        ctrl.HeaderStyle.Width = New Unit(100.0R, UnitType.Pixel)
        ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Center
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control70() As LinkButton
        Dim ctrl As LinkButton = New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.CommandName = "Sort"
        ctrl.CommandArgument = "Id"
        ctrl.CssClass = "table_HeaderClass"
        ctrl.Text = System.Convert.ToString(GetGlobalResourceObject("GlobalResources", "IdColumn"), System.Globalization.CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control69(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim sortLink As LinkButton = Me.__BuildControl__control70()
        parser.AddParsedSubObject(sortLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control72() As DataBoundLiteralControl
        Dim ctrl As DataBoundLiteralControl = New DataBoundLiteralControl(1, 1)
        ctrl.TemplateControl = Me
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control72
        Return ctrl
    End Function

    ''' <summary>
    ''' Same field as the hidden rowDocumentId div in the selection column, here shown as visible
    ''' cell text.
    ''' </summary>
    Public Sub __DataBind__control72(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.SetDataBoundString(0, System.Convert.ToString(Eval("Id"), System.Globalization.CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control71(ByVal __ctrl As Control)
        Dim boundText As DataBoundLiteralControl = Me.__BuildControl__control72()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(boundText)
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control68() As TemplateField
        Dim ctrl As TemplateField = New TemplateField()
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control69))
        ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control71), Nothing)
        ctrl.SortExpression = "Id"
        ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
        ctrl.HeaderStyle.Width = New Unit(50.0R, UnitType.Pixel)
        ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Center
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control76() As Image
        Dim ctrl As Image = New Image()
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ImageUrl = System.Convert.ToString(GetGlobalResourceObject("NonLocalizedResources", "NoAttachmentsImagePath"), System.Globalization.CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control75() As LinkButton
        Dim ctrl As LinkButton = New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.CommandName = "Sort"
        ctrl.CommandArgument = "HasAttachments"
        Dim attachmentsImage As Image = Me.__BuildControl__control76()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(attachmentsImage)
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control74(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim sortLink As LinkButton = Me.__BuildControl__control75()
        parser.AddParsedSubObject(sortLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control78() As Image
        Dim ctrl As Image = New Image()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ImageUrl = System.Convert.ToString(GetGlobalResourceObject("NonLocalizedResources", "NoAttachmentsImagePath"), System.Globalization.CultureInfo.CurrentCulture)
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control78
        Return ctrl
    End Function

    ''' <summary>
    ''' HasAttachments decides visibility alone: True shows the icon, and False or Nothing hides it.
    ''' </summary>
    Public Sub __DataBinding__control78(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim target As Image = DirectCast(sender, Image)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.Visible = CBool(Eval("HasAttachments"))
    End Sub

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control77(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim attachmentsIcon As Image = Me.__BuildControl__control78()
        parser.AddParsedSubObject(attachmentsIcon)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControl__control73() As TemplateField
        Dim ctrl As TemplateField = New TemplateField()
        ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control74))
        ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control77), Nothing)
        ctrl.SortExpression = "HasAttachments"
        ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
        ctrl.HeaderStyle.Width = New Unit(50.0R, UnitType.Pixel)
        ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Center
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControl__control12(ByVal __ctrl As DataControlFieldCollection)
        Dim selectColumn As TemplateField = Me.__BuildControl__control13()
        __ctrl.Add(selectColumn)
        Dim priorityColumn As TemplateField = Me.__BuildControl__control22()
        __ctrl.Add(priorityColumn)
        Dim indexColumn As TemplateField = Me.__BuildControl__control28()
        __ctrl.Add(indexColumn)
        Dim taskColumn As TemplateField = Me.__BuildControl__control33()
        __ctrl.Add(taskColumn)
        Dim stageColumn As TemplateField = Me.__BuildControl__control38()
        __ctrl.Add(stageColumn)
        Dim pagesColumn As TemplateField = Me.__BuildControl__control43()
        __ctrl.Add(pagesColumn)
        Dim charactersColumn As TemplateField = Me.__BuildControl__control48()
        __ctrl.Add(charactersColumn)
        Dim uncertainColumn As TemplateField = Me.__BuildControl__control53()
        __ctrl.Add(uncertainColumn)
        Dim verificationColumn As TemplateField = Me.__BuildControl__control58()
        __ctrl.Add(verificationColumn)
        Dim errorsColumn As TemplateField = Me.__BuildControl__control63()
        __ctrl.Add(errorsColumn)
        Dim idColumn As TemplateField = Me.__BuildControl__control68()
        __ctrl.Add(idColumn)
        Dim attachmentsColumn As TemplateField = Me.__BuildControl__control73()
        __ctrl.Add(attachmentsColumn)
    End Sub

    <DebuggerNonUserCode()> _
    Private Function __BuildControlDocumentTable() As GridView
        Dim ctrl As GridView = New GridView()
        ' The grid is stored in the inherited DocumentTable member before configuration, so the
        ' base page can work with the same instance.
        DocumentTable = ctrl
        ' SkinID selects the ItemTableSkin entry. It is set before ApplyStyleSheetSkin so that a
        ' stylesheet theme, if configured, uses the named skin; the DefaultTheme set on the page
        ' applies the same SkinID later.
        ctrl.SkinID = "ItemTableSkin"
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.EmptyDataTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control9))
        ctrl.ID = "DocumentTable"
        ' DataSourceID names a control by ID, and the GridView looks it up only when it binds.
        ' That is why the ObjectDataSource can be added to the form after the grid, as it is here;
        ' a mismatched ID fails at bind time with an exception.
        ctrl.DataSourceID = "CurrentDocumentDataSource"
        ctrl.CssClass = "table_TableClass"
        Me.__BuildControl__control11(ctrl.PagerStyle)
        ' The pager style and the columns are configured on the grid's own PagerStyle and Columns
        ' objects, not on copies.
        Me.__BuildControl__control12(ctrl.Columns)
        ' RowCreated fires for every row the grid creates, including header, data, pager and
        ' empty-data rows. It fires both during binding and when rows are rebuilt from view state
        ' on postback.
        RemoveHandler ctrl.RowCreated, AddressOf MyBase.RowCreated
        AddHandler ctrl.RowCreated, AddressOf MyBase.RowCreated
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlRefreshButton() As LinkButton
        Dim ctrl As LinkButton = New LinkButton()
        ' Refresh button below the grid, handled by the inherited RefreshButtonClicked.
        RefreshButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "RefreshButton"
        ctrl.Text = System.Convert.ToString(GetLocalResourceObject("RefreshButton"), System.Globalization.CultureInfo.CurrentCulture)
        RemoveHandler ctrl.Click, AddressOf MyBase.RefreshButtonClicked
        AddHandler ctrl.Click, AddressOf MyBase.RefreshButtonClicked
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlCurrentDocumentDataSource() As ObjectDataSource
        Dim ctrl As ObjectDataSource = New ObjectDataSource()
        ' Data source for the grid, stored in the inherited CurrentDocumentDataSource member.
        CurrentDocumentDataSource = ctrl
        ctrl.ID = "CurrentDocumentDataSource"
        ' The type and select method are resolved by reflection when the grid first selects data,
        ' so a renamed class or method fails only at that point, not at build time.
        ctrl.TypeName = "Torlatix.WelleLia.WebStations.Verification.DocumentListDataSource"
        ctrl.SelectMethod = "GetDocuments"
        ' GetDocuments must declare a parameter named sortExpression. It receives the column's
        ' sort expression with " DESC" appended for descending order: clicking the Priority header
        ' once passes "Priority", and clicking it again passes "Priority DESC".
        ctrl.SortParameterName = "sortExpression"
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlmainForm() As HtmlForm
        Dim ctrl As HtmlForm = New HtmlForm()
        mainForm = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "header_MainFormClass")
        ctrl.ID = "mainForm"
        Dim parser As IParserAccessor = ctrl
        ' The outer div and mainDiv wrap the whole form content; they are closed by the last
        ' literal of this method.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<div >" & vbCrLf & "<div id=""mainDiv"">" & vbCrLf & "    "))
        Dim header As HtmlGenericControl = Me.__BuildControlheaderDiv()
        parser.AddParsedSubObject(header)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<div class=""documents_BackDivClass"">" & vbCrLf & vbTab & vbTab))
        Dim backSymbol As Literal = Me.__BuildControl__control7()
        parser.AddParsedSubObject(backSymbol)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab))
        Dim backLink As HyperLink = Me.__BuildControlBatchesPageLink()
        parser.AddParsedSubObject(backLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "</div>" & vbCrLf & vbTab & "<div class=""documents_HeaderDivClass"">" & vbCrLf & vbTab & vbTab))
        Dim headerText As Label = Me.__BuildControl__control8()
        parser.AddParsedSubObject(headerText)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab))
        Dim batchText As Label = Me.__BuildControlBatchNameLabel()
        parser.AddParsedSubObject(batchText)
        ' The command row starts here. Its cells alternate between button cells and the separator
        ' cells built above, so hiding a button's group leaves the other cells in place.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "</div>" & vbCrLf & vbTab & "<div class=""documents_CommandTableDivClass"">" & vbCrLf & vbTab & vbTab & "<table class=""documents_CommandTableClass"">" & vbCrLf & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td class=""documents_CommandTableCellClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim propertiesLink As LinkButton = Me.__BuildControlPropertiesButton()
        parser.AddParsedSubObject(propertiesLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim prioritySeparatorCell1 As HtmlTableCell = Me.__BuildControlPrioritySeparator1()
        parser.AddParsedSubObject(prioritySeparatorCell1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim prioritySeparatorCell2 As HtmlTableCell = Me.__BuildControlPrioritySeparator2()
        parser.AddParsedSubObject(prioritySeparatorCell2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td class=""documents_CommandTableCellClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim priorityLink As LinkButton = Me.__BuildControlPriorityButton()
        parser.AddParsedSubObject(priorityLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td class=""documents_CommandTableCellClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim exceptionsLink As LinkButton = Me.__BuildControlExceptionsButton()
        parser.AddParsedSubObject(exceptionsLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim stageSeparatorCell1 As HtmlTableCell = Me.__BuildControlStageSeparator1()
        parser.AddParsedSubObject(stageSeparatorCell1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim stageSeparatorCell2 As HtmlTableCell = Me.__BuildControlStageSeparator2()
        parser.AddParsedSubObject(stageSeparatorCell2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td class=""documents_CommandTableCellClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim stageLink As LinkButton = Me.__BuildControlStageButton()
        parser.AddParsedSubObject(stageLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim deleteSeparatorCell1 As HtmlTableCell = Me.__BuildControlDeleteSeparator1()
        parser.AddParsedSubObject(deleteSeparatorCell1)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim deleteSeparatorCell2 As HtmlTableCell = Me.__BuildControlDeleteSeparator2()
        parser.AddParsedSubObject(deleteSeparatorCell2)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td class=""documents_CommandTableCellClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim deleteLink As LinkButton = Me.__BuildControlDeleteButton()
        parser.AddParsedSubObject(deleteLink)
        ' Closes the command table and opens the container div of the grid.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "</table>" & vbCrLf & vbTab & "</div>" & vbCrLf & vbTab & "<div class=""documents_DocumentTableDivClass"">" & vbCrLf & vbTab & vbTab))
        Dim documentGrid As GridView = Me.__BuildControlDocumentTable()
        parser.AddParsedSubObject(documentGrid)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "</div>" & vbCrLf & vbTab & "<div class=""documents_RefreshDivClass"">" & vbCrLf & vbTab & vbTab))
        Dim refreshLink As LinkButton = Me.__BuildControlRefreshButton()
        parser.AddParsedSubObject(refreshLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "</div>" & vbCrLf & vbTab))
        ' The data source renders no markup. Its position matters only because ID lookup searches
        ' the page's naming container, which this form does not change.
        Dim documentSource As ObjectDataSource = Me.__BuildControlCurrentDocumentDataSource()
        parser.AddParsedSubObject(documentSource)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</div>" & vbCrLf & "</div>" & vbCrLf))
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Function __BuildControlmainBody() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("body")
        mainBody = ctrl
        ctrl.ID = "mainBody"
        Dim parser As IParserAccessor = ctrl
        ' The inline call runs while the browser parses the body, before the form appears, so
        ' checkUnloadTime must come from one of the scripts loaded in the head.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"">" & vbCrLf & vbTab & "    checkUnloadTime();" & vbCrLf & vbTab & "</script>" & vbCrLf))
        Dim pageForm As HtmlForm = Me.__BuildControlmainForm()
        parser.AddParsedSubObject(pageForm)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Return ctrl
    End Function

    <DebuggerNonUserCode()> _
    Private Sub __BuildControlTree(ByVal __ctrl As documents_aspx)
        ' The value auto derives culture and UI culture from the browser's Accept-Language header.
        ' For example, a request with de-DE selects the de-DE local resources and German number
        ' formatting.
        __ctrl.Culture = "auto"
        __ctrl.UICulture = "auto"
        ' Theme must be set before PreInit completes. Its skins are applied after these builders
        ' run, so a theme skin can override properties the builders set.
        __ctrl.Theme = "DefaultTheme"
        ' Makes the page emit script that restores the scroll position after postbacks such as
        ' sort clicks or the command buttons.
        __ctrl.MaintainScrollPositionOnPostBack = True
        ' InitializeCulture applies the auto settings to the current thread. It must run before
        ' the builders below, because each GetLocalResourceObject and GetGlobalResourceObject call
        ' in them reads the current UI culture.
        Me.InitializeCulture()
        Dim parser As IParserAccessor = __ctrl
        ' Document type and html opening tag, written verbatim ahead of the head.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        Dim pageHead As HtmlHead = Me.__BuildControl__control2()
        parser.AddParsedSubObject(pageHead)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim pageBody As HtmlGenericControl = Me.__BuildControlmainBody()
        ' The body follows the head with a line break between them; the closing html tag comes
        ' after it.
        parser.AddParsedSubObject(pageBody)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</html>"))
    End Sub

    <DebuggerNonUserCode()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        ' Hands the shared string-resource pointer to the base page.
        MyBase.SetStringResourcePointer(documents_aspx.__stringResource, 0)
        ' Builds the whole control tree on this instance, so every control exists before view
        ' state and postback data are loaded.
        Me.__BuildControlTree(Me)
        ' Attaches the shared dependency list prepared in the constructor.
        MyBase.AddWrappedFileDependencies(documents_aspx.__fileDependencies)
        ' Turns on request validation. HttpRequest then checks Form, QueryString and Cookies
        ' values when they are first read and throws HttpRequestValidationException for input that
        ' looks like markup.
        MyBase.Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return -509021220
    End Function

    <DebuggerNonUserCode()> _
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
