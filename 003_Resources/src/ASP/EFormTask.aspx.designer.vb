Option Strict On
Option Explicit On

Imports Resources
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
Public Class eformtask_aspx
    Inherits Global.Torlatix.WelleLia.WebStations.Verification.EFormTask
    Implements System.Web.SessionState.IRequiresSessionState, System.Web.IHttpHandler

    Private Shared __initialized As Boolean

    Private Shared __stringResource As Object

    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        MyBase.AppRelativeVirtualPath = "~/EFormTask.aspx"
        If Not __initialized Then
            __stringResource = Nothing
            Dim dependencies(0) As String
            dependencies(0) = "~/EFormTask.aspx"
            __fileDependencies = MyBase.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
    End Sub

    '''<summary>
    '''Profile property.
    '''</summary>
    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile,System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance property.
    '''</summary>
    Protected ReadOnly Property ApplicationInstance() As global_asax
        Get
            Return CType(Me.Context.ApplicationInstance,global_asax)
        End Get
    End Property

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As HtmlMeta
        Dim ctrl As HtmlMeta = New HtmlMeta()
        CType(ctrl, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
        ctrl.Content = "IE=Edge"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As HtmlTitle
        Dim ctrl As HtmlTitle = New HtmlTitle()
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As HtmlLink
        Dim ctrl As HtmlLink = New HtmlLink()
        CType(ctrl, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
        ctrl.Href = Convert.ToString(MyBase.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As HtmlHead
        Dim ctrl As HtmlHead = New HtmlHead("head")
        Dim meta As HtmlMeta = Me.__BuildControl__control3()
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(meta)
        Dim title As HtmlTitle = Me.__BuildControl__control4()
        parser.AddParsedSubObject(title)
        Dim iconLink As HtmlLink = Me.__BuildControl__control5()
        parser.AddParsedSubObject(iconLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"" src=""Scripts/jquery-1.7.2.min.js""></script>" & vbCrLf & vbTab & "<script type=""text/javascript"" src=""GlobalScripts.js""></script>" & vbCrLf))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlImage1() As Image
        Dim ctrl As Image = New Image()
        Me.Image1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Image1"
        ctrl.ImageUrl = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "StationLogoImagePath"), CultureInfo.CurrentCulture)
        ctrl.AlternateText = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "StationLogoText"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlProjectLabel() As Literal
        Dim ctrl As Literal = New Literal()
        Me.ProjectLabel = ctrl
        ctrl.ID = "ProjectLabel"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlOperatorNameLabel() As Literal
        Dim ctrl As Literal = New Literal()
        Me.OperatorNameLabel = ctrl
        ctrl.ID = "OperatorNameLabel"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlImage2() As Image
        Dim ctrl As Image = New Image()
        Me.Image2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "Image2"
        ctrl.CssClass = "header_UserMenuTriangleClass"
        ctrl.ImageUrl = Convert.ToString(MyBase.GetGlobalResourceObject("NonLocalizedResources", "ExpandTriangleImagePath"), CultureInfo.CurrentCulture)
        ctrl.AlternateText = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "UserMenuText"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlSelectProjectLink() As HyperLink
        Dim ctrl As HyperLink = New HyperLink()
        Me.SelectProjectLink = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "SelectProjectLink"
        ctrl.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "SelectProject"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlHyperLink1() As HyperLink
        Dim ctrl As HyperLink = New HyperLink()
        Me.HyperLink1 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "HyperLink1"
        ctrl.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "LogOff"), CultureInfo.CurrentCulture)
        ctrl.NavigateUrl = Convert.ToString(MyBase.GetGlobalResourceObject("NonLocalizedResources", "LoginEFormPagePath"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlHyperLink2() As HyperLink
        Dim ctrl As HyperLink = New HyperLink()
        Me.HyperLink2 = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "HyperLink2"
        ctrl.Target = "_blank"
        ctrl.CssClass = "header_LinkClass"
        ctrl.NavigateUrl = Convert.ToString(MyBase.GetLocalResourceObject("HelpPath"), CultureInfo.CurrentCulture)
        ctrl.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "Help"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlheaderDiv() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.headerDiv = ctrl
        ctrl.ID = "headerDiv"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "<script type=""text/javascript"" src=""Scripts/HeaderScripts.js""></script>" & vbCrLf & vbTab & "    <div>" & vbCrLf & vbTab & vbTab & "    "))
        Dim logoImage As Image = Me.__BuildControlImage1()
        parser.AddParsedSubObject(logoImage)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "    </div>" & vbCrLf & vbTab & "    <div class=""header_UserTableDivClass"">" & vbCrLf & vbTab & vbTab & "    <table>" & vbCrLf & vbTab & vbTab & vbTab & "    <tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td class=""header_UserLabelClass"">"))
        Dim projectLiteral As Literal = Me.__BuildControlProjectLabel()
        parser.AddParsedSubObject(projectLiteral)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td class=""header_UserLabelClass"">"))
        Dim operatorLiteral As Literal = Me.__BuildControlOperatorNameLabel()
        parser.AddParsedSubObject(operatorLiteral)
        parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td rowspan=""2""><div id=""userMenuDiv"" class=""header_UserMenuDivClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "    "))
        Dim menuImage As Image = Me.__BuildControlImage2()
        parser.AddParsedSubObject(menuImage)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "    </div></td>" & vbCrLf & vbTab & vbTab & vbTab & "    </tr>" & vbCrLf & vbTab & vbTab & vbTab & "    <tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td class=""header_UserLabelClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "    "))
        Dim projectLink As HyperLink = Me.__BuildControlSelectProjectLink()
        parser.AddParsedSubObject(projectLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "    </td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td class=""header_UserLabelClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "    "))
        Dim logOffLink As HyperLink = Me.__BuildControlHyperLink1()
        parser.AddParsedSubObject(logOffLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "    </td>" & vbCrLf & vbTab & vbTab & vbTab & "    </tr>" & vbCrLf & vbTab & vbTab & "    </table>" & vbCrLf & vbTab & "    </div>" & vbCrLf & vbTab & "    <div id=""userMenuItemsDiv"" class=""header_UserMenuItemsDivClass"">" & vbCrLf & vbTab & vbTab & "    <div class=""header_LinkDivClass"">" & vbCrLf & vbTab & vbTab & vbTab & "    "))
        Dim helpLink As HyperLink = Me.__BuildControlHyperLink2()
        parser.AddParsedSubObject(helpLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "    </div>" & vbCrLf & vbTab & "    </div>" & vbCrLf & vbTab & "    <div class=""header_BottomLineDivClass""></div>" & vbCrLf & "    "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlWaitingLabel() As Label
        Dim ctrl As Label = New Label()
        Me.WaitingLabel = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "WaitingLabel"
        ctrl.Text = Convert.ToString(MyBase.GetLocalResourceObject("WaitingPrompt"), CultureInfo.CurrentCulture)
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlLoader() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.Loader = ctrl
        ctrl.ID = "Loader"
        CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding:50px; text-align:center;")
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<img src=""Images/loader.gif""/>" & vbCrLf & vbTab & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & vbTab))
        Dim promptLabel As Label = Me.__BuildControlWaitingLabel()
        parser.AddParsedSubObject(promptLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCurrentDefinitionLabel() As Literal
        Dim ctrl As Literal = New Literal()
        Me.CurrentDefinitionLabel = ctrl
        ctrl.ID = "CurrentDefinitionLabel"
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlChangeButton() As Button
        Dim ctrl As Button = New Button()
        Me.ChangeButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "ChangeButton"
        ctrl.CssClass = "select_ButtonClass"
        ctrl.Text = Convert.ToString(MyBase.GetLocalResourceObject("ChangeButton"), CultureInfo.CurrentCulture)
        RemoveHandler ctrl.Click, AddressOf MyBase.ChangeButtonClicked
        AddHandler ctrl.Click, AddressOf MyBase.ChangeButtonClicked
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCurrentDefinition() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("div")
        Me.CurrentDefinition = ctrl
        ctrl.ID = "CurrentDefinition"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & vbTab & "<br />" & vbCrLf & "            "))
        Dim definitionLiteral As Literal = Me.__BuildControlCurrentDefinitionLabel()
        parser.AddParsedSubObject(definitionLiteral)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Dim changeBtn As Button = Me.__BuildControlChangeButton()
        parser.AddParsedSubObject(changeBtn)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlGetTaskButton() As Button
        Dim ctrl As Button = New Button()
        Me.GetTaskButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "GetTaskButton"
        ctrl.CssClass = "queue_GetTaskButtonClass"
        ctrl.Text = Convert.ToString(MyBase.GetLocalResourceObject("GetTaskButton"), CultureInfo.CurrentCulture)
        RemoveHandler ctrl.Click, AddressOf MyBase.GetTaskButtonClicked
        AddHandler ctrl.Click, AddressOf MyBase.GetTaskButtonClicked
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCreateTaskButton() As Button
        Dim ctrl As Button = New Button()
        Me.CreateTaskButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CreateTaskButton"
        ctrl.CssClass = "queue_GetTaskButtonClass"
        ctrl.Text = Convert.ToString(MyBase.GetLocalResourceObject("CreateTaskButton"), CultureInfo.CurrentCulture)
        RemoveHandler ctrl.Click, AddressOf MyBase.CreateTaskButtonClicked
        AddHandler ctrl.Click, AddressOf MyBase.CreateTaskButtonClicked
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCancelTaskButton() As Button
        Dim ctrl As Button = New Button()
        Me.CancelTaskButton = ctrl
        ctrl.ApplyStyleSheetSkin(Me)
        ctrl.ID = "CancelTaskButton"
        ctrl.CssClass = "queue_GetTaskButtonClass"
        ctrl.Text = Convert.ToString(MyBase.GetLocalResourceObject("CancelTaskButton"), CultureInfo.CurrentCulture)
        RemoveHandler ctrl.Click, AddressOf MyBase.CancelTaskButtonClicked
        AddHandler ctrl.Click, AddressOf MyBase.CancelTaskButtonClicked
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlmainForm() As HtmlForm
        Dim ctrl As HtmlForm = New HtmlForm()
        Me.mainForm = ctrl
        CType(ctrl, IAttributeAccessor).SetAttribute("class", "header_MainFormClass")
        ctrl.ID = "mainForm"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<div >" & vbCrLf & "<div id=""mainDiv"">" & vbCrLf & "    "))
        Dim headerBlock As HtmlGenericControl = Me.__BuildControlheaderDiv()
        parser.AddParsedSubObject(headerBlock)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<div class=""queue_OuterDivClass"" style=""margin-top:0px"" >" & vbCrLf & vbTab & vbTab))
        Dim loaderBlock As HtmlGenericControl = Me.__BuildControlLoader()
        parser.AddParsedSubObject(loaderBlock)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "        "))
        Dim definitionBlock As HtmlGenericControl = Me.__BuildControlCurrentDefinition()
        parser.AddParsedSubObject(definitionBlock)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "<div>" & vbCrLf & vbTab & vbTab & vbTab))
        Dim getTaskBtn As Button = Me.__BuildControlGetTaskButton()
        parser.AddParsedSubObject(getTaskBtn)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Dim createTaskBtn As Button = Me.__BuildControlCreateTaskButton()
        parser.AddParsedSubObject(createTaskBtn)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Dim cancelTaskBtn As Button = Me.__BuildControlCancelTaskButton()
        parser.AddParsedSubObject(cancelTaskBtn)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</div>" & vbCrLf & vbTab & "</div>" & vbCrLf & "</div>" & vbCrLf & "</div>" & vbCrLf))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlmainBody() As HtmlGenericControl
        Dim ctrl As HtmlGenericControl = New HtmlGenericControl("body")
        Me.mainBody = ctrl
        ctrl.ID = "mainBody"
        Dim parser As IParserAccessor = ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"">" & vbCrLf & vbTab & "    checkUnloadTime();" & vbCrLf & vbTab & "</script>" & vbCrLf))
        Dim form As HtmlForm = Me.__BuildControlmainForm()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Return ctrl
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As eformtask_aspx)
        __ctrl.Culture = "auto"
        __ctrl.UICulture = "auto"
        __ctrl.Theme = "DefaultTheme"
        __ctrl.MaintainScrollPositionOnPostBack = True
        Me.InitializeCulture()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf & vbTab))
        Dim head As HtmlHead = Me.__BuildControl__control2()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Dim body As HtmlGenericControl = Me.__BuildControlmainBody()
        parser.AddParsedSubObject(body)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</html>"))
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        MyBase.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        MyBase.AddWrappedFileDependencies(__fileDependencies)
        MyBase.Request.ValidateInput()
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 526102961
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
