' Builds the whole control tree of the queue list page in code: the document head, a header with
' logo, user labels and menu links, buttons for postponed work and fetching a task, a panel for
' the current queue, and a sortable grid of queues fed by an ObjectDataSource. FrameworkInitialize
' drives everything by calling __BuildControlTree, which sets culture and theme first and then
' nests each __BuildControl function's result under its parent through
' IParserAccessor.AddParsedSubObject. Each build function that has an ID also stores its control
' in the matching page field, so page logic can read and change it later. Grid rows get their
' values through DataBinding handlers that call Eval on the current row's data item, and the sort
' header buttons raise "Sort" commands that the data source passes on to GetQueues.
Imports Resources
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Torlatix.WelleLia.WebStations.Verification

Namespace Global.ASP
    ''' <summary>
    ''' The page type that actually serves requests; it inherits the queue list page logic and the
    ''' field declarations that the build functions below fill, and IRequiresSessionState gives the
    ''' request read/write session access.
    ''' </summary>
    Public Class queuelist_aspx
        Inherits Torlatix.WelleLia.WebStations.Verification.QueueList
        Implements System.Web.SessionState.IRequiresSessionState, System.Web.IHttpHandler

        ''' <summary>
        ''' Shared by every instance of the page, so only the first construction in the application
        ''' domain computes the file dependencies; later instances reuse them.
        ''' </summary>
        Private Shared __initialized As Boolean

        Private Shared __stringResource As Object

        ''' <summary>
        ''' Holds the wrapped dependency list returned by GetWrappedFileDependencies;
        ''' FrameworkInitialize hands it back to AddWrappedFileDependencies on every request.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()> _
        Public Sub New()
            MyBase.New()
            ' Set on each instance because it is instance state; only the shared fields below are
            ' guarded by __initialized.
            Me.AppRelativeVirtualPath = "~/QueueList.aspx"
            If Not __initialized Then
                __stringResource = Nothing
                ' A one-element array, since the page depends on its own markup file alone.
                Dim dependencies(0) As String
                dependencies(0) = "~/QueueList.aspx"
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
        End Sub

        ''' <summary>
        ''' Typed view of the request's profile; CType throws InvalidCastException if the profile
        ''' object is not a DefaultProfile.
        ''' </summary>
        Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
            Get
                Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
            End Get
        End Property

        ''' <summary>
        ''' Typed view of the running application object; the cast fails if the application instance
        ''' is not the global_asax type.
        ''' </summary>
        Protected ReadOnly Property ApplicationInstance() As global_asax
            Get
                Return CType(Me.Context.ApplicationInstance, global_asax)
            End Get
        End Property

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control3() As HtmlMeta
            Dim __ctrl As New HtmlMeta()
            ' Goes through IAttributeAccessor because HtmlMeta has no property for http-equiv; the
            ' attribute is written out as given.
            CType(__ctrl, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
            __ctrl.Content = "IE=Edge"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control4() As HtmlTitle
            ' Left empty here; the page or base class can set its text later.
            Dim __ctrl As New HtmlTitle()
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control5() As HtmlLink
            Dim __ctrl As New HtmlLink()
            CType(__ctrl, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
            ' The icon path comes from the NonLocalizedResources global resource set, so it stays
            ' the same whatever the UI culture; Convert.ToString returns an empty string when the
            ' resource lookup yields Nothing.
            __ctrl.Href = System.Convert.ToString(GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CultureInfo.CurrentCulture)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control2() As HtmlHead
            ' The head must be a server control so that the DefaultTheme set in __BuildControlTree
            ' can add its stylesheet links to it.
            Dim __ctrl As New HtmlHead("head")
            Dim metaControl As HtmlMeta = Me.__BuildControl__control3()
            Dim __parser As IParserAccessor = __ctrl
            ' Children are added in render order: meta, title, icon link, then the script text, so
            ' the compatibility meta tag comes first in the head.
            __parser.AddParsedSubObject(metaControl)
            Dim titleControl As HtmlTitle = Me.__BuildControl__control4()
            __parser.AddParsedSubObject(titleControl)
            Dim linkControl As HtmlLink = Me.__BuildControl__control5()
            __parser.AddParsedSubObject(linkControl)
            ' The head markup after the link: the script includes, as literal text (the string
            ' resource it was read from is not in the tree).
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"" src=""Scripts/jquery-1.7.2.min.js""></script>" & vbCrLf & vbTab & "<script type=""text/javascript"" src=""GlobalScripts.js""></script>" & vbCrLf))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlImage1() As Image
            Dim __ctrl As New Image()
            ' Stored in the page field before any other property is set, so the field and the tree
            ' always refer to the same object.
            Image1 = __ctrl
            ' Skin defaults are applied first; every property assigned after this call overrides
            ' what the skin set.
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Image1"
            ' Both image path and alternate text are looked up in the localized GlobalResources
            ' set, so they follow the request's UI culture.
            __ctrl.ImageUrl = System.Convert.ToString(GetGlobalResourceObject("GlobalResources", "StationLogoImagePath"), CultureInfo.CurrentCulture)
            __ctrl.AlternateText = System.Convert.ToString(GetGlobalResourceObject("GlobalResources", "StationLogoText"), CultureInfo.CurrentCulture)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlProjectLabel() As Literal
            Dim __ctrl As New Literal()
            ' Given no text here; the page fills the project name at run time through this field.
            ProjectLabel = __ctrl
            __ctrl.ID = "ProjectLabel"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlOperatorNameLabel() As Literal
            Dim __ctrl As New Literal()
            ' Likewise filled at run time with the operator's name through this field.
            OperatorNameLabel = __ctrl
            __ctrl.ID = "OperatorNameLabel"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlImage2() As Image
            Dim __ctrl As New Image()
            Image2 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "Image2"
            ' The CSS class ties this image to the user menu styling; the menu's open and close
            ' behavior is outside this file.
            __ctrl.CssClass = "header_UserMenuTriangleClass"
            __ctrl.ImageUrl = System.Convert.ToString(GetGlobalResourceObject("NonLocalizedResources", "ExpandTriangleImagePath"), CultureInfo.CurrentCulture)
            __ctrl.AlternateText = System.Convert.ToString(GetGlobalResourceObject("GlobalResources", "UserMenuText"), CultureInfo.CurrentCulture)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlSelectProjectLink() As HyperLink
            Dim __ctrl As New HyperLink()
            SelectProjectLink = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "SelectProjectLink"
            __ctrl.Text = System.Convert.ToString(GetGlobalResourceObject("GlobalResources", "SelectProject"), CultureInfo.CurrentCulture)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlHyperLink1() As HyperLink
            Dim __ctrl As New HyperLink()
            HyperLink1 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "HyperLink1"
            __ctrl.Text = System.Convert.ToString(GetGlobalResourceObject("GlobalResources", "LogOff"), CultureInfo.CurrentCulture)
            ' Log off is a plain navigation link to the login page path from
            ' NonLocalizedResources, so it causes no postback.
            __ctrl.NavigateUrl = System.Convert.ToString(GetGlobalResourceObject("NonLocalizedResources", "LoginPagePath"), CultureInfo.CurrentCulture)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlHyperLink2() As HyperLink
            Dim __ctrl As New HyperLink()
            HyperLink2 = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "HyperLink2"
            ' Opens help in a new browser window; the help URL is a page-local resource and can
            ' differ per culture.
            __ctrl.Target = "_blank"
            __ctrl.CssClass = "header_LinkClass"
            __ctrl.NavigateUrl = System.Convert.ToString(Me.GetLocalResourceObject("HelpPath"), CultureInfo.CurrentCulture)
            __ctrl.Text = System.Convert.ToString(GetGlobalResourceObject("GlobalResources", "Help"), CultureInfo.CurrentCulture)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlheaderDiv() As HtmlGenericControl
            ' A server-side div so the page can reach the whole header through headerDiv.
            Dim __ctrl As New HtmlGenericControl("div")
            headerDiv = __ctrl
            __ctrl.ID = "headerDiv"
            Dim __parser As IParserAccessor = __ctrl
            ' Static markup and server controls alternate in the order they render; the literal
            ' strings hold the table structure, and each server control sits in one of its cells.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(2, vbTab) & "<script type=""text/javascript"" src=""Scripts/HeaderScripts.js""></script>" & vbCrLf & vbTab & "    <div>" & vbCrLf & StrDup(2, vbTab) & "    "))
            Dim logoImage As Image = Me.__BuildControlImage1()
            __parser.AddParsedSubObject(logoImage)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "    </div>" & vbCrLf & vbTab & "    <div class=""header_UserTableDivClass"">" & vbCrLf & StrDup(2, vbTab) & "    <table>" & vbCrLf & StrDup(3, vbTab) & "    <tr>" & vbCrLf & StrDup(4, vbTab) & "    <td class=""header_UserLabelClass"">"))
            Dim projectLiteral As Literal = Me.__BuildControlProjectLabel()
            __parser.AddParsedSubObject(projectLiteral)
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "    <td class=""header_UserLabelClass"">"))
            Dim operatorLiteral As Literal = Me.__BuildControlOperatorNameLabel()
            __parser.AddParsedSubObject(operatorLiteral)
            ' The user menu cell spans both table rows, so the triangle image stands beside the
            ' project and operator labels and the two links below them.
            __parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & StrDup(4, vbTab) & "    <td rowspan=""2""><div id=""userMenuDiv"" class=""header_UserMenuDivClass"">" & vbCrLf & StrDup(5, vbTab) & "    "))
            Dim menuImage As Image = Me.__BuildControlImage2()
            __parser.AddParsedSubObject(menuImage)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(4, vbTab) & "    </div></td>" & vbCrLf & StrDup(3, vbTab) & "    </tr>" & vbCrLf & StrDup(3, vbTab) & "    <tr>" & vbCrLf & StrDup(4, vbTab) & "    <td class=""header_UserLabelClass"">" & vbCrLf & StrDup(5, vbTab) & "    "))
            Dim selectProjectHyperLink As HyperLink = Me.__BuildControlSelectProjectLink()
            __parser.AddParsedSubObject(selectProjectHyperLink)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(4, vbTab) & "    </td>" & vbCrLf & StrDup(4, vbTab) & "    <td class=""header_UserLabelClass"">" & vbCrLf & StrDup(5, vbTab) & "    "))
            Dim logOffHyperLink As HyperLink = Me.__BuildControlHyperLink1()
            __parser.AddParsedSubObject(logOffHyperLink)
            ' After the table, userMenuItemsDiv holds the help link; its id must match what client
            ' script and CSS expect.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(4, vbTab) & "    </td>" & vbCrLf & StrDup(3, vbTab) & "    </tr>" & vbCrLf & StrDup(2, vbTab) & "    </table>" & vbCrLf & vbTab & "    </div>" & vbCrLf & vbTab & "    <div id=""userMenuItemsDiv"" class=""header_UserMenuItemsDivClass"">" & vbCrLf & StrDup(2, vbTab) & "    <div class=""header_LinkDivClass"">" & vbCrLf & StrDup(3, vbTab) & "    "))
            Dim helpHyperLink As HyperLink = Me.__BuildControlHyperLink2()
            __parser.AddParsedSubObject(helpHyperLink)
            ' Returns the header with the bottom line div, so mainForm can place it first inside
            ' mainDiv.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(2, vbTab) & "    </div>" & vbCrLf & vbTab & "    </div>" & vbCrLf & vbTab & "    <div class=""header_BottomLineDivClass""></div>" & vbCrLf & "    "))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlGoToPostponedButton() As LinkButton
            Dim __ctrl As New LinkButton()
            GoToPostponedButton = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "GoToPostponedButton"
            ' No text is set, so the label comes from the skin or from page code through the
            ' GoToPostponedButton field.
            __ctrl.CssClass = "queue_PostponedButtonClass"
            ' Removing before adding keeps GoToPostponedButtonClicked subscribed once on this
            ' instance, even if the same control were wired twice.
            RemoveHandler __ctrl.Click, AddressOf Me.GoToPostponedButtonClicked
            AddHandler __ctrl.Click, AddressOf Me.GoToPostponedButtonClicked
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlGetTaskButton() As Button
            Dim __ctrl As New Button()
            GetTaskButton = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "GetTaskButton"
            __ctrl.CssClass = "queue_GetTaskButtonClass"
            ' The button's caption is a page-local resource, so it is translated per culture
            ' together with the page.
            __ctrl.Text = System.Convert.ToString(Me.GetLocalResourceObject("GetTaskButton"), CultureInfo.CurrentCulture)
            RemoveHandler __ctrl.Click, AddressOf Me.GetTaskButtonClicked
            ' A click posts back and runs GetTaskButtonClicked during postback event handling,
            ' after the tree and view state are restored.
            AddHandler __ctrl.Click, AddressOf Me.GetTaskButtonClicked
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control6() As Literal
            Dim __ctrl As New Literal()
            ' No ID, so page code cannot reach this prompt; its text is fixed by the local
            ' resource at build time.
            __ctrl.Text = System.Convert.ToString(Me.GetLocalResourceObject("FromQueuePrompt"), CultureInfo.CurrentCulture)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlExpandImage() As Image
            Dim __ctrl As New Image()
            ExpandImage = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            ' Has no image URL here; page code sets it through ExpandImage, typically to show an
            ' expanded or collapsed state.
            __ctrl.ID = "ExpandImage"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlShowTableButton() As LinkButton
            Dim __ctrl As New LinkButton()
            ShowTableButton = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "ShowTableButton"
            Dim __parser As IParserAccessor = __ctrl
            ' The link button wraps a div holding the expand image, so clicking the image itself
            ' triggers the postback.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(8, vbTab) & "<div class=""queue_ExpandImageDivClass"">" & vbCrLf & StrDup(9, vbTab)))
            Dim expandImageControl As Image = Me.__BuildControlExpandImage()
            __parser.AddParsedSubObject(expandImageControl)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(8, vbTab) & "</div>" & vbCrLf & StrDup(7, vbTab)))
            RemoveHandler __ctrl.Click, AddressOf Me.ShowTableButtonClicked
            ' A click on the image or its surrounding div raises ShowTableButtonClicked.
            AddHandler __ctrl.Click, AddressOf Me.ShowTableButtonClicked
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCurrentQueueIcon() As Image
            Dim __ctrl As New Image()
            ' This icon and the four controls after it make up the current queue panel; all of
            ' them are empty until page code fills them through their fields.
            CurrentQueueIcon = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CurrentQueueIcon"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCurrentQueueNameLabel() As Literal
            Dim __ctrl As New Literal()
            CurrentQueueNameLabel = __ctrl
            __ctrl.ID = "CurrentQueueNameLabel"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCurrentQueueTaskCountLabel() As Literal
            Dim __ctrl As New Literal()
            CurrentQueueTaskCountLabel = __ctrl
            __ctrl.ID = "CurrentQueueTaskCountLabel"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCurrentQueuePersonalTaskCountLabel() As Literal
            Dim __ctrl As New Literal()
            CurrentQueuePersonalTaskCountLabel = __ctrl
            __ctrl.ID = "CurrentQueuePersonalTaskCountLabel"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlCurrentQueuePriorityIcon() As Image
            Dim __ctrl As New Image()
            CurrentQueuePriorityIcon = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "CurrentQueuePriorityIcon"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control8() As DataBoundLiteralControl
            ' Two static strings and one data-bound string render as static 0, bound 0, static 1;
            ' here that is a line break and tabs, the no-queues message, then another line break.
            Dim __ctrl As New DataBoundLiteralControl(2, 1)
            __ctrl.TemplateControl = Me
            __ctrl.SetStaticString(0, vbCrLf & StrDup(5, vbTab))
            __ctrl.SetStaticString(1, vbCrLf & StrDup(4, vbTab))
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control8
            Return __ctrl
        End Function

        ''' <summary>
        ''' Runs when the grid's empty-data row binds; it fills the bound slot with the
        ''' NoAvailableQueues local resource instead of any row value.
        ''' </summary>
        Public Sub __DataBind__control8(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
            ' The cast requires this control to live inside a GridViewRow, which holds for the
            ' empty data template it is built into.
            Dim Container As GridViewRow = DirectCast(target.BindingContainer, GridViewRow)
            target.SetDataBoundString(0, System.Convert.ToString(Me.GetLocalResourceObject("NoAvailableQueues"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control7(ByVal __ctrl As Control)
            Dim literalControl As DataBoundLiteralControl = Me.__BuildControl__control8()
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(literalControl)
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control12() As LinkButton
            Dim __ctrl As New LinkButton()
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.CssClass = "queue_QueueNameHeaderClass"
            ' CommandName "Sort" with argument "QueueName" makes the GridView sort by that
            ' expression when the header is clicked; clicking it again for the same column
            ' switches direction, and the expression becomes "QueueName DESC".
            __ctrl.CommandName = "Sort"
            __ctrl.CommandArgument = "QueueName"
            __ctrl.Text = System.Convert.ToString(GetGlobalResourceObject("GlobalResources", "QueueColumn"), CultureInfo.CurrentCulture)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control11(ByVal __ctrl As Control)
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(7, vbTab)))
            Dim sortButton As LinkButton = Me.__BuildControl__control12()
            __parser.AddParsedSubObject(sortButton)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab)))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control14() As Image
            Dim __ctrl As New Image()
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control14
            Return __ctrl
        End Function

        ''' <summary>
        ''' Runs once per grid row during data binding; Eval reads properties of that row's data
        ''' item by name.
        ''' </summary>
        Public Sub __DataBinding__control14(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As Image = DirectCast(sender, Image)
            Dim Container As IDataItemContainer = DirectCast(target.BindingContainer, IDataItemContainer)
            target.ImageUrl = System.Convert.ToString(Me.Eval("QueueImageUrl"), CultureInfo.CurrentCulture)
            ' DirectCast requires the value to be a boxed Boolean; a string such as "True" would
            ' throw InvalidCastException here.
            target.Visible = DirectCast(Me.Eval("QueueImageVisible"), Boolean)
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control15() As Label
            Dim __ctrl As New Label()
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            ' A non-breaking space keeps the spacer from rendering empty when it is shown in place
            ' of the queue image.
            __ctrl.Text = ChrW(160)
            CType(__ctrl, IAttributeAccessor).SetAttribute("style", "padding-right: 10px;")
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control15
            Return __ctrl
        End Function

        Public Sub __DataBinding__control15(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As Label = DirectCast(sender, Label)
            Dim Container As IDataItemContainer = DirectCast(target.BindingContainer, IDataItemContainer)
            ' The inverse of the image's visibility: with QueueImageVisible True the image shows
            ' and this spacer hides, with False only the spacer shows, so the name column lines up
            ' either way. Convert.ToBoolean also accepts strings such as "False", unlike the
            ' DirectCast used for the image.
            target.Visible = Not System.Convert.ToBoolean(Me.Eval("QueueImageVisible"))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control16() As LinkButton
            Dim __ctrl As New LinkButton()
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.CssClass = "queue_QueueNameLinkClass"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control16
            RemoveHandler __ctrl.Command, AddressOf Me.SelectQueue
            ' Uses Command rather than Click so SelectQueue receives the row's CommandName and
            ' CommandArgument set during binding.
            AddHandler __ctrl.Command, AddressOf Me.SelectQueue
            Return __ctrl
        End Function

        Public Sub __DataBinding__control16(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As LinkButton = DirectCast(sender, LinkButton)
            Dim Container As IDataItemContainer = DirectCast(target.BindingContainer, IDataItemContainer)
            target.Text = System.Convert.ToString(Me.Eval("QueueName"), CultureInfo.CurrentCulture)
            ' The row's stage type travels as the command name and its stage ids as the argument,
            ' so SelectQueue can tell which queue was clicked without reading the grid's data
            ' again.
            target.CommandName = System.Convert.ToString(Me.Eval("StageTypeString"), CultureInfo.CurrentCulture)
            target.CommandArgument = System.Convert.ToString(Me.Eval("StageIdsString"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control13(ByVal __ctrl As Control)
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(7, vbTab) & "<div style=""width: 355px;"">" & vbCrLf & StrDup(8, vbTab) & "<span style=""padding-right: 5px;"">" & vbCrLf & StrDup(9, vbTab)))
            Dim queueImage As Image = Me.__BuildControl__control14()
            __parser.AddParsedSubObject(queueImage)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(9, vbTab)))
            Dim spacerLabel As Label = Me.__BuildControl__control15()
            __parser.AddParsedSubObject(spacerLabel)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(8, vbTab) & "</span>" & vbCrLf & StrDup(8, vbTab)))
            Dim queueNameButton As LinkButton = Me.__BuildControl__control16()
            __parser.AddParsedSubObject(queueNameButton)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(7, vbTab) & "</div>" & vbCrLf & StrDup(6, vbTab)))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control10() As TemplateField
            Dim __ctrl As New TemplateField()
            ' The header template is built fresh for every header row through this delegate; the
            ' item template is bindable, with no extraction method passed.
            __ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control11))
            __ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control13), Nothing)
            __ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            __ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            ' Must equal the header button's CommandArgument so the grid's sort state and the data
            ' source's sort expression agree.
            __ctrl.SortExpression = "QueueName"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control19() As LinkButton
            Dim __ctrl As New LinkButton()
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.CssClass = "queue_QueueTotalHeaderClass"
            __ctrl.CommandName = "Sort"
            ' Sorts the total column by "FormedTaskCount", while the cells show
            ' "FormedTaskCountString", so sorting follows the numeric field and not the display
            ' text.
            __ctrl.CommandArgument = "FormedTaskCount"
            __ctrl.Text = System.Convert.ToString(GetGlobalResourceObject("GlobalResources", "TotalColumn"), CultureInfo.CurrentCulture)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control18(ByVal __ctrl As Control)
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(7, vbTab)))
            Dim sortButton As LinkButton = Me.__BuildControl__control19()
            __parser.AddParsedSubObject(sortButton)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab)))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control21() As Literal
            Dim __ctrl As New Literal()
            __ctrl.TemplateControl = Me
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control21
            Return __ctrl
        End Function

        ''' <summary>
        ''' Shows the total as plain text only for users whose role lacks the ExploreQueues
        ''' permission.
        ''' </summary>
        Public Sub __DataBinding__control21(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As Literal = DirectCast(sender, Literal)
            Dim Container As IDataItemContainer = DirectCast(target.BindingContainer, IDataItemContainer)
            target.Text = System.Convert.ToString(Me.Eval("FormedTaskCountString"), CultureInfo.CurrentCulture)
            ' Exactly one of this literal and the link built in __BuildControl__control22 is
            ' visible per row: without ExploreQueues the count is plain text, with it the count
            ' becomes a link.
            target.Visible = Not UserSettings.UserRole.HasAnyPermission(RolePermissions.ExploreQueues)
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control22() As LinkButton
            Dim __ctrl As New LinkButton()
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.CssClass = "queue_CountCellClass"
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control22
            RemoveHandler __ctrl.Command, AddressOf Me.ExploreButtonClicked
            AddHandler __ctrl.Command, AddressOf Me.ExploreButtonClicked
            Return __ctrl
        End Function

        Public Sub __DataBinding__control22(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As LinkButton = DirectCast(sender, LinkButton)
            Dim Container As IDataItemContainer = DirectCast(target.BindingContainer, IDataItemContainer)
            ' Same count text as the plain literal, so switching permission changes only whether
            ' the number can be clicked.
            target.Text = System.Convert.ToString(Me.Eval("FormedTaskCountString"), CultureInfo.CurrentCulture)
            ' ExploredQueueString is passed as the command name and the stage ids as the argument,
            ' so ExploreButtonClicked receives both from the CommandEventArgs.
            target.CommandName = System.Convert.ToString(Me.Eval("ExploredQueueString"), CultureInfo.CurrentCulture)
            target.CommandArgument = System.Convert.ToString(Me.Eval("StageIdsString"), CultureInfo.CurrentCulture)
            ' A queue with no tasks shows its count as a disabled link, so nothing can be explored
            ' for it; DirectCast again needs a real Boolean.
            target.Enabled = DirectCast(Me.Eval("QueueHasTasks"), Boolean)
            target.Visible = UserSettings.UserRole.HasAnyPermission(RolePermissions.ExploreQueues)
        End Sub

        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control20(ByVal __ctrl As Control)
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(7, vbTab) & "<span class=""queue_CountCellClass"">" & vbCrLf & StrDup(8, vbTab)))
            Dim countLiteral As Literal = Me.__BuildControl__control21()
            __parser.AddParsedSubObject(countLiteral)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(7, vbTab) & "</span>" & vbCrLf & StrDup(7, vbTab)))
            Dim exploreButton As LinkButton = Me.__BuildControl__control22()
            __parser.AddParsedSubObject(exploreButton)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab)))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control17() As TemplateField
            Dim __ctrl As New TemplateField()
            __ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control18))
            __ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control20), Nothing)
            __ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Center
            __ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
            ' Must match the header's "FormedTaskCount" argument so the grid knows which column is
            ' currently sorted.
            __ctrl.SortExpression = "FormedTaskCount"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control26() As Image
            Dim __ctrl As New Image()
            __ctrl.ApplyStyleSheetSkin(Me)
            ' The personal-task column header is an icon rather than text, so the link's ToolTip
            ' below carries the column name.
            __ctrl.ImageUrl = System.Convert.ToString(GetGlobalResourceObject("NonLocalizedResources", "PersonalTaskImagePath"), CultureInfo.CurrentCulture)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control25() As LinkButton
            Dim __ctrl As New LinkButton()
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.CommandName = "Sort"
            ' Sorting this column passes "PersonalTaskCount" (or "PersonalTaskCount DESC" on a
            ' repeated click) to GetQueues.
            __ctrl.CommandArgument = "PersonalTaskCount"
            Dim headerImage As Image = Me.__BuildControl__control26()
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(headerImage)
            __ctrl.ToolTip = System.Convert.ToString(GetGlobalResourceObject("GlobalResources", "PersonalTaskCountColumn"), CultureInfo.CurrentCulture)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control24(ByVal __ctrl As Control)
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(7, vbTab) & "<div style=""width: 40px;"">" & vbCrLf & StrDup(8, vbTab)))
            Dim sortButton As LinkButton = Me.__BuildControl__control25()
            __parser.AddParsedSubObject(sortButton)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(7, vbTab) & "</div>" & vbCrLf & StrDup(6, vbTab)))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control28() As DataBoundLiteralControl
            Dim __ctrl As New DataBoundLiteralControl(2, 1)
            __ctrl.TemplateControl = Me
            ' Static parts wrap the bound count in a span, e.g. a count string of "3" renders as
            ' the span opening tag, 3, and the closing tag.
            __ctrl.SetStaticString(0, "<span class=""queue_CountCellClass"">")
            __ctrl.SetStaticString(1, "</span>")
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBind__control28
            Return __ctrl
        End Function

        ''' <summary>
        ''' Fills the single bound slot with the row's PersonalTaskCountString during each row's
        ''' binding.
        ''' </summary>
        Public Sub __DataBind__control28(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
            Dim Container As IDataItemContainer = DirectCast(target.BindingContainer, IDataItemContainer)
            target.SetDataBoundString(0, System.Convert.ToString(Me.Eval("PersonalTaskCountString"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control27(ByVal __ctrl As Control)
            Dim literalControl As DataBoundLiteralControl = Me.__BuildControl__control28()
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(literalControl)
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control23() As TemplateField
            Dim __ctrl As New TemplateField()
            __ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control24))
            __ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control27), Nothing)
            __ctrl.SortExpression = "PersonalTaskCount"
            __ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
            __ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Center
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control32() As Image
            Dim __ctrl As New Image()
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ImageUrl = System.Convert.ToString(GetGlobalResourceObject("NonLocalizedResources", "PriorityColumnImagePath"), CultureInfo.CurrentCulture)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control31() As LinkButton
            Dim __ctrl As New LinkButton()
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.CommandName = "Sort"
            ' Sorting by priority uses "MaxPriority", while the cell shows an icon chosen by the
            ' data item.
            __ctrl.CommandArgument = "MaxPriority"
            Dim headerImage As Image = Me.__BuildControl__control32()
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(headerImage)
            __ctrl.ToolTip = System.Convert.ToString(GetGlobalResourceObject("GlobalResources", "PriorityColumn"), CultureInfo.CurrentCulture)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control30(ByVal __ctrl As Control)
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(7, vbTab) & "<div style=""width: 25px;"">" & vbCrLf & StrDup(8, vbTab)))
            Dim sortButton As LinkButton = Me.__BuildControl__control31()
            __parser.AddParsedSubObject(sortButton)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(7, vbTab) & "</div>" & vbCrLf & StrDup(6, vbTab)))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control34() As Image
            Dim __ctrl As New Image()
            __ctrl.TemplateControl = Me
            __ctrl.ApplyStyleSheetSkin(Me)
            AddHandler __ctrl.DataBinding, AddressOf Me.__DataBinding__control34
            Return __ctrl
        End Function

        Public Sub __DataBinding__control34(ByVal sender As Object, ByVal e As EventArgs)
            Dim target As Image = DirectCast(sender, Image)
            Dim Container As IDataItemContainer = DirectCast(target.BindingContainer, IDataItemContainer)
            ' Rows without a priority icon hide the image; the value must be a Boolean, as in the
            ' other DirectCast bindings.
            target.Visible = DirectCast(Me.Eval("MaxPriorityIconVisible"), Boolean)
            target.ImageUrl = System.Convert.ToString(Me.Eval("MaxPriorityIconUrl"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control33(ByVal __ctrl As Control)
            Dim __parser As IParserAccessor = __ctrl
            ' The fixed-width div keeps the priority column the same width whether or not a row
            ' shows an icon.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(7, vbTab) & "<div style=""width: 58px; padding-left: 5px;"">" & vbCrLf & StrDup(8, vbTab)))
            Dim priorityImage As Image = Me.__BuildControl__control34()
            __parser.AddParsedSubObject(priorityImage)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(7, vbTab) & "</div>" & vbCrLf & StrDup(6, vbTab)))
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control29() As TemplateField
            Dim __ctrl As New TemplateField()
            __ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control30))
            __ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control33), Nothing)
            __ctrl.SortExpression = "MaxPriority"
            __ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
            __ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Sub __BuildControl__control9(ByVal __ctrl As DataControlFieldCollection)
            Dim queueNameField As TemplateField = Me.__BuildControl__control10()
            __ctrl.Add(queueNameField)
            Dim totalField As TemplateField = Me.__BuildControl__control17()
            __ctrl.Add(totalField)
            Dim personalTaskField As TemplateField = Me.__BuildControl__control23()
            __ctrl.Add(personalTaskField)
            Dim priorityField As TemplateField = Me.__BuildControl__control29()
            __ctrl.Add(priorityField)
        End Sub

        <DebuggerNonUserCode()> _
        Private Function __BuildControlQueueTable() As GridView
            Dim __ctrl As New GridView()
            QueueTable = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            ' Shown instead of data rows when GetQueues returns no items, rendering the no-queues
            ' message.
            __ctrl.EmptyDataTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control7))
            __ctrl.ID = "QueueTable"
            ' The grid finds its data source by this ID in the same naming container, which is why
            ' the data source can come later in the tree than the grid.
            __ctrl.DataSourceID = "QueueDataSource"
            __ctrl.GridLines = GridLines.None
            __ctrl.CellPadding = 5
            ' With column generation off, only the four template columns appear, whatever
            ' properties the queue objects expose.
            __ctrl.AutoGenerateColumns = False
            ' Sorting is done by the data source: the grid raises sorting and ObjectDataSource
            ' passes the expression to GetQueues.
            __ctrl.AllowSorting = True
            Me.__BuildControl__control9(__ctrl.Columns)
            RemoveHandler __ctrl.RowCreated, AddressOf Me.RowCreated
            ' RowCreated fires for every row the grid creates, header and empty rows included, so
            ' its handler must check the row type before touching row-specific controls.
            AddHandler __ctrl.RowCreated, AddressOf Me.RowCreated
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlQueueTableDiv() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("div")
            QueueTableDiv = __ctrl
            __ctrl.ID = "QueueTableDiv"
            ' The class attribute goes through IAttributeAccessor because HtmlGenericControl has
            ' no CssClass property.
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "queue_QueueTableDivClass")
            Dim __parser As IParserAccessor = __ctrl
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(3, vbTab)))
            Dim queueGrid As GridView = Me.__BuildControlQueueTable()
            __parser.AddParsedSubObject(queueGrid)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(2, vbTab)))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControl__control35() As LinkButton
            ' Has no ID, so the framework assigns one based on its position in the tree; adding
            ' controls before it changes that generated ID.
            Dim __ctrl As New LinkButton()
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.Text = System.Convert.ToString(Me.GetLocalResourceObject("RefreshButton"), CultureInfo.CurrentCulture)
            RemoveHandler __ctrl.Click, AddressOf Me.RefreshButtonClicked
            ' RefreshButtonClicked runs on postback; the grid data is reloaded only if the page
            ' requests it there or rebinding happens anyway.
            AddHandler __ctrl.Click, AddressOf Me.RefreshButtonClicked
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlGoToBatchesLink() As HyperLink
            Dim __ctrl As New HyperLink()
            ' No NavigateUrl is set here; the target of the batches link has to be supplied by
            ' page code through GoToBatchesLink.
            GoToBatchesLink = __ctrl
            __ctrl.ApplyStyleSheetSkin(Me)
            __ctrl.ID = "GoToBatchesLink"
            __ctrl.Text = System.Convert.ToString(Me.GetLocalResourceObject("GoToBatchesLink"), CultureInfo.CurrentCulture)
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlQueueDataSource() As ObjectDataSource
            Dim __ctrl As New ObjectDataSource()
            QueueDataSource = __ctrl
            __ctrl.ID = "QueueDataSource"
            ' The ObjectDataSource creates this type by name and calls GetQueues on it; a
            ' misspelled type or method name fails only when the grid first selects data.
            __ctrl.TypeName = "Torlatix.WelleLia.WebStations.Verification.QueueListDataSource"
            __ctrl.SelectMethod = "GetQueues"
            ' Names the GetQueues parameter that receives the sort expression, e.g. "MaxPriority
            ' DESC"; without it the data source would sort the returned list itself or fail if
            ' that list cannot be sorted.
            __ctrl.SortParameterName = "sortExpression"
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlmainForm() As HtmlForm
            ' The single server form of the page; every postback control below must be inside it
            ' to work.
            Dim __ctrl As New HtmlForm()
            mainForm = __ctrl
            CType(__ctrl, IAttributeAccessor).SetAttribute("class", "header_MainFormClass")
            __ctrl.ID = "mainForm"
            Dim __parser As IParserAccessor = __ctrl
            ' Layout order: header, postponed link, get-task button, prompt, current queue panel
            ' with the expand button, the queue table, refresh, batches link, and finally the
            ' non-visual data source.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<div >" & vbCrLf & "<div id=""mainDiv"">" & vbCrLf & "    "))
            Dim headerControl As HtmlGenericControl = Me.__BuildControlheaderDiv()
            __parser.AddParsedSubObject(headerControl)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<div class=""queue_OuterDivClass"">" & vbCrLf & StrDup(2, vbTab) & "<div>" & vbCrLf & StrDup(3, vbTab)))
            Dim postponedButton As LinkButton = Me.__BuildControlGoToPostponedButton()
            __parser.AddParsedSubObject(postponedButton)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(2, vbTab) & "</div>" & vbCrLf & StrDup(2, vbTab) & "<div>" & vbCrLf & StrDup(3, vbTab)))
            Dim taskButton As Button = Me.__BuildControlGetTaskButton()
            __parser.AddParsedSubObject(taskButton)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(2, vbTab) & "</div>" & vbCrLf & StrDup(2, vbTab) & "<div class=""queue_FromQueueDivClass"">" & vbCrLf & StrDup(3, vbTab)))
            Dim fromQueueLiteral As Literal = Me.__BuildControl__control6()
            __parser.AddParsedSubObject(fromQueueLiteral)
            ' The current queue table has two rows: the top row is an empty colspan cell beside
            ' the expand button cell, which spans both rows; the second row holds the five
            ' current-queue cells.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(2, vbTab) & "</div>" & vbCrLf & StrDup(2, vbTab) & "<div class=""queue_CurrentQueueDivClass"">" & vbCrLf & StrDup(3, vbTab) & "<table cellpadding=""0"" cellspacing=""0"">" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td colspan=""5""></td>" & vbCrLf & StrDup(5, vbTab) & "<td rowspan=""2"">" & vbCrLf & StrDup(6, vbTab) & "<div id=""ShowTableDiv"" class=""queue_ShowTableDivClass"">" & vbCrLf & StrDup(7, vbTab)))
            Dim showTableLinkButton As LinkButton = Me.__BuildControlShowTableButton()
            __parser.AddParsedSubObject(showTableLinkButton)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(6, vbTab) & "</div>" & vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(4, vbTab) & "<tr>" & vbCrLf & StrDup(5, vbTab) & "<td class=""queue_CurrentQueueIconClass"">" & vbCrLf & StrDup(6, vbTab)))
            Dim queueIconImage As Image = Me.__BuildControlCurrentQueueIcon()
            __parser.AddParsedSubObject(queueIconImage)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(5, vbTab) & "<td><div class=""queue_CurrentQueueNameClass"">" & vbCrLf & StrDup(6, vbTab)))
            Dim queueNameLiteral As Literal = Me.__BuildControlCurrentQueueNameLabel()
            __parser.AddParsedSubObject(queueNameLiteral)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(5, vbTab) & "</div></td>" & vbCrLf & StrDup(5, vbTab) & "<td class=""queue_CurrentQueueTaskCountClass"">" & vbCrLf & StrDup(6, vbTab)))
            Dim taskCountLiteral As Literal = Me.__BuildControlCurrentQueueTaskCountLabel()
            __parser.AddParsedSubObject(taskCountLiteral)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(5, vbTab) & "<td class=""queue_CurrentQueuePersonalTaskCountClass"">" & vbCrLf & StrDup(6, vbTab)))
            Dim personalTaskCountLiteral As Literal = Me.__BuildControlCurrentQueuePersonalTaskCountLabel()
            __parser.AddParsedSubObject(personalTaskCountLiteral)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(5, vbTab) & "<td class=""queue_CurrentQueuePriorityClass"">" & vbCrLf & StrDup(6, vbTab)))
            Dim priorityImage As Image = Me.__BuildControlCurrentQueuePriorityIcon()
            __parser.AddParsedSubObject(priorityImage)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(5, vbTab) & "</td>" & vbCrLf & StrDup(4, vbTab) & "</tr>" & vbCrLf & StrDup(3, vbTab) & "</table>" & vbCrLf & StrDup(2, vbTab) & "</div>" & vbCrLf & StrDup(2, vbTab)))
            Dim tableDiv As HtmlGenericControl = Me.__BuildControlQueueTableDiv()
            __parser.AddParsedSubObject(tableDiv)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(2, vbTab) & "<div class=""queue_RefreshDivClass"">" & vbCrLf & StrDup(3, vbTab)))
            Dim refreshButton As LinkButton = Me.__BuildControl__control35()
            __parser.AddParsedSubObject(refreshButton)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(2, vbTab) & "</div>" & vbCrLf & StrDup(2, vbTab) & "<div class=""queue_GoToBatchesDivClass"">" & vbCrLf & StrDup(3, vbTab)))
            Dim batchesHyperLink As HyperLink = Me.__BuildControlGoToBatchesLink()
            __parser.AddParsedSubObject(batchesHyperLink)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & StrDup(2, vbTab) & "</div>" & vbCrLf & vbTab & "</div>" & vbCrLf & vbTab))
            Dim dataSource As ObjectDataSource = Me.__BuildControlQueueDataSource()
            ' The data source renders nothing; it sits at the end of the form only so the grid can
            ' find it by ID.
            __parser.AddParsedSubObject(dataSource)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</div>" & vbCrLf & "</div>" & vbCrLf))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Function __BuildControlmainBody() As HtmlGenericControl
            Dim __ctrl As New HtmlGenericControl("body")
            mainBody = __ctrl
            __ctrl.ID = "mainBody"
            Dim __parser As IParserAccessor = __ctrl
            ' This inline script runs while the body is being parsed, before the form markup that
            ' follows it.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"">" & vbCrLf & vbTab & "    checkUnloadTime();" & vbCrLf & vbTab & "</script>" & vbCrLf))
            Dim formControl As HtmlForm = Me.__BuildControlmainForm()
            __parser.AddParsedSubObject(formControl)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Return __ctrl
        End Function

        <DebuggerNonUserCode()> _
        Private Sub __BuildControlTree(ByVal __ctrl As queuelist_aspx)
            ' "auto" takes the culture from the browser's language header; the culture must be set
            ' before InitializeCulture and before any resource lookup below, or the resources
            ' would resolve in the default culture.
            __ctrl.Culture = "auto"
            __ctrl.UICulture = "auto"
            ' The theme is set here, before the controls are built; its skins and stylesheet are
            ' applied later in the page lifecycle, and its stylesheet links need the server-side
            ' head built below.
            __ctrl.Theme = "DefaultTheme"
            ' Keeps the browser's scroll position across postbacks, such as grid sorting or queue
            ' selection.
            __ctrl.MaintainScrollPositionOnPostBack = True
            Me.InitializeCulture()
            Dim __parser As IParserAccessor = __ctrl
            ' Doctype and html opening tag go in as a literal so the whole document, not only the
            ' form, comes from this tree.
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf & vbTab))
            Dim headControl As HtmlHead = Me.__BuildControl__control2()
            __parser.AddParsedSubObject(headControl)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim bodyControl As HtmlGenericControl = Me.__BuildControlmainBody()
            __parser.AddParsedSubObject(bodyControl)
            __parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</html>"))
        End Sub

        <DebuggerNonUserCode()> _
        Protected Overrides Sub FrameworkInitialize()
            ' The base call runs first; the tree is then built before Init so that view state and
            ' postback data can be restored into these controls.
            MyBase.FrameworkInitialize()
            ' Sets the string resource pointer from the shared field with offset 0; the literals
            ' in this tree are plain strings and do not read from it.
            Me.SetStringResourcePointer(__stringResource, 0)
            Me.__BuildControlTree(Me)
            ' Registers the page's own file as a dependency, so a change to it causes the page to
            ' be recompiled.
            Me.AddWrappedFileDependencies(__fileDependencies)
            ' Enables request validation: form, query string and cookie values are checked for
            ' dangerous markup when the page reads them, and an HttpRequestValidationException is
            ' thrown if they contain it.
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()> _
        Public Overrides Function GetTypeHashCode() As Integer
            Return -284140855
        End Function

        <DebuggerNonUserCode()> _
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
