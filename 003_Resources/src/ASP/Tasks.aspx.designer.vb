Option Strict On
Option Explicit On

Imports Resources
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
Public Class tasks_aspx
    Inherits Global.Torlatix.WelleLia.WebStations.Verification.Tasks
    Implements System.Web.SessionState.IRequiresSessionState, System.Web.IHttpHandler

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.AppRelativeVirtualPath = "~/Tasks.aspx"
        If Not __initialized Then
            __stringResource = Nothing
            Dim dependencies As String() = New String(0) {}
            dependencies(0) = "~/Tasks.aspx"
            __fileDependencies = MyBase.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
    End Sub

    '''<summary>
    '''Объявление свойства Profile.
    '''</summary>
    '''<remarks>
    '''Автоматически создаваемое свойство.
    '''</remarks>
    Protected Shadows ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''Объявление свойства ApplicationInstance.
    '''</summary>
    '''<remarks>
    '''Автоматически создаваемое свойство.
    '''</remarks>
    Protected Shadows ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As HtmlMeta
        Dim ctrl As New HtmlMeta()
        CType(ctrl, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
        ctrl.Content = "IE=Edge"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As HtmlTitle
        Dim ctrl As New HtmlTitle()
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As HtmlLink
        Dim ctrl As New HtmlLink()
        CType(ctrl, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
        ctrl.Href = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As HtmlHead
        Dim ctrl As New HtmlHead("head")
        Dim meta As HtmlMeta = __BuildControl__control3()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(meta)
        Dim title As HtmlTitle = __BuildControl__control4()
        parser.AddParsedSubObject(title)
        Dim link As HtmlLink = __BuildControl__control5()
        parser.AddParsedSubObject(link)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"" src=""Scripts/jquery-1.7.2.min.js""></script>" & vbCrLf & vbTab & "<script type=""text/javascript"" src=""GlobalScripts.js""></script>" & vbCrLf))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlImage1() As Image
        Dim ctrl As New Image()
        Image1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Image1"
        ctrl.ImageUrl = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "StationLogoImagePath"), CultureInfo.CurrentCulture)
        ctrl.AlternateText = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "StationLogoText"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlProjectLabel() As Literal
        Dim ctrl As New Literal()
        ProjectLabel = ctrl
        ctrl.ID = "ProjectLabel"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlOperatorNameLabel() As Literal
        Dim ctrl As New Literal()
        OperatorNameLabel = ctrl
        ctrl.ID = "OperatorNameLabel"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlImage2() As Image
        Dim ctrl As New Image()
        Image2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Image2"
        ctrl.CssClass = "header_UserMenuTriangleClass"
        ctrl.ImageUrl = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "ExpandTriangleImagePath"), CultureInfo.CurrentCulture)
        ctrl.AlternateText = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "UserMenuText"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlSelectProjectLink() As HyperLink
        Dim ctrl As New HyperLink()
        SelectProjectLink = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "SelectProjectLink"
        ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "SelectProject"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlHyperLink1() As HyperLink
        Dim ctrl As New HyperLink()
        HyperLink1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "HyperLink1"
        ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "LogOff"), CultureInfo.CurrentCulture)
        ctrl.NavigateUrl = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "LoginPagePath"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlHyperLink2() As HyperLink
        Dim ctrl As New HyperLink()
        HyperLink2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "HyperLink2"
        ctrl.Target = "_blank"
        ctrl.CssClass = "header_LinkClass"
        ctrl.NavigateUrl = Convert.ToString(Me.GetLocalResourceObject("HelpPath"), CultureInfo.CurrentCulture)
        ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "Help"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlheaderDiv() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("div")
        headerDiv = ctrl
        ctrl.ID = "headerDiv"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "<script type=""text/javascript"" src=""Scripts/HeaderScripts.js""></script>" & vbCrLf & vbTab & "    <div>" & vbCrLf & vbTab & vbTab & "    "))
        Dim logoImage As Image = __BuildControlImage1()
        parser.AddParsedSubObject(logoImage)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "    </div>" & vbCrLf & vbTab & "    <div class=""header_UserTableDivClass"">" & vbCrLf & vbTab & vbTab & "    <table>" & vbCrLf & vbTab & vbTab & vbTab & "    <tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td class=""header_UserLabelClass"">"))
        Dim projectLiteral As Literal = __BuildControlProjectLabel()
        parser.AddParsedSubObject(projectLiteral)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td class=""header_UserLabelClass"">"))
        Dim operatorLiteral As Literal = __BuildControlOperatorNameLabel()
        parser.AddParsedSubObject(operatorLiteral)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td rowspan=""2""><div id=""userMenuDiv"" class=""header_UserMenuDivClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "    "))
        Dim menuImage As Image = __BuildControlImage2()
        parser.AddParsedSubObject(menuImage)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "    </div></td>" & vbCrLf & vbTab & vbTab & vbTab & "    </tr>" & vbCrLf & vbTab & vbTab & vbTab & "    <tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td class=""header_UserLabelClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "    "))
        Dim selectProject As HyperLink = __BuildControlSelectProjectLink()
        parser.AddParsedSubObject(selectProject)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "    </td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td class=""header_UserLabelClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "    "))
        Dim logOffLink As HyperLink = __BuildControlHyperLink1()
        parser.AddParsedSubObject(logOffLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "    </td>" & vbCrLf & vbTab & vbTab & vbTab & "    </tr>" & vbCrLf & vbTab & vbTab & "    </table>" & vbCrLf & vbTab & "    </div>" & vbCrLf & vbTab & "    <div id=""userMenuItemsDiv"" class=""header_UserMenuItemsDivClass"">" & vbCrLf & vbTab & vbTab & "    <div class=""header_LinkDivClass"">" & vbCrLf & vbTab & vbTab & vbTab & "    "))
        Dim helpLink As HyperLink = __BuildControlHyperLink2()
        parser.AddParsedSubObject(helpLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "    </div>" & vbCrLf & vbTab & "    </div>" & vbCrLf & vbTab & "    <div class=""header_BottomLineDivClass""></div>" & vbCrLf & "    "))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As Literal
        Dim ctrl As New Literal()
        ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("BackSymbol"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlQueueListLink() As HyperLink
        Dim ctrl As New HyperLink()
        QueueListLink = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.CssClass = "tasks_BackLinkClass"
        ctrl.ID = "QueueListLink"
        ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("BackText"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlTasksHeader() As Label
        Dim ctrl As New Label()
        TasksHeader = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "TasksHeader"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlQueueNameLabel() As Label
        Dim ctrl As New Label()
        QueueNameLabel = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "QueueNameLabel"
        ctrl.CssClass = "tasks_QueueNameClass"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlGetTaskButton() As LinkButton
        Dim ctrl As New LinkButton()
        GetTaskButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "GetTaskButton"
        ctrl.CssClass = "tasks_LinkSeparatorClass"
        ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("GetTaskButton"), CultureInfo.CurrentCulture)
        RemoveHandler ctrl.Click, AddressOf MyBase.GetTaskButtonClicked
        AddHandler ctrl.Click, AddressOf MyBase.GetTaskButtonClicked
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control7() As LinkButton
        Dim ctrl As New LinkButton()
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("RefreshButton"), CultureInfo.CurrentCulture)
        RemoveHandler ctrl.Click, AddressOf MyBase.RefreshButtonClicked
        AddHandler ctrl.Click, AddressOf MyBase.RefreshButtonClicked
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control9() As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(2, 1)
        ctrl.TemplateControl = Me
        ctrl.SetStaticString(0, vbCrLf & vbTab & vbTab & vbTab & vbTab)
        ctrl.SetStaticString(1, vbCrLf & vbTab & vbTab & vbTab)
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control9
        Return ctrl
    End Function

    Public Sub __DataBind__control9(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As GridViewRow = CType(target.BindingContainer, GridViewRow)
        target.SetDataBoundString(0, Convert.ToString(Me.GetLocalResourceObject("NoTasks"), CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control8(ByVal __ctrl As Control)
        Dim literal As DataBoundLiteralControl = __BuildControl__control9()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(literal)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control10(ByVal __ctrl As TableItemStyle)
        __ctrl.HorizontalAlign = HorizontalAlign.Right
        __ctrl.CssClass = "table_PagerClass"
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control15() As Image
        Dim ctrl As New Image()
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ImageUrl = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "PriorityColumnImagePath"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control14() As LinkButton
        Dim ctrl As New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.CommandName = "Sort"
        ctrl.CommandArgument = "Priority"
        Dim headerImage As Image = __BuildControl__control15()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(headerImage)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control13(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim sortButton As LinkButton = __BuildControl__control14()
        parser.AddParsedSubObject(sortButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control17() As Image
        Dim ctrl As New Image()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control17
        Return ctrl
    End Function

    Public Sub __DataBinding__control17(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As Image = CType(sender, Image)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.Visible = DirectCast(Me.Eval("PriorityIconVisible"), Boolean)
        target.ImageUrl = Convert.ToString(Me.Eval("PriorityIconUrl"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control16(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim priorityImage As Image = __BuildControl__control17()
        parser.AddParsedSubObject(priorityImage)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control12() As TemplateField
        Dim field As New TemplateField()
        field.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control13))
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control16), Nothing)
        field.SortExpression = "Priority"
        field.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
        field.ItemStyle.HorizontalAlign = HorizontalAlign.Center
        Return field
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control21() As Image
        Dim ctrl As New Image()
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ImageUrl = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "PersonalTaskImagePath"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control20() As LinkButton
        Dim ctrl As New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.CommandName = "Sort"
        ctrl.CommandArgument = "UserId"
        Dim headerImage As Image = __BuildControl__control21()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(headerImage)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control19(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim sortButton As LinkButton = __BuildControl__control20()
        parser.AddParsedSubObject(sortButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control23() As Image
        Dim ctrl As New Image()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ImageUrl = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "CheckImagePath"), CultureInfo.CurrentCulture)
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control23
        Return ctrl
    End Function

    Public Sub __DataBinding__control23(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As Image = CType(sender, Image)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.Visible = DirectCast(Me.Eval("IsPersonal"), Boolean)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control22(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim personalImage As Image = __BuildControl__control23()
        parser.AddParsedSubObject(personalImage)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control18() As TemplateField
        Dim field As New TemplateField()
        field.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control19))
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control22), Nothing)
        field.SortExpression = "UserId"
        field.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
        field.ItemStyle.HorizontalAlign = HorizontalAlign.Center
        Return field
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control27() As Image
        Dim ctrl As New Image()
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ImageUrl = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "ClockImagePath"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control26() As LinkButton
        Dim ctrl As New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.CommandName = "Sort"
        ctrl.CommandArgument = "ModificationTime"
        Dim headerImage As Image = __BuildControl__control27()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(headerImage)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control25(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim sortButton As LinkButton = __BuildControl__control26()
        parser.AddParsedSubObject(sortButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control29() As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(1, 1)
        ctrl.TemplateControl = Me
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control29
        Return ctrl
    End Function

    Public Sub __DataBind__control29(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.SetDataBoundString(0, Convert.ToString(Me.Eval("PostponedAgoString"), CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control28(ByVal __ctrl As Control)
        Dim literal As DataBoundLiteralControl = __BuildControl__control29()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(literal)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control24() As TemplateField
        Dim field As New TemplateField()
        field.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control25))
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control28), Nothing)
        field.SortExpression = "ModificationTime"
        field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
        field.ItemStyle.HorizontalAlign = HorizontalAlign.Left
        Return field
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control32() As LinkButton
        Dim ctrl As New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.CommandName = "Sort"
        ctrl.CommandArgument = "ID"
        ctrl.CssClass = "table_HeaderClass"
        ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("TaskIdColumn"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control31(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim sortButton As LinkButton = __BuildControl__control32()
        parser.AddParsedSubObject(sortButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control34() As LinkButton
        Dim ctrl As New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control34
        RemoveHandler ctrl.Command, AddressOf MyBase.GetTask
        AddHandler ctrl.Command, AddressOf MyBase.GetTask
        Return ctrl
    End Function

    Public Sub __DataBinding__control34(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As LinkButton = CType(sender, LinkButton)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.Text = Convert.ToString(Me.Eval("OpenIdString"), CultureInfo.CurrentCulture)
        target.CommandArgument = Convert.ToString(Me.Eval("ID"), CultureInfo.CurrentCulture)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control33(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim taskButton As LinkButton = __BuildControl__control34()
        parser.AddParsedSubObject(taskButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control30() As TemplateField
        Dim field As New TemplateField()
        field.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control31))
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control33), Nothing)
        field.SortExpression = "ID"
        field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
        field.ItemStyle.HorizontalAlign = HorizontalAlign.Left
        Return field
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control37() As LinkButton
        Dim ctrl As New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.CommandName = "Sort"
        ctrl.CommandArgument = "Comment"
        ctrl.CssClass = "table_HeaderClass"
        ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("TaskCommentColumn"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control36(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim sortButton As LinkButton = __BuildControl__control37()
        parser.AddParsedSubObject(sortButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control39() As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(1, 1)
        ctrl.TemplateControl = Me
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control39
        Return ctrl
    End Function

    Public Sub __DataBind__control39(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.SetDataBoundString(0, Convert.ToString(Me.Eval("Comment"), CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control38(ByVal __ctrl As Control)
        Dim literal As DataBoundLiteralControl = __BuildControl__control39()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(literal)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control35() As TemplateField
        Dim field As New TemplateField()
        field.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control36))
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control38), Nothing)
        field.SortExpression = "Comment"
        field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
        field.ItemStyle.HorizontalAlign = HorizontalAlign.Left
        Return field
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control42() As LinkButton
        Dim ctrl As New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.CommandName = "Sort"
        ctrl.CommandArgument = "Time"
        ctrl.CssClass = "table_HeaderClass"
        ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("TaskCreationColumn"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control41(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim sortButton As LinkButton = __BuildControl__control42()
        parser.AddParsedSubObject(sortButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control44() As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(1, 1)
        ctrl.TemplateControl = Me
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control44
        Return ctrl
    End Function

    Public Sub __DataBind__control44(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.SetDataBoundString(0, Convert.ToString(Me.Eval("Time"), CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control43(ByVal __ctrl As Control)
        Dim literal As DataBoundLiteralControl = __BuildControl__control44()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(literal)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control40() As TemplateField
        Dim field As New TemplateField()
        field.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control41))
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control43), Nothing)
        field.SortExpression = "Time"
        field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
        field.ItemStyle.HorizontalAlign = HorizontalAlign.Left
        Return field
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control47() As LinkButton
        Dim ctrl As New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.CommandName = "Sort"
        ctrl.CommandArgument = "BatchName"
        ctrl.CssClass = "table_HeaderClass"
        ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("TaskBatchColumn"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control46(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim sortButton As LinkButton = __BuildControl__control47()
        parser.AddParsedSubObject(sortButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control49() As Literal
        Dim ctrl As New Literal()
        ctrl.TemplateControl = Me
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control49
        Return ctrl
    End Function

    Public Sub __DataBinding__control49(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As Literal = CType(sender, Literal)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.Text = Convert.ToString(Me.Eval("BatchName"), CultureInfo.CurrentCulture)
        target.Visible = Not Global.Torlatix.WelleLia.WebStations.Verification.UserSettings.UserRole.HasAnyPermission(Global.Torlatix.WelleLia.WebStations.Verification.RolePermissions.OpenBatches)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control50() As LinkButton
        Dim ctrl As New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control50
        RemoveHandler ctrl.Command, AddressOf MyBase.OpenBatch
        AddHandler ctrl.Command, AddressOf MyBase.OpenBatch
        Return ctrl
    End Function

    Public Sub __DataBinding__control50(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As LinkButton = CType(sender, LinkButton)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.Text = Convert.ToString(Me.Eval("BatchName"), CultureInfo.CurrentCulture)
        target.CommandArgument = Convert.ToString(Me.Eval("BatchId"), CultureInfo.CurrentCulture)
        target.Visible = Global.Torlatix.WelleLia.WebStations.Verification.UserSettings.UserRole.HasAnyPermission(Global.Torlatix.WelleLia.WebStations.Verification.RolePermissions.OpenBatches)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control48(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim batchLiteral As Literal = __BuildControl__control49()
        parser.AddParsedSubObject(batchLiteral)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim batchButton As LinkButton = __BuildControl__control50()
        parser.AddParsedSubObject(batchButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control45() As TemplateField
        Dim field As New TemplateField()
        field.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control46))
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control48), Nothing)
        field.SortExpression = "BatchName"
        field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
        field.ItemStyle.HorizontalAlign = HorizontalAlign.Left
        Return field
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control53() As LinkButton
        Dim ctrl As New LinkButton()
        ctrl.TemplateControl = Me
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.CommandName = "Sort"
        ctrl.CommandArgument = "Queue"
        ctrl.CssClass = "table_HeaderClass"
        ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("TaskQueueColumn"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control52(ByVal __ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim sortButton As LinkButton = __BuildControl__control53()
        parser.AddParsedSubObject(sortButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control55() As DataBoundLiteralControl
        Dim ctrl As New DataBoundLiteralControl(1, 1)
        ctrl.TemplateControl = Me
        AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control55
        Return ctrl
    End Function

    Public Sub __DataBind__control55(ByVal sender As Object, ByVal e As EventArgs)
        Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim container As IDataItemContainer = CType(target.BindingContainer, IDataItemContainer)
        target.SetDataBoundString(0, Convert.ToString(Me.Eval("Queue"), CultureInfo.CurrentCulture))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control54(ByVal __ctrl As Control)
        Dim literal As DataBoundLiteralControl = __BuildControl__control55()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(literal)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControl__control51() As TemplateField
        Dim field As New TemplateField()
        field.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control52))
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control54), Nothing)
        field.SortExpression = "Queue"
        field.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
        field.ItemStyle.HorizontalAlign = HorizontalAlign.Left
        Return field
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControl__control11(ByVal __ctrl As DataControlFieldCollection)
        Dim priorityField As TemplateField = __BuildControl__control12()
        __ctrl.Add(priorityField)
        Dim personalField As TemplateField = __BuildControl__control18()
        __ctrl.Add(personalField)
        Dim postponedField As TemplateField = __BuildControl__control24()
        __ctrl.Add(postponedField)
        Dim idField As TemplateField = __BuildControl__control30()
        __ctrl.Add(idField)
        Dim commentField As TemplateField = __BuildControl__control35()
        __ctrl.Add(commentField)
        Dim timeField As TemplateField = __BuildControl__control40()
        __ctrl.Add(timeField)
        Dim batchField As TemplateField = __BuildControl__control45()
        __ctrl.Add(batchField)
        Dim queueField As TemplateField = __BuildControl__control51()
        __ctrl.Add(queueField)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlTaskTable() As GridView
        Dim ctrl As New GridView()
        TaskTable = ctrl
        ctrl.SkinID = "ItemTableSkin"
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.EmptyDataTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control8))
        ctrl.ID = "TaskTable"
        ctrl.CssClass = "table_TableClass"
        __BuildControl__control10(ctrl.PagerStyle)
        __BuildControl__control11(ctrl.Columns)
        RemoveHandler ctrl.RowCreated, AddressOf MyBase.RowCreated
        AddHandler ctrl.RowCreated, AddressOf MyBase.RowCreated
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlCurrentTaskDataSource() As ObjectDataSource
        Dim ctrl As New ObjectDataSource()
        CurrentTaskDataSource = ctrl
        ctrl.ID = "CurrentTaskDataSource"
        ctrl.TypeName = "Torlatix.WelleLia.WebStations.Verification.AvailableTaskListAccessor"
        ctrl.SelectMethod = "GetExploredTasks"
        ctrl.SortParameterName = "sortExpression"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlPostponedTaskDataSource() As ObjectDataSource
        Dim ctrl As New ObjectDataSource()
        PostponedTaskDataSource = ctrl
        ctrl.ID = "PostponedTaskDataSource"
        ctrl.TypeName = "Torlatix.WelleLia.WebStations.Verification.PostponedTaskListAccessor"
        ctrl.SelectMethod = "GetPostponedTasks"
        ctrl.SortParameterName = "sortExpression"
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlmainForm() As HtmlForm
        Dim ctrl As New HtmlForm()
        mainForm = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "header_MainFormClass")
        ctrl.ID = "mainForm"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<div >" & vbCrLf & "<div id=""mainDiv"">" & vbCrLf & "    "))
        Dim header As HtmlGenericControl = __BuildControlheaderDiv()
        parser.AddParsedSubObject(header)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<div class=""tasks_BackDivClass"">" & vbCrLf & vbTab & vbTab))
        Dim backSymbol As Literal = __BuildControl__control6()
        parser.AddParsedSubObject(backSymbol)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab))
        Dim queueLink As HyperLink = __BuildControlQueueListLink()
        parser.AddParsedSubObject(queueLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "</div>" & vbCrLf & vbTab & "<div class=""tasks_QueueTitleDivClass"">" & vbCrLf & vbTab & vbTab))
        Dim tasksTitle As Label = __BuildControlTasksHeader()
        parser.AddParsedSubObject(tasksTitle)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab))
        Dim queueName As Label = __BuildControlQueueNameLabel()
        parser.AddParsedSubObject(queueName)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "</div>" & vbCrLf & vbTab & "<div class=""tasks_GetTaskDivClass"">" & vbCrLf & vbTab & vbTab))
        Dim getTask As LinkButton = __BuildControlGetTaskButton()
        parser.AddParsedSubObject(getTask)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab))
        Dim refresh As LinkButton = __BuildControl__control7()
        parser.AddParsedSubObject(refresh)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "</div>" & vbCrLf & vbTab & "<div class=""tasks_TaskTableDivClass"">" & vbCrLf & vbTab & vbTab))
        Dim table As GridView = __BuildControlTaskTable()
        parser.AddParsedSubObject(table)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "</div>" & vbCrLf & vbTab))
        Dim currentSource As ObjectDataSource = __BuildControlCurrentTaskDataSource()
        parser.AddParsedSubObject(currentSource)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab))
        Dim postponedSource As ObjectDataSource = __BuildControlPostponedTaskDataSource()
        parser.AddParsedSubObject(postponedSource)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</div>" & vbCrLf & "</div>" & vbCrLf))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Function __BuildControlmainBody() As HtmlGenericControl
        Dim ctrl As New HtmlGenericControl("body")
        mainBody = ctrl
        ctrl.ID = "mainBody"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"">" & vbCrLf & vbTab & "    checkUnloadTime();" & vbCrLf & vbTab & "</script>" & vbCrLf))
        Dim form As HtmlForm = __BuildControlmainForm()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As tasks_aspx)
        __ctrl.Culture = "auto"
        __ctrl.UICulture = "auto"
        __ctrl.Theme = "DefaultTheme"
        __ctrl.MaintainScrollPositionOnPostBack = True
        Me.InitializeCulture()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        Dim head As HtmlHead = __BuildControl__control2()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim body As HtmlGenericControl = __BuildControlmainBody()
        parser.AddParsedSubObject(body)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</html>"))
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        MyBase.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        MyBase.AddWrappedFileDependencies(__fileDependencies)
        MyBase.Request.ValidateInput()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return -1282531231
    End Function

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
