Option Strict On
Option Explicit On

Imports Resources
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
Public Class batchpropertiespage_aspx
    Inherits Global.Torlatix.WelleLia.WebStations.Verification.BatchPropertiesPage
    Implements System.Web.SessionState.IRequiresSessionState

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        MyBase.AppRelativeVirtualPath = "~/BatchPropertiesPage.aspx"
        If Not __initialized Then
            __stringResource = Nothing
            Dim dependencies(0) As String
            dependencies(0) = "~/BatchPropertiesPage.aspx"
            __fileDependencies = MyBase.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
    End Sub

    '''<summary>
    '''Свойство Profile.
    '''</summary>
    '''<remarks>
    '''Автоматически генерируется.
    '''</remarks>
    Protected Shadows ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''Свойство ApplicationInstance.
    '''</summary>
    '''<remarks>
    '''Автоматически генерируется.
    '''</remarks>
    Protected Shadows ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As HtmlTitle
        Dim title As New HtmlTitle()
        Return title
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As HtmlLink
        Dim iconLink As New HtmlLink()
        CType(iconLink, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
        iconLink.Href = Convert.ToString(GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CultureInfo.CurrentCulture)
        Return iconLink
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As PlaceHolder
        Dim styleHolder As New PlaceHolder()
        Dim parser As IParserAccessor = styleHolder
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"" src=""Scripts/jquery-1.7.2.min.js""></script>" & vbCrLf & vbTab & "<script type=""text/javascript"" src=""GlobalScripts.js""></script>" & vbCrLf))
        Return styleHolder
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As HtmlHead
        Dim head As New HtmlHead("head")
        Dim title As HtmlTitle = __BuildControl__control3()
        Dim parser As IParserAccessor = head
        parser.AddParsedSubObject(title)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<base target=""_self"" />" & vbCrLf & vbTab))
        Dim iconLink As HtmlLink = __BuildControl__control4()
        parser.AddParsedSubObject(iconLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"" src=""Scripts/jquery-1.7.2.min.js""></script>" &
            vbCrLf & vbTab & "<script type=""text/javascript"" src=""Scripts/BatchPropertiesScripts.js""></script>" &
            vbCrLf & vbTab))
        Dim styleHolder As PlaceHolder = __BuildControl__control5()
        parser.AddParsedSubObject(styleHolder)
        Return head
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control7() As AjaxControlToolkit.ToolkitScriptManager
        Dim toolkitManager As New AjaxControlToolkit.ToolkitScriptManager()
        CType(toolkitManager, Control).ApplyStyleSheetSkin(Me)
        CType(toolkitManager, ScriptManager).EnablePartialRendering = True
        Return toolkitManager
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control11() As Label
        Dim headerLabel As New Label()
        headerLabel.TemplateControl = Me
        headerLabel.ApplyStyleSheetSkin(Me)
        CType(headerLabel, IAttributeAccessor).SetAttribute("style", "color: #333333;")
        headerLabel.Text = Convert.ToString(GetLocalResourceObject("GeneralTab"), CultureInfo.CurrentCulture)
        Return headerLabel
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control10(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim headerLabel As Label = __BuildControl__control11()
        parser.AddParsedSubObject(headerLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control13() As Literal
        Dim textLiteral As New Literal()
        textLiteral.TemplateControl = Me
        textLiteral.Text = Convert.ToString(GetLocalResourceObject("Priority"), CultureInfo.CurrentCulture)
        Return textLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control15() As ListItem
        Dim item As New ListItem()
        item.Value = "2"
        item.Text = Convert.ToString(GetGlobalResourceObject("GlobalResources", "HighestPriority"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control16() As ListItem
        Dim item As New ListItem()
        item.Value = "1"
        item.Text = Convert.ToString(GetGlobalResourceObject("GlobalResources", "HighPriority"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control17() As ListItem
        Dim item As New ListItem()
        item.Value = "0"
        item.Text = Convert.ToString(GetGlobalResourceObject("GlobalResources", "NormalPriority"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control18() As ListItem
        Dim item As New ListItem()
        item.Value = "-1"
        item.Text = Convert.ToString(GetGlobalResourceObject("GlobalResources", "LowPriority"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control19() As ListItem
        Dim item As New ListItem()
        item.Value = "-2"
        item.Text = Convert.ToString(GetGlobalResourceObject("GlobalResources", "LowestPriority"), CultureInfo.CurrentCulture)
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control14(__ctrl As ListItemCollection)
        Dim highestItem As ListItem = __BuildControl__control15()
        __ctrl.Add(highestItem)
        Dim highItem As ListItem = __BuildControl__control16()
        __ctrl.Add(highItem)
        Dim normalItem As ListItem = __BuildControl__control17()
        __ctrl.Add(normalItem)
        Dim lowItem As ListItem = __BuildControl__control18()
        __ctrl.Add(lowItem)
        Dim lowestItem As ListItem = __BuildControl__control19()
        __ctrl.Add(lowestItem)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlBatchPriorityList() As DropDownList
        Dim priorityList As New DropDownList()
        BatchPriorityList = priorityList
        priorityList.TemplateControl = Me
        priorityList.ApplyStyleSheetSkin(Me)
        priorityList.ID = "BatchPriorityList"
        priorityList.Width = New Unit(100.0, UnitType.Percentage)
        __BuildControl__control14(priorityList.Items)
        Return priorityList
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control20() As Literal
        Dim textLiteral As New Literal()
        textLiteral.TemplateControl = Me
        textLiteral.Text = Convert.ToString(GetLocalResourceObject("BatchType"), CultureInfo.CurrentCulture)
        Return textLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBatchTypeLabel() As Literal
        Dim valueLiteral As New Literal()
        BatchTypeLabel = valueLiteral
        valueLiteral.TemplateControl = Me
        valueLiteral.ID = "BatchTypeLabel"
        Return valueLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control21() As Literal
        Dim textLiteral As New Literal()
        textLiteral.TemplateControl = Me
        textLiteral.Text = Convert.ToString(GetLocalResourceObject("Created"), CultureInfo.CurrentCulture)
        Return textLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBatchCreatedLabel() As Literal
        Dim valueLiteral As New Literal()
        BatchCreatedLabel = valueLiteral
        valueLiteral.TemplateControl = Me
        valueLiteral.ID = "BatchCreatedLabel"
        Return valueLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control22() As Literal
        Dim textLiteral As New Literal()
        textLiteral.TemplateControl = Me
        textLiteral.Text = Convert.ToString(GetLocalResourceObject("Contains"), CultureInfo.CurrentCulture)
        Return textLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBatchContainsLabel() As Literal
        Dim valueLiteral As New Literal()
        BatchContainsLabel = valueLiteral
        valueLiteral.TemplateControl = Me
        valueLiteral.ID = "BatchContainsLabel"
        Return valueLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control23() As Literal
        Dim textLiteral As New Literal()
        textLiteral.TemplateControl = Me
        textLiteral.Text = Convert.ToString(GetLocalResourceObject("BatchId"), CultureInfo.CurrentCulture)
        Return textLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBatchIdLabel() As Literal
        Dim valueLiteral As New Literal()
        BatchIdLabel = valueLiteral
        valueLiteral.TemplateControl = Me
        valueLiteral.ID = "BatchIdLabel"
        Return valueLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control24() As Literal
        Dim textLiteral As New Literal()
        textLiteral.TemplateControl = Me
        textLiteral.Text = Convert.ToString(GetLocalResourceObject("Description"), CultureInfo.CurrentCulture)
        Return textLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlBatchDescriptionTextBox() As TextBox
        Dim descriptionBox As New TextBox()
        BatchDescriptionTextBox = descriptionBox
        descriptionBox.TemplateControl = Me
        descriptionBox.ApplyStyleSheetSkin(Me)
        descriptionBox.ID = "BatchDescriptionTextBox"
        descriptionBox.Rows = 7
        descriptionBox.TextMode = TextBoxMode.MultiLine
        descriptionBox.Width = New Unit(100.0, UnitType.Percentage)
        CType(descriptionBox, IAttributeAccessor).SetAttribute("style", "resize: none;")
        Return descriptionBox
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control12(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<table width=""100%"" cellpadding=""5"" style=""font-size: 9pt;"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_PropertyClass"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim priorityLiteral As Literal = __BuildControl__control13()
        parser.AddParsedSubObject(priorityLiteral)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim priorityList As DropDownList = __BuildControlBatchPriorityList()
        parser.AddParsedSubObject(priorityList)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_PropertyClass"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim typeLiteral As Literal = __BuildControl__control20()
        parser.AddParsedSubObject(typeLiteral)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
        Dim typeValue As Literal = __BuildControlBatchTypeLabel()
        parser.AddParsedSubObject(typeValue)
        parser.AddParsedSubObject(New LiteralControl("</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_PropertyClass"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim createdLiteral As Literal = __BuildControl__control21()
        parser.AddParsedSubObject(createdLiteral)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
        Dim createdValue As Literal = __BuildControlBatchCreatedLabel()
        parser.AddParsedSubObject(createdValue)
        parser.AddParsedSubObject(New LiteralControl("</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_PropertyClass"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim containsLiteral As Literal = __BuildControl__control22()
        parser.AddParsedSubObject(containsLiteral)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
        Dim containsValue As Literal = __BuildControlBatchContainsLabel()
        parser.AddParsedSubObject(containsValue)
        parser.AddParsedSubObject(New LiteralControl("</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_PropertyClass"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim idLiteral As Literal = __BuildControl__control23()
        parser.AddParsedSubObject(idLiteral)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>"))
        Dim idValue As Literal = __BuildControlBatchIdLabel()
        parser.AddParsedSubObject(idValue)
        parser.AddParsedSubObject(New LiteralControl("</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_PropertyClass"" valign=""top"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim descriptionLiteral As Literal = __BuildControl__control24()
        parser.AddParsedSubObject(descriptionLiteral)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<div style=""padding-right: 7px;"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim descriptionBox As TextBox = __BuildControlBatchDescriptionTextBox()
        parser.AddParsedSubObject(descriptionBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</div>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control9() As AjaxControlToolkit.TabPanel
        Dim panel As New AjaxControlToolkit.TabPanel()
        CType(panel, Control).ApplyStyleSheetSkin(Me)
        panel.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control10))
        panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control12))
        Return panel
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control27() As Label
        Dim headerLabel As New Label()
        headerLabel.TemplateControl = Me
        headerLabel.ApplyStyleSheetSkin(Me)
        CType(headerLabel, IAttributeAccessor).SetAttribute("style", "color: #333333;")
        headerLabel.Text = Convert.ToString(GetLocalResourceObject("ProcessingTab"), CultureInfo.CurrentCulture)
        Return headerLabel
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control26(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim headerLabel As Label = __BuildControl__control27()
        parser.AddParsedSubObject(headerLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control29() As Literal
        Dim textLiteral As New Literal()
        textLiteral.TemplateControl = Me
        textLiteral.Text = Convert.ToString(GetLocalResourceObject("Documents"), CultureInfo.CurrentCulture)
        Return textLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control30() As Literal
        Dim textLiteral As New Literal()
        textLiteral.TemplateControl = Me
        textLiteral.Text = Convert.ToString(GetLocalResourceObject("Assembled"), CultureInfo.CurrentCulture)
        Return textLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDocumentsAssembledLabel() As Literal
        Dim valueLiteral As New Literal()
        DocumentsAssembledLabel = valueLiteral
        valueLiteral.TemplateControl = Me
        valueLiteral.ID = "DocumentsAssembledLabel"
        Return valueLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control31() As Literal
        Dim textLiteral As New Literal()
        textLiteral.TemplateControl = Me
        textLiteral.Text = Convert.ToString(GetLocalResourceObject("Recognized"), CultureInfo.CurrentCulture)
        Return textLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDocumentsRecognizedLabel() As Literal
        Dim valueLiteral As New Literal()
        DocumentsRecognizedLabel = valueLiteral
        valueLiteral.TemplateControl = Me
        valueLiteral.ID = "DocumentsRecognizedLabel"
        Return valueLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control32() As Literal
        Dim textLiteral As New Literal()
        textLiteral.TemplateControl = Me
        textLiteral.Text = Convert.ToString(GetLocalResourceObject("Verified"), CultureInfo.CurrentCulture)
        Return textLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDocumentsVerifiedLabel() As Literal
        Dim valueLiteral As New Literal()
        DocumentsVerifiedLabel = valueLiteral
        valueLiteral.TemplateControl = Me
        valueLiteral.ID = "DocumentsVerifiedLabel"
        Return valueLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control33() As Literal
        Dim textLiteral As New Literal()
        textLiteral.TemplateControl = Me
        textLiteral.Text = Convert.ToString(GetLocalResourceObject("Exported"), CultureInfo.CurrentCulture)
        Return textLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDocumentsExportedLabel() As Literal
        Dim valueLiteral As New Literal()
        DocumentsExportedLabel = valueLiteral
        valueLiteral.TemplateControl = Me
        valueLiteral.ID = "DocumentsExportedLabel"
        Return valueLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control34() As Literal
        Dim textLiteral As New Literal()
        textLiteral.TemplateControl = Me
        textLiteral.Text = Convert.ToString(GetLocalResourceObject("Symbols"), CultureInfo.CurrentCulture)
        Return textLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control35() As Literal
        Dim textLiteral As New Literal()
        textLiteral.TemplateControl = Me
        textLiteral.Text = Convert.ToString(GetLocalResourceObject("Recognized"), CultureInfo.CurrentCulture)
        Return textLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlSymbolsRecognizedLabel() As Literal
        Dim valueLiteral As New Literal()
        SymbolsRecognizedLabel = valueLiteral
        valueLiteral.TemplateControl = Me
        valueLiteral.ID = "SymbolsRecognizedLabel"
        Return valueLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control36() As Literal
        Dim textLiteral As New Literal()
        textLiteral.TemplateControl = Me
        textLiteral.Text = Convert.ToString(GetLocalResourceObject("Uncertain"), CultureInfo.CurrentCulture)
        Return textLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlSymbolsUncertainLabel() As Literal
        Dim valueLiteral As New Literal()
        SymbolsUncertainLabel = valueLiteral
        valueLiteral.TemplateControl = Me
        valueLiteral.ID = "SymbolsUncertainLabel"
        Return valueLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control37() As Literal
        Dim textLiteral As New Literal()
        textLiteral.TemplateControl = Me
        textLiteral.Text = Convert.ToString(GetLocalResourceObject("ForVerification"), CultureInfo.CurrentCulture)
        Return textLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlSymbolsForVerificationLabel() As Literal
        Dim valueLiteral As New Literal()
        SymbolsForVerificationLabel = valueLiteral
        valueLiteral.TemplateControl = Me
        valueLiteral.ID = "SymbolsForVerificationLabel"
        Return valueLiteral
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control28(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<table width=""100%"" cellpadding=""2"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colspan=""2""><table width=""100%"" cellpadding=""5"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingHeaderClass"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim documentsLiteral As Literal = __BuildControl__control29()
        parser.AddParsedSubObject(documentsLiteral)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td><div class=""properties_LineDivClass""></div></td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</table></td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingPromptClass"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim assembledLiteral As Literal = __BuildControl__control30()
        parser.AddParsedSubObject(assembledLiteral)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingValueClass"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim assembledValue As Literal = __BuildControlDocumentsAssembledLabel()
        parser.AddParsedSubObject(assembledValue)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingPromptClass"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim documentsRecognizedLiteral As Literal = __BuildControl__control31()
        parser.AddParsedSubObject(documentsRecognizedLiteral)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingValueClass"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim documentsRecognizedValue As Literal = __BuildControlDocumentsRecognizedLabel()
        parser.AddParsedSubObject(documentsRecognizedValue)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingPromptClass"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim verifiedLiteral As Literal = __BuildControl__control32()
        parser.AddParsedSubObject(verifiedLiteral)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingValueClass"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim verifiedValue As Literal = __BuildControlDocumentsVerifiedLabel()
        parser.AddParsedSubObject(verifiedValue)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingPromptClass"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim exportedLiteral As Literal = __BuildControl__control33()
        parser.AddParsedSubObject(exportedLiteral)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingValueClass"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim exportedValue As Literal = __BuildControlDocumentsExportedLabel()
        parser.AddParsedSubObject(exportedValue)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colspan=""2""><table width=""100%"" cellpadding=""5"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingHeaderClass"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim symbolsLiteral As Literal = __BuildControl__control34()
        parser.AddParsedSubObject(symbolsLiteral)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td><div class=""properties_LineDivClass""></div></td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</table></td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingPromptClass"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim symbolsRecognizedLiteral As Literal = __BuildControl__control35()
        parser.AddParsedSubObject(symbolsRecognizedLiteral)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingValueClass"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim symbolsRecognizedValue As Literal = __BuildControlSymbolsRecognizedLabel()
        parser.AddParsedSubObject(symbolsRecognizedValue)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingPromptClass"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim uncertainLiteral As Literal = __BuildControl__control36()
        parser.AddParsedSubObject(uncertainLiteral)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingValueClass"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim uncertainValue As Literal = __BuildControlSymbolsUncertainLabel()
        parser.AddParsedSubObject(uncertainValue)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingPromptClass"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim forVerificationLiteral As Literal = __BuildControl__control37()
        parser.AddParsedSubObject(forVerificationLiteral)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td class=""properties_ProcessingValueClass"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim forVerificationValue As Literal = __BuildControlSymbolsForVerificationLabel()
        parser.AddParsedSubObject(forVerificationValue)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control25() As AjaxControlToolkit.TabPanel
        Dim panel As New AjaxControlToolkit.TabPanel()
        CType(panel, Control).ApplyStyleSheetSkin(Me)
        panel.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control26))
        panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control28))
        Return panel
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlRegParamTabHeader() As Label
        Dim headerLabel As New Label()
        RegParamTabHeader = headerLabel
        headerLabel.TemplateControl = Me
        headerLabel.ApplyStyleSheetSkin(Me)
        headerLabel.ID = "RegParamTabHeader"
        CType(headerLabel, IAttributeAccessor).SetAttribute("style", "color: #333333;")
        Return headerLabel
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control39(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim headerLabel As Label = __BuildControlRegParamTabHeader()
        parser.AddParsedSubObject(headerLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control42() As DataBoundLiteralControl
        Dim emptyText As New DataBoundLiteralControl(2, 1)
        emptyText.TemplateControl = Me
        emptyText.SetStaticString(0, vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        emptyText.SetStaticString(1, vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        AddHandler emptyText.DataBinding, AddressOf __DataBind__control42
        Return emptyText
    End Function

    Public Sub __DataBind__control42(sender As Object, e As EventArgs)
        Dim emptyText As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim row As GridViewRow = CType(emptyText.BindingContainer, GridViewRow)
        emptyText.SetDataBoundString(0, Convert.ToString(GetLocalResourceObject("EmptyParametersList"), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control41(__ctrl As Control)
        Dim emptyText As DataBoundLiteralControl = __BuildControl__control42()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(emptyText)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control46() As CheckBox
        Dim checkAllBox As New CheckBox()
        checkAllBox.TemplateControl = Me
        checkAllBox.ApplyStyleSheetSkin(Me)
        checkAllBox.ID = "checkAllParametersBox"
        Return checkAllBox
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control45(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim checkAllBox As CheckBox = __BuildControl__control46()
        parser.AddParsedSubObject(checkAllBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control48() As CheckBox
        Dim checkedBox As New CheckBox()
        checkedBox.TemplateControl = Me
        checkedBox.ApplyStyleSheetSkin(Me)
        checkedBox.ID = "isParameterCheckedBox"
        Return checkedBox
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control47(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim checkedBox As CheckBox = __BuildControl__control48()
        parser.AddParsedSubObject(checkedBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control44() As TemplateField
        Dim field As New TemplateField()
        field.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control45))
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control47), Nothing)
        field.ItemStyle.HorizontalAlign = HorizontalAlign.Center
        field.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
        field.HeaderStyle.Width = New Unit(20.0, UnitType.Pixel)
        Return field
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control51() As Label
        Dim headerLabel As New Label()
        headerLabel.TemplateControl = Me
        headerLabel.ApplyStyleSheetSkin(Me)
        headerLabel.CssClass = "table_HeaderClass"
        headerLabel.Text = Convert.ToString(GetGlobalResourceObject("GlobalResources", "NameColumn"), CultureInfo.CurrentCulture)
        Return headerLabel
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control50(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim headerLabel As Label = __BuildControl__control51()
        parser.AddParsedSubObject(headerLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control53() As Label
        Dim nameLabel As New Label()
        nameLabel.TemplateControl = Me
        nameLabel.ApplyStyleSheetSkin(Me)
        nameLabel.ID = "RegParamNameLabel"
        nameLabel.CssClass = "table_ContentClass"
        AddHandler nameLabel.DataBinding, AddressOf __DataBinding__control53
        Return nameLabel
    End Function

    Public Sub __DataBinding__control53(sender As Object, e As EventArgs)
        Dim nameLabel As Label = CType(sender, Label)
        Dim container As IDataItemContainer = CType(nameLabel.BindingContainer, IDataItemContainer)
        nameLabel.Text = Convert.ToString(MyBase.Eval("Name"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control52(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim nameLabel As Label = __BuildControl__control53()
        parser.AddParsedSubObject(nameLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control49() As TemplateField
        Dim field As New TemplateField()
        field.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control50))
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control52), Nothing)
        field.ItemStyle.HorizontalAlign = HorizontalAlign.Center
        field.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
        Return field
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control56() As Label
        Dim headerLabel As New Label()
        headerLabel.TemplateControl = Me
        headerLabel.ApplyStyleSheetSkin(Me)
        headerLabel.CssClass = "table_HeaderClass"
        headerLabel.Text = Convert.ToString(GetGlobalResourceObject("GlobalResources", "ValueColumn"), CultureInfo.CurrentCulture)
        Return headerLabel
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control55(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim headerLabel As Label = __BuildControl__control56()
        parser.AddParsedSubObject(headerLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control58() As TextBox
        Dim valueBox As New TextBox()
        valueBox.TemplateControl = Me
        valueBox.ApplyStyleSheetSkin(Me)
        valueBox.ID = "regParameterValue"
        valueBox.CssClass = "table_RegParamValueClass"
        AddHandler valueBox.DataBinding, AddressOf __DataBinding__control58
        Return valueBox
    End Function

    Public Sub __DataBinding__control58(sender As Object, e As EventArgs)
        Dim valueBox As TextBox = CType(sender, TextBox)
        Dim container As IDataItemContainer = CType(valueBox.BindingContainer, IDataItemContainer)
        valueBox.Text = Convert.ToString(MyBase.Eval("Value"), CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control57(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim valueBox As TextBox = __BuildControl__control58()
        parser.AddParsedSubObject(valueBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control54() As TemplateField
        Dim field As New TemplateField()
        field.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control55))
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control57), Nothing)
        field.ItemStyle.HorizontalAlign = HorizontalAlign.Center
        field.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
        Return field
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control43(__ctrl As DataControlFieldCollection)
        Dim checkField As TemplateField = __BuildControl__control44()
        __ctrl.Add(checkField)
        Dim nameField As TemplateField = __BuildControl__control49()
        __ctrl.Add(nameField)
        Dim valueField As TemplateField = __BuildControl__control54()
        __ctrl.Add(valueField)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlRegParametersTable() As GridView
        Dim grid As New GridView()
        RegParametersTable = grid
        grid.TemplateControl = Me
        grid.SkinID = "PropertiesTableSkin"
        grid.ApplyStyleSheetSkin(Me)
        grid.EmptyDataTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control41))
        grid.ID = "RegParametersTable"
        grid.CssClass = "table_TableClass"
        __BuildControl__control43(grid.Columns)
        RemoveHandler grid.RowCreated, AddressOf MyBase.RegParameterRowCreated
        AddHandler grid.RowCreated, AddressOf MyBase.RegParameterRowCreated
        Return grid
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlErrorSameParameterNameLabel() As Label
        Dim errorLabel As New Label()
        ErrorSameParameterNameLabel = errorLabel
        errorLabel.TemplateControl = Me
        errorLabel.ApplyStyleSheetSkin(Me)
        errorLabel.ID = "ErrorSameParameterNameLabel"
        errorLabel.CssClass = "properties_ErrorMessageClass"
        errorLabel.Text = Convert.ToString(GetGlobalResourceObject("GlobalResources", "SameParameterName"), CultureInfo.CurrentCulture)
        Return errorLabel
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlNewParameterLabel() As Label
        Dim promptLabel As New Label()
        NewParameterLabel = promptLabel
        promptLabel.TemplateControl = Me
        promptLabel.ApplyStyleSheetSkin(Me)
        promptLabel.ID = "NewParameterLabel"
        CType(promptLabel, IAttributeAccessor).SetAttribute("style", "color: #333333; font-size: 9pt; white-space: nowrap;")
        promptLabel.Text = Convert.ToString(GetLocalResourceObject("AddParameter"), CultureInfo.CurrentCulture)
        Return promptLabel
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlRegParameterDeleteButton() As Button
        Dim deleteButton As New Button()
        RegParameterDeleteButton = deleteButton
        deleteButton.TemplateControl = Me
        deleteButton.ApplyStyleSheetSkin(Me)
        deleteButton.ID = "RegParameterDeleteButton"
        deleteButton.CssClass = "properties_DialogButtonClass"
        deleteButton.Enabled = False
        deleteButton.Text = Convert.ToString(GetLocalResourceObject("DeleteButton"), CultureInfo.CurrentCulture)
        RemoveHandler deleteButton.Click, AddressOf MyBase.RegParameterDeleteButtonClicked
        AddHandler deleteButton.Click, AddressOf MyBase.RegParameterDeleteButtonClicked
        Return deleteButton
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlRegParameterNameTextBox() As TextBox
        Dim nameBox As New TextBox()
        RegParameterNameTextBox = nameBox
        nameBox.TemplateControl = Me
        nameBox.ApplyStyleSheetSkin(Me)
        nameBox.ID = "RegParameterNameTextBox"
        CType(nameBox, IAttributeAccessor).SetAttribute("style", "width: 150px; font-size: 9pt; height: 17px;")
        Return nameBox
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlNewRegParameterAddButton() As Button
        Dim addButton As New Button()
        NewRegParameterAddButton = addButton
        addButton.TemplateControl = Me
        addButton.ApplyStyleSheetSkin(Me)
        addButton.ID = "NewRegParameterAddButton"
        addButton.CssClass = "properties_DialogButtonClass2"
        addButton.Text = Convert.ToString(GetLocalResourceObject("AddButton"), CultureInfo.CurrentCulture)
        RemoveHandler addButton.Click, AddressOf MyBase.NewRegParameterAddButtonClicked
        AddHandler addButton.Click, AddressOf MyBase.NewRegParameterAddButtonClicked
        Return addButton
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlAvailibleDefinitionsList() As DropDownList
        Dim definitionsList As New DropDownList()
        AvailibleDefinitionsList = definitionsList
        definitionsList.TemplateControl = Me
        definitionsList.ApplyStyleSheetSkin(Me)
        definitionsList.ID = "AvailibleDefinitionsList"
        definitionsList.DataTextField = "Name"
        definitionsList.DataValueField = "Name"
        CType(definitionsList, IAttributeAccessor).SetAttribute("style", "width: 100%; font-size: 9pt; height: 23px;")
        Return definitionsList
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlAvailibleDefinitionAddButton() As Button
        Dim addButton As New Button()
        AvailibleDefinitionAddButton = addButton
        addButton.TemplateControl = Me
        addButton.ApplyStyleSheetSkin(Me)
        addButton.ID = "AvailibleDefinitionAddButton"
        addButton.CssClass = "properties_DialogButtonClass"
        addButton.Text = Convert.ToString(GetLocalResourceObject("AddButton"), CultureInfo.CurrentCulture)
        RemoveHandler addButton.Click, AddressOf MyBase.AvailibleDefinitionAddButtonClicked
        AddHandler addButton.Click, AddressOf MyBase.AvailibleDefinitionAddButtonClicked
        Return addButton
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control40(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<div style=""overflow: auto; height: 183px;"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim parametersGrid As GridView = __BuildControlRegParametersTable()
        parser.AddParsedSubObject(parametersGrid)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</div>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim errorLabel As Label = __BuildControlErrorSameParameterNameLabel()
        parser.AddParsedSubObject(errorLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<table cellpadding=""0"" cellspacing=""0"" style=""width: 100%; margin-top: 10px;"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colspan=""3"" style=""width: 1px;"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim promptLabel As Label = __BuildControlNewParameterLabel()
        parser.AddParsedSubObject(promptLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim deleteButton As Button = __BuildControlRegParameterDeleteButton()
        parser.AddParsedSubObject(deleteButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim nameBox As TextBox = __BuildControlRegParameterNameTextBox()
        parser.AddParsedSubObject(nameBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">&nbsp;</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim newParameterButton As Button = __BuildControlNewRegParameterAddButton()
        parser.AddParsedSubObject(newParameterButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr height=""5""><td></td></tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim definitionsList As DropDownList = __BuildControlAvailibleDefinitionsList()
        parser.AddParsedSubObject(definitionsList)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">&nbsp;</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim definitionAddButton As Button = __BuildControlAvailibleDefinitionAddButton()
        parser.AddParsedSubObject(definitionAddButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control38() As AjaxControlToolkit.TabPanel
        Dim panel As New AjaxControlToolkit.TabPanel()
        CType(panel, Control).ApplyStyleSheetSkin(Me)
        panel.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control39))
        panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control40))
        Return panel
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlAttachmentTabHeader() As Label
        Dim headerLabel As New Label()
        AttachmentTabHeader = headerLabel
        headerLabel.TemplateControl = Me
        headerLabel.ApplyStyleSheetSkin(Me)
        headerLabel.ID = "AttachmentTabHeader"
        CType(headerLabel, IAttributeAccessor).SetAttribute("style", "color: #333333;")
        Return headerLabel
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control60(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim headerLabel As Label = __BuildControlAttachmentTabHeader()
        parser.AddParsedSubObject(headerLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control63() As DataBoundLiteralControl
        Dim emptyText As New DataBoundLiteralControl(2, 1)
        emptyText.TemplateControl = Me
        emptyText.SetStaticString(0, vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        emptyText.SetStaticString(1, vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab)
        AddHandler emptyText.DataBinding, AddressOf __DataBind__control63
        Return emptyText
    End Function

    Public Sub __DataBind__control63(sender As Object, e As EventArgs)
        Dim emptyText As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
        Dim row As GridViewRow = CType(emptyText.BindingContainer, GridViewRow)
        emptyText.SetDataBoundString(0, Convert.ToString(GetLocalResourceObject("EmptyAttachmentsList"), CultureInfo.CurrentCulture))
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control62(__ctrl As Control)
        Dim emptyText As DataBoundLiteralControl = __BuildControl__control63()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(emptyText)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control67() As CheckBox
        Dim checkAllBox As New CheckBox()
        checkAllBox.TemplateControl = Me
        checkAllBox.ApplyStyleSheetSkin(Me)
        checkAllBox.ID = "checkAllAttachmentsBox"
        Return checkAllBox
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control66(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim checkAllBox As CheckBox = __BuildControl__control67()
        parser.AddParsedSubObject(checkAllBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control69() As CheckBox
        Dim checkedBox As New CheckBox()
        checkedBox.TemplateControl = Me
        checkedBox.ApplyStyleSheetSkin(Me)
        checkedBox.ID = "isAttachmentCheckedBox"
        Return checkedBox
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control68(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim checkedBox As CheckBox = __BuildControl__control69()
        parser.AddParsedSubObject(checkedBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control65() As TemplateField
        Dim field As New TemplateField()
        field.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control66))
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control68), Nothing)
        field.ItemStyle.HorizontalAlign = HorizontalAlign.Center
        field.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
        field.HeaderStyle.Width = New Unit(20.0, UnitType.Pixel)
        Return field
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control72() As Label
        Dim headerLabel As New Label()
        headerLabel.TemplateControl = Me
        headerLabel.ApplyStyleSheetSkin(Me)
        headerLabel.CssClass = "table_HeaderClass"
        headerLabel.Text = Convert.ToString(GetGlobalResourceObject("GlobalResources", "NameColumn"), CultureInfo.CurrentCulture)
        Return headerLabel
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control71(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim headerLabel As Label = __BuildControl__control72()
        parser.AddParsedSubObject(headerLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control74() As LinkButton
        Dim nameLink As New LinkButton()
        nameLink.TemplateControl = Me
        nameLink.ApplyStyleSheetSkin(Me)
        nameLink.ID = "attachmentName"
        CType(nameLink, IAttributeAccessor).SetAttribute("style", "font-size: 9pt;")
        AddHandler nameLink.DataBinding, AddressOf __DataBinding__control74
        RemoveHandler nameLink.Command, AddressOf MyBase.SaveAttachment
        AddHandler nameLink.Command, AddressOf MyBase.SaveAttachment
        Return nameLink
    End Function

    Public Sub __DataBinding__control74(sender As Object, e As EventArgs)
        Dim nameLink As LinkButton = CType(sender, LinkButton)
        Dim container As IDataItemContainer = CType(nameLink.BindingContainer, IDataItemContainer)
        nameLink.Text = Convert.ToString(container.DataItem, CultureInfo.CurrentCulture)
        nameLink.CommandArgument = Convert.ToString(container.DataItem, CultureInfo.CurrentCulture)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control73(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim nameLink As LinkButton = __BuildControl__control74()
        parser.AddParsedSubObject(nameLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control70() As TemplateField
        Dim field As New TemplateField()
        field.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control71))
        field.ItemTemplate = New CompiledBindableTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control73), Nothing)
        field.ItemStyle.HorizontalAlign = HorizontalAlign.Center
        field.HeaderStyle.HorizontalAlign = HorizontalAlign.Center
        Return field
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control64(__ctrl As DataControlFieldCollection)
        Dim checkField As TemplateField = __BuildControl__control65()
        __ctrl.Add(checkField)
        Dim nameField As TemplateField = __BuildControl__control70()
        __ctrl.Add(nameField)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlAttachmentTable() As GridView
        Dim grid As New GridView()
        AttachmentTable = grid
        grid.TemplateControl = Me
        grid.SkinID = "PropertiesTableSkin"
        grid.ApplyStyleSheetSkin(Me)
        grid.EmptyDataTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control62))
        grid.ID = "AttachmentTable"
        grid.DataSourceID = "CurrentAttachmentDataSource"
        grid.CssClass = "table_TableClass"
        __BuildControl__control64(grid.Columns)
        RemoveHandler grid.RowCreated, AddressOf MyBase.AttachmentRowCreated
        AddHandler grid.RowCreated, AddressOf MyBase.AttachmentRowCreated
        Return grid
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlErrorSameAttachmentNameLabel() As Label
        Dim errorLabel As New Label()
        ErrorSameAttachmentNameLabel = errorLabel
        errorLabel.TemplateControl = Me
        errorLabel.ApplyStyleSheetSkin(Me)
        errorLabel.ID = "ErrorSameAttachmentNameLabel"
        errorLabel.CssClass = "properties_ErrorMessageClass"
        errorLabel.Text = Convert.ToString(GetGlobalResourceObject("GlobalResources", "SameAttachmentName"), CultureInfo.CurrentCulture)
        Return errorLabel
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlAttachmentAddLabel() As Label
        Dim promptLabel As New Label()
        AttachmentAddLabel = promptLabel
        promptLabel.TemplateControl = Me
        promptLabel.ApplyStyleSheetSkin(Me)
        promptLabel.ID = "AttachmentAddLabel"
        CType(promptLabel, IAttributeAccessor).SetAttribute("style", "color: #333333; font-size: 11pt; white-space: nowrap;")
        promptLabel.Text = Convert.ToString(GetLocalResourceObject("AddAttachment"), CultureInfo.CurrentCulture)
        Return promptLabel
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlAttachmentDeleteButton() As Button
        Dim deleteButton As New Button()
        AttachmentDeleteButton = deleteButton
        deleteButton.TemplateControl = Me
        deleteButton.ApplyStyleSheetSkin(Me)
        deleteButton.ID = "AttachmentDeleteButton"
        deleteButton.CssClass = "properties_DialogButtonClass"
        deleteButton.Enabled = False
        deleteButton.Text = Convert.ToString(GetLocalResourceObject("DeleteButton"), CultureInfo.CurrentCulture)
        RemoveHandler deleteButton.Click, AddressOf MyBase.AttachmentDeleteButtonClicked
        AddHandler deleteButton.Click, AddressOf MyBase.AttachmentDeleteButtonClicked
        Return deleteButton
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlAttachmentNamePromptLabel() As Label
        Dim promptLabel As New Label()
        AttachmentNamePromptLabel = promptLabel
        promptLabel.TemplateControl = Me
        promptLabel.ApplyStyleSheetSkin(Me)
        promptLabel.ID = "AttachmentNamePromptLabel"
        CType(promptLabel, IAttributeAccessor).SetAttribute("style", "color: #333333; font-size: 9pt;")
        promptLabel.Text = Convert.ToString(GetLocalResourceObject("NamePrompt"), CultureInfo.CurrentCulture)
        Return promptLabel
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlAttachmentNameTextBox() As TextBox
        Dim nameBox As New TextBox()
        AttachmentNameTextBox = nameBox
        nameBox.TemplateControl = Me
        nameBox.ApplyStyleSheetSkin(Me)
        nameBox.ID = "AttachmentNameTextBox"
        CType(nameBox, IAttributeAccessor).SetAttribute("style", "width: 140px; font-size: 9pt; height: 17px;")
        Return nameBox
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlAttachmentPathPromptLabel() As Label
        Dim promptLabel As New Label()
        AttachmentPathPromptLabel = promptLabel
        promptLabel.TemplateControl = Me
        promptLabel.ApplyStyleSheetSkin(Me)
        promptLabel.ID = "AttachmentPathPromptLabel"
        CType(promptLabel, IAttributeAccessor).SetAttribute("style", "color: #333333; font-size: 9pt;")
        promptLabel.Text = Convert.ToString(GetLocalResourceObject("PathPrompt"), CultureInfo.CurrentCulture)
        Return promptLabel
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlAttachmentUploader() As FileUpload
        Dim uploader As New FileUpload()
        AttachmentUploader = uploader
        uploader.TemplateControl = Me
        uploader.ApplyStyleSheetSkin(Me)
        uploader.ID = "AttachmentUploader"
        CType(uploader, IAttributeAccessor).SetAttribute("style", "width: 230px; height: 23px; color: #333333;")
        Return uploader
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlAttachmentUploadButton() As Button
        Dim uploadButton As New Button()
        AttachmentUploadButton = uploadButton
        uploadButton.TemplateControl = Me
        uploadButton.ApplyStyleSheetSkin(Me)
        uploadButton.ID = "AttachmentUploadButton"
        uploadButton.Enabled = False
        uploadButton.CssClass = "properties_DialogButtonClass"
        uploadButton.Text = Convert.ToString(GetLocalResourceObject("UploadButton"), CultureInfo.CurrentCulture)
        RemoveHandler uploadButton.Click, AddressOf MyBase.AttachmentUploadButtonClicked
        AddHandler uploadButton.Click, AddressOf MyBase.AttachmentUploadButtonClicked
        Return uploadButton
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control61(__ctrl As Control)
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<div style=""overflow: auto; height: 183px;"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim attachmentsGrid As GridView = __BuildControlAttachmentTable()
        parser.AddParsedSubObject(attachmentsGrid)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</div>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim errorLabel As Label = __BuildControlErrorSameAttachmentNameLabel()
        parser.AddParsedSubObject(errorLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "<table cellpadding=""0"" cellspacing=""0"" style=""width: 100%; margin-top: 10px;"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colspan=""3"" style=""width: 1px;"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim addLabel As Label = __BuildControlAttachmentAddLabel()
        parser.AddParsedSubObject(addLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim deleteButton As Button = __BuildControlAttachmentDeleteButton()
        parser.AddParsedSubObject(deleteButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim namePromptLabel As Label = __BuildControlAttachmentNamePromptLabel()
        parser.AddParsedSubObject(namePromptLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">&nbsp;</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim nameBox As TextBox = __BuildControlAttachmentNameTextBox()
        parser.AddParsedSubObject(nameBox)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr height=""5""><td></td></tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim pathPromptLabel As Label = __BuildControlAttachmentPathPromptLabel()
        parser.AddParsedSubObject(pathPromptLabel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">&nbsp;</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim uploader As FileUpload = __BuildControlAttachmentUploader()
        parser.AddParsedSubObject(uploader)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr height=""5""><td></td></tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "<td colspan=""3"" style=""width: 1px;"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim uploadButton As Button = __BuildControlAttachmentUploadButton()
        parser.AddParsedSubObject(uploadButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & vbTab & "</tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab & "</table>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab))
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control59() As AjaxControlToolkit.TabPanel
        Dim panel As New AjaxControlToolkit.TabPanel()
        CType(panel, Control).ApplyStyleSheetSkin(Me)
        panel.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control60))
        panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control61))
        Return panel
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As AjaxControlToolkit.TabContainer
        Dim tabs As New AjaxControlToolkit.TabContainer()
        CType(tabs, Control).ApplyStyleSheetSkin(Me)
        CType(tabs, WebControl).Width = New Unit(400.0, UnitType.Pixel)
        CType(tabs, WebControl).Height = New Unit(320.0, UnitType.Pixel)
        Dim parser As IParserAccessor = tabs
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Dim generalPanel As AjaxControlToolkit.TabPanel = __BuildControl__control9()
        parser.AddParsedSubObject(generalPanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Dim processingPanel As AjaxControlToolkit.TabPanel = __BuildControl__control25()
        parser.AddParsedSubObject(processingPanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Dim parametersPanel As AjaxControlToolkit.TabPanel = __BuildControl__control38()
        parser.AddParsedSubObject(parametersPanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab))
        Dim attachmentsPanel As AjaxControlToolkit.TabPanel = __BuildControl__control59()
        parser.AddParsedSubObject(attachmentsPanel)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab))
        Return tabs
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlOkButton() As Button
        Dim confirmButton As New Button()
        OkButton = confirmButton
        confirmButton.ApplyStyleSheetSkin(Me)
        confirmButton.ID = "OkButton"
        confirmButton.CssClass = "properties_DialogButtonClass"
        confirmButton.Text = Convert.ToString(GetLocalResourceObject("OkButton"), CultureInfo.CurrentCulture)
        RemoveHandler confirmButton.Click, AddressOf MyBase.OkButtonClicked
        AddHandler confirmButton.Click, AddressOf MyBase.OkButtonClicked
        Return confirmButton
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCancelButton() As Button
        Dim dismissButton As New Button()
        CancelButton = dismissButton
        dismissButton.ApplyStyleSheetSkin(Me)
        dismissButton.ID = "CancelButton"
        dismissButton.CssClass = "properties_DialogButtonClass"
        dismissButton.Text = Convert.ToString(GetLocalResourceObject("CancelButton"), CultureInfo.CurrentCulture)
        RemoveHandler dismissButton.Click, AddressOf MyBase.CancelButtonClicked
        AddHandler dismissButton.Click, AddressOf MyBase.CancelButtonClicked
        Return dismissButton
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control76() As Parameter
        Dim typeParameter As New Parameter()
        typeParameter.Name = "attachmentType"
        typeParameter.Type = TypeCode.Int32
        typeParameter.DefaultValue = "0"
        Return typeParameter
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control75(__ctrl As ParameterCollection)
        Dim typeParameter As Parameter = __BuildControl__control76()
        __ctrl.Add(typeParameter)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlCurrentAttachmentDataSource() As ObjectDataSource
        Dim dataSource As New ObjectDataSource()
        CurrentAttachmentDataSource = dataSource
        dataSource.ID = "CurrentAttachmentDataSource"
        dataSource.TypeName = "Torlatix.WelleLia.WebStations.Verification.AttachmentListDataSource"
        dataSource.SelectMethod = "GetAttachments"
        dataSource.SortParameterName = "sortExpression"
        __BuildControl__control75(dataSource.SelectParameters)
        Return dataSource
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As HtmlForm
        Dim pageForm As New HtmlForm()
        CType(pageForm, IAttributeAccessor).SetAttribute("style", "margin: 10px; font-family: Verdana; color: #333333;")
        Dim parser As IParserAccessor = pageForm
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab))
        Dim toolkitManager As AjaxControlToolkit.ToolkitScriptManager = __BuildControl__control7()
        parser.AddParsedSubObject(toolkitManager)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<div>" & vbCrLf & vbTab & vbTab))
        Dim tabs As AjaxControlToolkit.TabContainer = __BuildControl__control8()
        parser.AddParsedSubObject(tabs)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "<table cellpadding=""0"" cellspacing=""0"" style=""width: 401px; margin-top: 5px;"">" &
            vbCrLf & vbTab & vbTab & vbTab & "<tr>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td width=""1"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim confirmButton As Button = __BuildControlOkButton()
        parser.AddParsedSubObject(confirmButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td width=""1"">&nbsp;</td>" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & "<td width=""1"">" &
            vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab))
        Dim dismissButton As Button = __BuildControlCancelButton()
        parser.AddParsedSubObject(dismissButton)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</td>" &
            vbCrLf & vbTab & vbTab & vbTab & "</tr>" &
            vbCrLf & vbTab & vbTab & "</table>" &
            vbCrLf & vbTab & "</div>" &
            vbCrLf & vbTab))
        Dim dataSource As ObjectDataSource = __BuildControlCurrentAttachmentDataSource()
        parser.AddParsedSubObject(dataSource)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf))
        Return pageForm
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(__ctrl As batchpropertiespage_aspx)
        __ctrl.Culture = "auto"
        __ctrl.UICulture = "auto"
        __ctrl.Theme = "DefaultTheme"
        __ctrl.MaintainScrollPositionOnPostBack = True
        Me.InitializeCulture()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" &
            vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" &
            vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
        Dim head As HtmlHead = __BuildControl__control2()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf))
        Dim pageForm As HtmlForm = __BuildControl__control6()
        parser.AddParsedSubObject(pageForm)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>"))
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        MyBase.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        MyBase.AddWrappedFileDependencies(__fileDependencies)
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 1276708798
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
