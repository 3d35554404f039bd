Option Strict On
Option Explicit On

Imports Torlatix.WelleLia.WebStations
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP

    Public Class scanningwithoutplugin_aspx
        Inherits ScanningWithoutPlugin
        Implements System.Web.IHttpHandler

        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode>
        Public Sub New()
            Me.AppRelativeVirtualPath = "~/ScanningWithoutPlugin.aspx"
            If Not __initialized Then
                Dim dependencies(1) As String
                dependencies(0) = "~/ScanningWithoutPlugin.aspx"
                dependencies(1) = "~/ScanningWithoutPlugin.aspx.vb"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
        End Sub

        <DebuggerNonUserCode>
        Private Function __BuildControl__control3() As HtmlMeta
            Dim ctrl As New HtmlMeta()
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("http-equiv", "X-UA-Compatible")
            ctrl.Content = "IE=10"
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control4() As HtmlTitle
            Dim ctrl As New HtmlTitle()
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control5() As HtmlLink
            Dim ctrl As New HtmlLink()
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
            ctrl.Href = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control2() As HtmlHead
            Dim ctrl As New HtmlHead("head")
            Dim meta As HtmlMeta = __BuildControl__control3()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(meta)
            Dim title As HtmlTitle = __BuildControl__control4()
            parser.AddParsedSubObject(title)
            Dim link As HtmlLink = __BuildControl__control5()
            parser.AddParsedSubObject(link)
            parser.AddParsedSubObject(New LiteralControl(PageLiterals.ScanningWithoutPluginHead))
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control6() As Image
            Dim ctrl As New Image()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ImageUrl = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "StationLogoImagePath"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlProjectLabel() As Literal
            Dim ctrl As New Literal()
            ProjectLabel = ctrl
            ctrl.ID = "ProjectLabel"
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlOperatorNameLabel() As Literal
            Dim ctrl As New Literal()
            OperatorNameLabel = ctrl
            ctrl.ID = "OperatorNameLabel"
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlHyperLink2() As HyperLink
            Dim ctrl As New HyperLink()
            HyperLink2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "HyperLink2"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 5px;")
            ctrl.Target = "_blank"
            ctrl.NavigateUrl = Convert.ToString(Me.GetLocalResourceObject("HelpLinkKey.NavigateUrl"), CultureInfo.CurrentCulture)
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("HelpLinkKey.Text"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlSelectProjectLink() As HyperLink
            Dim ctrl As New HyperLink()
            SelectProjectLink = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "SelectProjectLink"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "SelectProject"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control7() As HyperLink
            Dim ctrl As New HyperLink()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("SwitchUserKey.Text"), CultureInfo.CurrentCulture)
            ctrl.NavigateUrl = Convert.ToString(Me.GetGlobalResourceObject("NonLocalizedResources", "SwitchUserPagePath"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlheaderDiv() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            headerDiv = ctrl
            ctrl.ID = "headerDiv"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "    <div>" & vbCrLf & vbTab & vbTab & "    "))
            Dim logo As Image = __BuildControl__control6()
            parser.AddParsedSubObject(logo)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "    </div>" & vbCrLf & vbTab & "    <div class=""login_UserTableDivClass"">" & vbCrLf & vbTab & vbTab & "    <table>" & vbCrLf & vbTab & vbTab & vbTab & "    <tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td class=""login_UserLabelClass"">"))
            Dim projectLiteral As Literal = __BuildControlProjectLabel()
            parser.AddParsedSubObject(projectLiteral)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td class=""login_UserLabelClass"">"))
            Dim operatorLiteral As Literal = __BuildControlOperatorNameLabel()
            parser.AddParsedSubObject(operatorLiteral)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td rowspan=""2""><div class=""login_UserMenuDivClass""></div></td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td rowspan=""2"" style=""vertical-align: bottom;""><div class=""login_UserLabelClass"">" & vbCrLf & "                        "))
            Dim helpLink As HyperLink = __BuildControlHyperLink2()
            parser.AddParsedSubObject(helpLink)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "    </div></td>" & vbCrLf & vbTab & vbTab & vbTab & "    </tr>" & vbCrLf & vbTab & vbTab & vbTab & "    <tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td class=""login_UserLabelClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "    "))
            Dim projectLink As HyperLink = __BuildControlSelectProjectLink()
            parser.AddParsedSubObject(projectLink)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "    </td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    <td class=""login_UserLabelClass"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "    "))
            Dim switchUserLink As HyperLink = __BuildControl__control7()
            parser.AddParsedSubObject(switchUserLink)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "    </td>" & vbCrLf & vbTab & vbTab & vbTab & "    </tr>" & vbCrLf & vbTab & vbTab & "    </table>" & vbCrLf & vbTab & "    </div>" & vbCrLf & vbTab & "    <div class=""login_BottomLineDivClass""></div>" & vbCrLf & "     "))
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControltoBatchList() As LinkButton
            Dim ctrl As New LinkButton()
            toBatchList = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "toBatchList"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("ToBatchListKey.Text"), CultureInfo.CurrentCulture)
            AddHandler ctrl.Click, AddressOf Me.toBatchList_Click
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlswitchPluginButton() As LinkButton
            Dim ctrl As New LinkButton()
            switchPluginButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "switchPluginButton"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("SwitchPluginKey.Text"), CultureInfo.CurrentCulture)
            AddHandler ctrl.Click, AddressOf Me.switchPluginButton_Click
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlpluginDiv() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            pluginDiv = ctrl
            ctrl.ID = "pluginDiv"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right; font-size: small")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    " & vbTab & "    "))
            Dim switchButton As LinkButton = __BuildControlswitchPluginButton()
            parser.AddParsedSubObject(switchButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlNewBatchLabel() As Label
            Dim ctrl As New Label()
            NewBatchLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "NewBatchLabel"
            ctrl.CssClass = "global_NewBatchClass"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "NewBatchPrompt"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control8() As Label
            Dim ctrl As New Label()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.CssClass = "global_LanguagePromptClass"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "BatchTypePrompt"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlbatchTypeList() As DropDownList
            Dim ctrl As New DropDownList()
            batchTypeList = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "batchTypeList"
            ctrl.AutoPostBack = True
            AddHandler ctrl.SelectedIndexChanged, AddressOf Me.batchTypeList_SelectedIndexChanged
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlCreateButton() As Button
            Dim ctrl As New Button()
            CreateButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "CreateButton"
            ctrl.CssClass = "login_LogOnButtonClass"
            ctrl.Text = Convert.ToString(Me.GetLocalResourceObject("CreateButtonKey.Text"), CultureInfo.CurrentCulture)
            AddHandler ctrl.Click, AddressOf Me.CreateButtonClicked
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlbatchLostError() As Label
            Dim ctrl As New Label()
            batchLostError = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "batchLostError"
            ctrl.CssClass = "properties_ErrorMessageClass"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "BatchLostError"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlcreateDiv() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            createDiv = ctrl
            ctrl.ID = "createDiv"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "         <table width=""100%""><tr><td align=""center"">" & vbCrLf & vbTab & vbTab & "    "))
            Dim newBatch As Label = __BuildControlNewBatchLabel()
            parser.AddParsedSubObject(newBatch)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <br/>" & vbCrLf & "            <br/>" & vbCrLf & vbTab & vbTab & "    "))
            Dim typePrompt As Label = __BuildControl__control8()
            parser.AddParsedSubObject(typePrompt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "    "))
            Dim typeList As DropDownList = __BuildControlbatchTypeList()
            parser.AddParsedSubObject(typeList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <br/>" & vbCrLf & "            <br/>" & vbCrLf & "            "))
            Dim create As Button = __BuildControlCreateButton()
            parser.AddParsedSubObject(create)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <br/>" & vbCrLf & "            <br/>" & vbCrLf & "            "))
            Dim lostError As Label = __BuildControlbatchLostError()
            parser.AddParsedSubObject(lostError)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </td></tr></table>" & vbCrLf & "    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control9() As Label
            Dim ctrl As New Label()
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "UploadingImages"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlBatchNameLabel() As Label
            Dim ctrl As New Label()
            BatchNameLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BatchNameLabel"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "color: #333333; margin-top: 20px;")
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "BatchNamePrompt"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlBatchNameTextBox() As TextBox
            Dim ctrl As New TextBox()
            BatchNameTextBox = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BatchNameTextBox"
            ctrl.CssClass = "global_BatchNameClass"
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlLoadImagesLabel() As Label
            Dim ctrl As New Label()
            LoadImagesLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "LoadImagesLabel"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: 11pt;")
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "AddImage"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlImageUploader() As FileUpload
            Dim ctrl As New FileUpload()
            ImageUploader = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ImageUploader"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("Multiple", "Multiple")
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 500px; height: 23px; color: #333333;")
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlImageUploadButton() As Button
            Dim ctrl As New Button()
            ImageUploadButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ImageUploadButton"
            ctrl.Enabled = False
            ctrl.CssClass = "properties_DialogButtonClass"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "UploadButton"), CultureInfo.CurrentCulture)
            AddHandler ctrl.Click, AddressOf Me.ImageUploadButtonClicked
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlErrorLoadingImageLabel() As Label
            Dim ctrl As New Label()
            ErrorLoadingImageLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ErrorLoadingImageLabel"
            ctrl.CssClass = "properties_ErrorMessageClass"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "SameParameterName"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlImageTabHeader() As Label
            Dim ctrl As New Label()
            ImageTabHeader = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ImageTabHeader"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: 10pt;")
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control11() As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "        ")
            ctrl.SetStaticString(1, vbCrLf & vbTab & vbTab & vbTab & vbTab & "        ")
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control11
            Return ctrl
        End Function

        Public Sub __DataBind__control11(sender As Object, e As EventArgs)
            Dim target As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
            Dim container As GridViewRow = DirectCast(target.BindingContainer, GridViewRow)
            target.SetDataBoundString(0, Convert.ToString(Me.GetLocalResourceObject("EmptyImageList"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control10(__ctrl As Control)
            Dim literal As DataBoundLiteralControl = __BuildControl__control11()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(literal)
        End Sub

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control12(__ctrl As TableItemStyle)
            __ctrl.BackColor = System.Drawing.Color.White
        End Sub

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control13(__ctrl As TableItemStyle)
            __ctrl.BackColor = System.Drawing.Color.FromArgb(248, 250, 252)
        End Sub

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control14(__ctrl As TableItemStyle)
            __ctrl.BackColor = System.Drawing.Color.FromArgb(248, 250, 252)
        End Sub

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control15(__ctrl As PagerSettings)
            __ctrl.Mode = PagerButtons.NumericFirstLast
            __ctrl.Position = PagerPosition.Bottom
        End Sub

        <DebuggerNonUserCode>
        Private Function __BuildControl__control19() As CheckBox
            Dim ctrl As New CheckBox()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "checkAllImagesBox"
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control18(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "        "))
            Dim checkBox As CheckBox = __BuildControl__control19()
            parser.AddParsedSubObject(checkBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "        "))
        End Sub

        <DebuggerNonUserCode>
        Private Function __BuildControl__control21() As CheckBox
            Dim ctrl As New CheckBox()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "isImageCheckedBox"
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control20(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "        "))
            Dim checkBox As CheckBox = __BuildControl__control21()
            parser.AddParsedSubObject(checkBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "        "))
        End Sub

        <DebuggerNonUserCode>
        Private Function __BuildControl__control17() As TemplateField
            Dim ctrl As New TemplateField()
            ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control18))
            ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control20), Nothing)
            ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Center
            ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
            ctrl.HeaderStyle.Width = New Unit(20.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control24() As Label
            Dim ctrl As New Label()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Label2"
            ctrl.CssClass = "table_HeaderClass"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "FileNameColumn"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control23(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "        "))
            Dim header As Label = __BuildControl__control24()
            parser.AddParsedSubObject(header)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "        "))
        End Sub

        <DebuggerNonUserCode>
        Private Function __BuildControl__control26() As Label
            Dim ctrl As New Label()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "imageFileName"
            ctrl.CssClass = "table_ContentClass"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control26
            Return ctrl
        End Function

        Public Sub __DataBinding__control26(sender As Object, e As EventArgs)
            Dim target As Label = DirectCast(sender, Label)
            Dim container As IDataItemContainer = DirectCast(target.BindingContainer, IDataItemContainer)
            target.Text = Convert.ToString(Me.Eval("FileName"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control25(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "        "))
            Dim fileName As Label = __BuildControl__control26()
            parser.AddParsedSubObject(fileName)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "        "))
        End Sub

        <DebuggerNonUserCode>
        Private Function __BuildControl__control22() As TemplateField
            Dim ctrl As New TemplateField()
            ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control23))
            ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control25), Nothing)
            ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Left
            ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Left
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control16(__ctrl As DataControlFieldCollection)
            Dim checkField As TemplateField = __BuildControl__control17()
            __ctrl.Add(checkField)
            Dim nameField As TemplateField = __BuildControl__control22()
            __ctrl.Add(nameField)
        End Sub

        <DebuggerNonUserCode>
        Private Function __BuildControlImageTable() As GridView
            Dim ctrl As New GridView()
            ImageTable = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.EmptyDataTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control10))
            ctrl.ID = "ImageTable"
            ctrl.CssClass = "table_TableClass"
            ctrl.AutoGenerateColumns = False
            ctrl.AllowPaging = False
            ctrl.AllowSorting = False
            ctrl.CellPadding = 5
            ctrl.GridLines = GridLines.None
            __BuildControl__control12(ctrl.RowStyle)
            __BuildControl__control13(ctrl.AlternatingRowStyle)
            __BuildControl__control14(ctrl.HeaderStyle)
            __BuildControl__control15(ctrl.PagerSettings)
            __BuildControl__control16(ctrl.Columns)
            AddHandler ctrl.RowCreated, AddressOf Me.ImageRowCreated
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlImageDeleteButton() As Button
            Dim ctrl As New Button()
            ImageDeleteButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ImageDeleteButton"
            ctrl.CssClass = "properties_DialogButtonClass"
            ctrl.Enabled = False
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "DeleteButton"), CultureInfo.CurrentCulture)
            AddHandler ctrl.Click, AddressOf Me.ImageDeleteButtonClicked
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlRegParamTabHeader() As Label
            Dim ctrl As New Label()
            RegParamTabHeader = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RegParamTabHeader"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: 11pt;")
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control28() As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            ctrl.SetStaticString(1, vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBind__control28
            Return ctrl
        End Function

        Public Sub __DataBind__control28(sender As Object, e As EventArgs)
            Dim target As DataBoundLiteralControl = DirectCast(sender, DataBoundLiteralControl)
            Dim container As GridViewRow = DirectCast(target.BindingContainer, GridViewRow)
            target.SetDataBoundString(0, Convert.ToString(Me.GetLocalResourceObject("EmptyParametersList"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control27(__ctrl As Control)
            Dim literal As DataBoundLiteralControl = __BuildControl__control28()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(literal)
        End Sub

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control29(__ctrl As TableItemStyle)
            __ctrl.BackColor = System.Drawing.Color.White
        End Sub

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control30(__ctrl As TableItemStyle)
            __ctrl.BackColor = System.Drawing.Color.FromArgb(248, 250, 252)
        End Sub

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control31(__ctrl As TableItemStyle)
            __ctrl.BackColor = System.Drawing.Color.FromArgb(248, 250, 252)
        End Sub

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control32(__ctrl As PagerSettings)
            __ctrl.Mode = PagerButtons.NumericFirstLast
            __ctrl.Position = PagerPosition.Bottom
        End Sub

        <DebuggerNonUserCode>
        Private Function __BuildControl__control36() As CheckBox
            Dim ctrl As New CheckBox()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "checkAllParametersBox"
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control35(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim checkBox As CheckBox = __BuildControl__control36()
            parser.AddParsedSubObject(checkBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        End Sub

        <DebuggerNonUserCode>
        Private Function __BuildControl__control38() As CheckBox
            Dim ctrl As New CheckBox()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "isParameterCheckedBox"
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control37(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim checkBox As CheckBox = __BuildControl__control38()
            parser.AddParsedSubObject(checkBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        End Sub

        <DebuggerNonUserCode>
        Private Function __BuildControl__control34() As TemplateField
            Dim ctrl As New TemplateField()
            ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control35))
            ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control37), Nothing)
            ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Center
            ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
            ctrl.HeaderStyle.Width = New Unit(20.0R, UnitType.Pixel)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control41() As Label
            Dim ctrl As New Label()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Label3"
            ctrl.CssClass = "table_HeaderClass"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "NameColumn"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control40(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim header As Label = __BuildControl__control41()
            parser.AddParsedSubObject(header)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        End Sub

        <DebuggerNonUserCode>
        Private Function __BuildControl__control43() As Label
            Dim ctrl As New Label()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RegParamNameLabel"
            ctrl.CssClass = "table_ContentClass"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control43
            Return ctrl
        End Function

        Public Sub __DataBinding__control43(sender As Object, e As EventArgs)
            Dim target As Label = DirectCast(sender, Label)
            Dim container As IDataItemContainer = DirectCast(target.BindingContainer, IDataItemContainer)
            target.Text = Convert.ToString(Me.Eval("Name"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control42(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim nameLabel As Label = __BuildControl__control43()
            parser.AddParsedSubObject(nameLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        End Sub

        <DebuggerNonUserCode>
        Private Function __BuildControl__control39() As TemplateField
            Dim ctrl As New TemplateField()
            ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control40))
            ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control42), Nothing)
            ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Center
            ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control46() As Label
            Dim ctrl As New Label()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Label4"
            ctrl.CssClass = "table_HeaderClass"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "ValueColumn"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control45(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim header As Label = __BuildControl__control46()
            parser.AddParsedSubObject(header)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        End Sub

        <DebuggerNonUserCode>
        Private Function __BuildControl__control48() As TextBox
            Dim ctrl As New TextBox()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "regParameterValue"
            ctrl.CssClass = "table_RegParamValueClass"
            AddHandler ctrl.DataBinding, AddressOf Me.__DataBinding__control48
            Return ctrl
        End Function

        Public Sub __DataBinding__control48(sender As Object, e As EventArgs)
            Dim target As TextBox = DirectCast(sender, TextBox)
            Dim container As IDataItemContainer = DirectCast(target.BindingContainer, IDataItemContainer)
            target.Text = Convert.ToString(Me.Eval("Value"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control47(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim valueBox As TextBox = __BuildControl__control48()
            parser.AddParsedSubObject(valueBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        End Sub

        <DebuggerNonUserCode>
        Private Function __BuildControl__control44() As TemplateField
            Dim ctrl As New TemplateField()
            ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control45))
            ctrl.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control47), Nothing)
            ctrl.ItemStyle.HorizontalAlign = HorizontalAlign.Center
            ctrl.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control33(__ctrl As DataControlFieldCollection)
            Dim checkField As TemplateField = __BuildControl__control34()
            __ctrl.Add(checkField)
            Dim nameField As TemplateField = __BuildControl__control39()
            __ctrl.Add(nameField)
            Dim valueField As TemplateField = __BuildControl__control44()
            __ctrl.Add(valueField)
        End Sub

        <DebuggerNonUserCode>
        Private Function __BuildControlRegParametersTable() As GridView
            Dim ctrl As New GridView()
            RegParametersTable = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.EmptyDataTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf Me.__BuildControl__control27))
            ctrl.ID = "RegParametersTable"
            ctrl.CssClass = "table_TableClass"
            ctrl.AutoGenerateColumns = False
            ctrl.AllowPaging = False
            ctrl.AllowSorting = False
            ctrl.CellPadding = 5
            ctrl.GridLines = GridLines.None
            __BuildControl__control29(ctrl.RowStyle)
            __BuildControl__control30(ctrl.AlternatingRowStyle)
            __BuildControl__control31(ctrl.HeaderStyle)
            __BuildControl__control32(ctrl.PagerSettings)
            __BuildControl__control33(ctrl.Columns)
            AddHandler ctrl.RowCreated, AddressOf Me.RegParameterRowCreated
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlRegParameterDeleteButton() As Button
            Dim ctrl As New Button()
            RegParameterDeleteButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RegParameterDeleteButton"
            ctrl.CssClass = "properties_DialogButtonClass"
            ctrl.Enabled = False
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "DeleteButton"), CultureInfo.CurrentCulture)
            AddHandler ctrl.Click, AddressOf Me.RegParameterDeleteButtonClicked
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlErrorSameParameterNameLabel() As Label
            Dim ctrl As New Label()
            ErrorSameParameterNameLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ErrorSameParameterNameLabel"
            ctrl.CssClass = "properties_HiddenErrorMessageClass"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "SameParameterName"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlNewParameterLabel() As Label
            Dim ctrl As New Label()
            NewParameterLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "NewParameterLabel"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "color: #333333; font-size: 9pt;")
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "AddParameter"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlRegParameterNameTextBox() As TextBox
            Dim ctrl As New TextBox()
            RegParameterNameTextBox = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "RegParameterNameTextBox"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 410px; font-size: 9pt; height: 17px;")
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlNewRegParameterAddButton() As Button
            Dim ctrl As New Button()
            NewRegParameterAddButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "NewRegParameterAddButton"
            ctrl.CssClass = "properties_DialogButtonClass"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "AddButton"), CultureInfo.CurrentCulture)
            AddHandler ctrl.Click, AddressOf Me.NewRegParameterAddButtonClicked
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlAvailibleDefinitionsList() As DropDownList
            Dim ctrl As New DropDownList()
            AvailibleDefinitionsList = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "AvailibleDefinitionsList"
            ctrl.DataTextField = "Name"
            ctrl.DataValueField = "Name"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "width: 416px; font-size: 9pt; height: 23px;")
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlAvailibleDefinitionAddButton() As Button
            Dim ctrl As New Button()
            AvailibleDefinitionAddButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "AvailibleDefinitionAddButton"
            ctrl.CssClass = "properties_DialogButtonClass"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "AddButton"), CultureInfo.CurrentCulture)
            AddHandler ctrl.Click, AddressOf Me.AvailibleDefinitionAddButtonClicked
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlEmptyRequiredParameterLabel() As Label
            Dim ctrl As New Label()
            EmptyRequiredParameterLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "EmptyRequiredParameterLabel"
            ctrl.CssClass = "properties_ErrorMessageClass"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "EmptyRequiredParameter"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlSendButton() As Button
            Dim ctrl As New Button()
            SendButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "SendButton"
            ctrl.CssClass = "properties_DialogButtonClass2"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "SendButton"), CultureInfo.CurrentCulture)
            AddHandler ctrl.Click, AddressOf Me.SendButtonClicked
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlApplyButton() As Button
            Dim ctrl As New Button()
            ApplyButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ApplyButton"
            ctrl.CssClass = "properties_DialogButtonClass2"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "ApplyButton"), CultureInfo.CurrentCulture)
            AddHandler ctrl.Click, AddressOf Me.ApplyButtonClicked
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlDeleteButton() As Button
            Dim ctrl As New Button()
            DeleteButton = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "DeleteButton"
            ctrl.CssClass = "properties_DialogButtonClass2"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "DeleteBatchButton"), CultureInfo.CurrentCulture)
            AddHandler ctrl.Click, AddressOf Me.DeleteButtonClicked
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlLabel1() As Label
            Dim ctrl As New Label()
            Label1 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Label1"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: 11pt;")
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "GeneralTabPrompt"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlLabel2() As Label
            Dim ctrl As New Label()
            Label2 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Label2"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: 9pt;")
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "PriorityPrompt"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control50() As ListItem
            Dim ctrl As New ListItem()
            ctrl.Value = "2"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "HighestPriority"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control51() As ListItem
            Dim ctrl As New ListItem()
            ctrl.Value = "1"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "HighPriority"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control52() As ListItem
            Dim ctrl As New ListItem()
            ctrl.Value = "0"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "NormalPriority"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control53() As ListItem
            Dim ctrl As New ListItem()
            ctrl.Value = "-1"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "LowPriority"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControl__control54() As ListItem
            Dim ctrl As New ListItem()
            ctrl.Value = "-2"
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "LowestPriority"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Sub __BuildControl__control49(__ctrl As ListItemCollection)
            Dim highest As ListItem = __BuildControl__control50()
            __ctrl.Add(highest)
            Dim high As ListItem = __BuildControl__control51()
            __ctrl.Add(high)
            Dim normal As ListItem = __BuildControl__control52()
            __ctrl.Add(normal)
            Dim low As ListItem = __BuildControl__control53()
            __ctrl.Add(low)
            Dim lowest As ListItem = __BuildControl__control54()
            __ctrl.Add(lowest)
        End Sub

        <DebuggerNonUserCode>
        Private Function __BuildControlBatchPriorityList() As DropDownList
            Dim ctrl As New DropDownList()
            BatchPriorityList = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BatchPriorityList"
            ctrl.Width = New Unit(100.0R, UnitType.Percentage)
            __BuildControl__control49(ctrl.Items)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlLabel3() As Label
            Dim ctrl As New Label()
            Label3 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Label3"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: 9pt;")
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "DescriptionPrompt"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlBatchDescriptionTextBox() As TextBox
            Dim ctrl As New TextBox()
            BatchDescriptionTextBox = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BatchDescriptionTextBox"
            ctrl.Rows = 4
            ctrl.TextMode = TextBoxMode.MultiLine
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "resize: none; width: 410px;")
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlLabel4() As Label
            Dim ctrl As New Label()
            Label4 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Label4"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: 9pt;")
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "BatchTypeFullPrompt"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlBatchTypeLabel() As Label
            Dim ctrl As New Label()
            BatchTypeLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BatchTypeLabel"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: 9pt;")
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlLabel5() As Label
            Dim ctrl As New Label()
            Label5 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Label5"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: 9pt;")
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "BatchIdPrompt"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlBatchIdLabel() As Label
            Dim ctrl As New Label()
            BatchIdLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BatchIdLabel"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: 9pt;")
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlLabel6() As Label
            Dim ctrl As New Label()
            Label6 = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "Label6"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: 9pt;")
            ctrl.Text = Convert.ToString(Me.GetGlobalResourceObject("GlobalResources", "CreatedPrompt"), CultureInfo.CurrentCulture)
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlBatchCreatedLabel() As Label
            Dim ctrl As New Label()
            BatchCreatedLabel = ctrl
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "BatchCreatedLabel"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("style", "font-size: 9pt;")
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlbatchDiv() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            batchDiv = ctrl
            ctrl.ID = "batchDiv"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab))
            Dim nameLabel As Label = __BuildControlBatchNameLabel()
            parser.AddParsedSubObject(nameLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Dim nameBox As TextBox = __BuildControlBatchNameTextBox()
            parser.AddParsedSubObject(nameBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <br />" & vbCrLf & "        <div style=""margin-top: 20px; margin-left: 10px;"">" & vbCrLf & vbTab & vbTab & "    "))
            Dim loadImages As Label = __BuildControlLoadImagesLabel()
            parser.AddParsedSubObject(loadImages)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & vbTab & vbTab & "<table cellpadding=""0"" cellspacing=""0"" style=""margin-top: 10px; margin-left: 30px;"">" & vbCrLf & vbTab & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim uploader As FileUpload = __BuildControlImageUploader()
            parser.AddParsedSubObject(uploader)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & vbTab & "<tr style=""display:none;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td colspan=""3"" style=""width: 1px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim uploadButton As Button = __BuildControlImageUploadButton()
            parser.AddParsedSubObject(uploadButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "</table>" & vbCrLf & "        <div style=""margin-left: 30px; width: 416px;"">" & vbCrLf & "            "))
            Dim loadingError As Label = __BuildControlErrorLoadingImageLabel()
            parser.AddParsedSubObject(loadingError)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "        <div style=""margin-left: 30px; margin-top: 15px; margin-bottom: 5px;"">" & vbCrLf & vbTab & vbTab & "    "))
            Dim imageHeader As Label = __BuildControlImageTabHeader()
            parser.AddParsedSubObject(imageHeader)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "        <table cellpadding=""0"" cellspacing=""0"" style=""margin-left: 30px;""><tr>" & vbCrLf & "            <td>" & vbCrLf & vbTab & vbTab & "        <div style=""overflow: auto; max-height: 212px; width: 416px;"">" & vbCrLf & vbTab & vbTab & vbTab & "        "))
            Dim images As GridView = __BuildControlImageTable()
            parser.AddParsedSubObject(images)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "        </div>" & vbCrLf & "            </td>" & vbCrLf & vbTab & vbTab & vbTab & "<td style=""vertical-align: top;"">" & vbCrLf & "                <div style=""margin-left: 3px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    "))
            Dim imageDelete As Button = __BuildControlImageDeleteButton()
            parser.AddParsedSubObject(imageDelete)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </div>" & vbCrLf & vbTab & vbTab & vbTab & "</td>" & vbCrLf & "        </tr></table>" & vbCrLf & "        <div style=""margin-top: 20px; margin-left: 10px; margin-bottom: 10px;"">" & vbCrLf & "            "))
            Dim paramHeader As Label = __BuildControlRegParamTabHeader()
            parser.AddParsedSubObject(paramHeader)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "        <table cellpadding=""0"" cellspacing=""0"" style=""margin-left: 30px;""><tr>" & vbCrLf & "            <td style=""width: 416px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<div style=""overflow: auto; max-height: 212px; width: 416px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim parameters As GridView = __BuildControlRegParametersTable()
            parser.AddParsedSubObject(parameters)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</div>" & vbCrLf & "            </td>" & vbCrLf & vbTab & vbTab & vbTab & "<td style=""vertical-align: top;"">" & vbCrLf & "                <div style=""margin-left: 3px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim paramDelete As Button = __BuildControlRegParameterDeleteButton()
            parser.AddParsedSubObject(paramDelete)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </div>" & vbCrLf & vbTab & vbTab & vbTab & "</td></tr>" & vbCrLf & "            <tr><td>" & vbCrLf & "                <div style=""height: 0px;"" id=""ErrorSameParameterNameLabelDiv"" >" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    "))
            Dim sameNameError As Label = __BuildControlErrorSameParameterNameLabel()
            parser.AddParsedSubObject(sameNameError)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </div>" & vbCrLf & "            </td></tr>" & vbCrLf & "            <tr><td>" & vbCrLf & "                <div style=""margin-top: 10px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    "))
            Dim newParameter As Label = __BuildControlNewParameterLabel()
            parser.AddParsedSubObject(newParameter)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </div>" & vbCrLf & "            </td></tr>" & vbCrLf & "            <td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
            Dim paramName As TextBox = __BuildControlRegParameterNameTextBox()
            parser.AddParsedSubObject(paramName)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td>" & vbCrLf & "                <div style=""margin-left: 3px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "    "))
            Dim paramAdd As Button = __BuildControlNewRegParameterAddButton()
            parser.AddParsedSubObject(paramAdd)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </div>" & vbCrLf & "            </td></tr>" & vbCrLf & "            <tr height=""5""><td></td></tr>" & vbCrLf & "            <tr><td>" & vbCrLf & vbTab & vbTab & vbTab & "    "))
            Dim definitions As DropDownList = __BuildControlAvailibleDefinitionsList()
            parser.AddParsedSubObject(definitions)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            </td>" & vbCrLf & "            <td>" & vbCrLf & "                <div style=""margin-left: 3px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim definitionAdd As Button = __BuildControlAvailibleDefinitionAddButton()
            parser.AddParsedSubObject(definitionAdd)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                </div>" & vbCrLf & "            </td>" & vbCrLf & "        </tr></table>" & vbCrLf & "        <div style=""margin-left: 30px; margin-top: 5px; margin-bottom: 15px; width: 416px"">" & vbCrLf & "            "))
            Dim emptyRequired As Label = __BuildControlEmptyRequiredParameterLabel()
            parser.AddParsedSubObject(emptyRequired)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "        <div style=""margin-left: 30px; margin-bottom: 15px; width: 416px"">" & vbCrLf & "        <table cellpadding=""0"" cellspacing=""0"" style=""width: 100%;""><tr>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td width=""1"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim send As Button = __BuildControlSendButton()
            parser.AddParsedSubObject(send)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td width=""1"">&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td width=""1"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim apply As Button = __BuildControlApplyButton()
            parser.AddParsedSubObject(apply)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td width=""1"">&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td width=""1"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim delete As Button = __BuildControlDeleteButton()
            parser.AddParsedSubObject(delete)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</td>" & vbCrLf & "        </tr></table>" & vbCrLf & "        </div>" & vbCrLf & "        <hr />" & vbCrLf & "        <div style=""margin-top: 15px; margin-left: 10px; margin-bottom: 10px;"">" & vbCrLf & vbTab & vbTab & vbTab))
            Dim generalPrompt As Label = __BuildControlLabel1()
            parser.AddParsedSubObject(generalPrompt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "        <table cellpadding=""0"" cellspacing=""0"" style=""margin-left: 30px;""><tr>" & vbCrLf & "            <td>" & vbCrLf & "                <div style=""overflow: auto; width: 416px;"">" & vbCrLf & "                    "))
            Dim priorityPrompt As Label = __BuildControlLabel2()
            parser.AddParsedSubObject(priorityPrompt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div style=""margin-top: 5px; margin-bottom: 10px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "        "))
            Dim priorityList As DropDownList = __BuildControlBatchPriorityList()
            parser.AddParsedSubObject(priorityList)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "                    "))
            Dim descriptionPrompt As Label = __BuildControlLabel3()
            parser.AddParsedSubObject(descriptionPrompt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    <div style=""margin-top: 5px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
            Dim descriptionBox As TextBox = __BuildControlBatchDescriptionTextBox()
            parser.AddParsedSubObject(descriptionBox)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "                </div>" & vbCrLf & "            </td>" & vbCrLf & "            <td valign=""top"" >" & vbCrLf & "                <table style=""margin-top:14px; margin-left: 5px;"">" & vbCrLf & "                    <tr><td>" & vbCrLf & "                        "))
            Dim typePrompt As Label = __BuildControlLabel4()
            parser.AddParsedSubObject(typePrompt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td><td>" & vbCrLf & "                        "))
            Dim typeLabel As Label = __BuildControlBatchTypeLabel()
            parser.AddParsedSubObject(typeLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td></tr>" & vbCrLf & "                     <tr height=""5""><td></td></tr>" & vbCrLf & "                    <tr><td>" & vbCrLf & "                        "))
            Dim idPrompt As Label = __BuildControlLabel5()
            parser.AddParsedSubObject(idPrompt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td><td>" & vbCrLf & "                        "))
            Dim idLabel As Label = __BuildControlBatchIdLabel()
            parser.AddParsedSubObject(idLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td></tr>" & vbCrLf & "                     <tr height=""5""><td></td></tr>" & vbCrLf & "                    <tr><td>" & vbCrLf & "                        "))
            Dim createdPrompt As Label = __BuildControlLabel6()
            parser.AddParsedSubObject(createdPrompt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td><td>" & vbCrLf & "                        "))
            Dim createdLabel As Label = __BuildControlBatchCreatedLabel()
            parser.AddParsedSubObject(createdLabel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </td></tr>" & vbCrLf & "                </table>" & vbCrLf & "            </td>" & vbCrLf & "        </tr></table>" & vbCrLf & "    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode>
        Private Function __BuildControlmainForm() As HtmlForm
            Dim ctrl As New HtmlForm()
            mainForm = ctrl
            ctrl.ID = "mainForm"
            DirectCast(ctrl, IAttributeAccessor).SetAttribute("class", "login_MainFormClass")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Dim header As HtmlGenericControl = __BuildControlheaderDiv()
            parser.AddParsedSubObject(header)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<div id=""outerContent"">" & vbCrLf & "<div id=""innerContent"">" & vbCrLf & "    <table width=""100%""><tr>" & vbCrLf & "         <td><div style=""text-align: left; font-size: small"">" & vbCrLf & "            <" & vbCrLf & "    " & vbTab & "    "))
            Dim batchListLink As LinkButton = __BuildControltoBatchList()
            parser.AddParsedSubObject(batchListLink)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div></td>" & vbCrLf & "         <td>"))
            Dim plugin As HtmlGenericControl = __BuildControlpluginDiv()
            parser.AddParsedSubObject(plugin)
            parser.AddParsedSubObject(New LiteralControl("</td>" & vbCrLf & "    </tr></table>" & vbCrLf & "     "))
            Dim create As HtmlGenericControl = __BuildControlcreateDiv()
            parser.AddParsedSubObject(create)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<div id=""loadingDiv"" style=""height: 0px; visibility:collapse;"">" & vbCrLf & vbTab & vbTab & "<img src=""Images/loader.gif""/>" & vbCrLf & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab & "<br />" & vbCrLf & vbTab & vbTab))
            Dim uploading As Label = __BuildControl__control9()
            parser.AddParsedSubObject(uploading)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "</div>" & vbCrLf & "     "))
            Dim batch As HtmlGenericControl = __BuildControlbatchDiv()
            parser.AddParsedSubObject(batch)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</div>" & vbCrLf & "</div>" & vbCrLf))
            Return ctrl
        End Function

        <DebuggerNonUserCode>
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

        <DebuggerNonUserCode>
        Private Sub __BuildControlTree(__ctrl As scanningwithoutplugin_aspx)
            __ctrl.EnableTheming = False
            __ctrl.Culture = "auto"
            __ctrl.UICulture = "auto"
            __ctrl.Theme = "DefaultTheme"
            __ctrl.MaintainScrollPositionOnPostBack = True
            InitializeCulture()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            Dim head As HtmlHead = __BuildControl__control2()
            parser.AddParsedSubObject(head)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Dim body As HtmlGenericControl = __BuildControlmainBody()
            parser.AddParsedSubObject(body)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</html>"))
            __ctrl.Title = Convert.ToString(Me.GetLocalResourceObject("ScanningKey.Title"), CultureInfo.CurrentCulture)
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
            Return 2059515395
        End Function

        <DebuggerNonUserCode>
        Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
