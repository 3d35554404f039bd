' Builds the server control tree for a page where a user picks a stage, a user, a priority and a
' comment, then confirms or cancels. The constructor registers the page file as a dependency, once
' for all instances. FrameworkInitialize then calls __BuildControlTree, which sets culture and
' theme and adds the doctype, head, body and form. The form builder creates labels and inputs in a
' fixed order, stores the inputs in StageListBox, UserList, PriorityList, CommentTextBox and
' OkButton, and wires both buttons to the inherited handlers. __Render__control5 places each child
' into a table cell by its index in the form's Controls, so that order and the renderer must
' change together.
Imports Resources
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Imports Torlatix.WelleLia.WebStations.Common
Imports Torlatix.WelleLia.WebStations.Verification


Namespace Global.ASP
Partial Public Class sendtostage_aspx
    Inherits SendToStage
    Implements System.Web.SessionState.IRequiresSessionState, System.Web.IHttpHandler

    ''' <summary>
    ''' Shared across all instances, so the dependency list is built only by the first page object
    ''' created; later constructors skip the block.
    ''' </summary>
    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        MyBase.AppRelativeVirtualPath = "~/SendToStage.aspx"
        If Not __initialized Then
            __stringResource = Nothing
            Dim dependencies(0) As String
            dependencies(0) = "~/SendToStage.aspx"
            ' The wrapped list is kept so FrameworkInitialize can attach the same dependency to
            ' every instance without rebuilding it.
            __fileDependencies = MyBase.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As HtmlTitle
        ' The title is empty; any text must be set on it elsewhere.
        Dim title As New HtmlTitle()
        Return title
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As HtmlLink
        Dim link As New HtmlLink()
        CType(link, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
        ' The href comes from the NonLocalizedResources key TabIconPath. If that key yields
        ' Nothing, Convert.ToString returns an empty string, so the link renders with an empty
        ' href rather than failing.
        link.Href = Convert.ToString(MyBase.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        Return link
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As HtmlHead
        Dim head As New HtmlHead("head")
        Dim title As HtmlTitle = __BuildControl__control3()
        Dim parser As IParserAccessor = head
        parser.AddParsedSubObject(title)
        ' The base tag makes links and form posts open in the current window or frame.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "<base target=""_self"" />" & vbCrLf & vbTab & vbTab))
        Dim link As HtmlLink = __BuildControl__control4()
        parser.AddParsedSubObject(link)
        ' The head's script includes, as literal text (the string resource they were read from is
        ' not in the tree).
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"" src=""Scripts/jquery-1.7.2.min.js""></script>" & vbCrLf & vbTab & "<script type=""text/javascript"" src=""GlobalScripts.js""></script>" & vbCrLf))
        Return head
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control6() As Literal
        Dim lit As New Literal()
        ' Each label literal follows the same pattern: a GlobalResources key converted with the
        ' current culture, which __BuildControlTree has already set to "auto".
        lit.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "SelectStage"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        Return lit
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlStageListBox() As ListBox
        Dim listCtrl As New ListBox()
        ' The new control is stored in the page member before it is configured, so the inherited
        ' code can reach the list after the tree is built.
        StageListBox = listCtrl
        ' Applies the page's stylesheet theme skin first, so the ID and width set below take
        ' precedence over the skin.
        listCtrl.ApplyStyleSheetSkin(Me)
        listCtrl.ID = "StageListBox"
        listCtrl.Width = New Unit(100.0R, UnitType.Percentage)
        Return listCtrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control7() As Literal
        Dim lit As New Literal()
        lit.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "ForUser"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        Return lit
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlUserList() As DropDownList
        Dim dropDown As New DropDownList()
        UserList = dropDown
        dropDown.ApplyStyleSheetSkin(Me)
        dropDown.ID = "UserList"
        dropDown.Width = New Unit(100.0R, UnitType.Percentage)
        ' The fixed 23 pixel height matches the one given to PriorityList, so the two dropdowns
        ' line up.
        dropDown.Height = New Unit(23.0R, UnitType.Pixel)
        Return dropDown
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control8() As Literal
        Dim lit As New Literal()
        lit.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "PriorityPrompt"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        Return lit
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control10() As ListItem
        Dim item As New ListItem()
        ' The priority values run from 2 down to -2, with 0 as normal. A handler reading
        ' PriorityList.SelectedValue gets one of these strings, not the localized text.
        item.Value = "2"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "HighestPriority"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control11() As ListItem
        Dim item As New ListItem()
        item.Value = "1"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "HighPriority"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control12() As ListItem
        Dim item As New ListItem()
        item.Value = "0"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "NormalPriority"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control13() As ListItem
        Dim item As New ListItem()
        item.Value = "-1"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "LowPriority"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control14() As ListItem
        Dim item As New ListItem()
        item.Value = "-2"
        item.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "LowestPriority"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        Return item
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControl__control9(ByVal __ctrl As ListItemCollection)
        Dim highest As ListItem = __BuildControl__control10()
        __ctrl.Add(highest)
        Dim high As ListItem = __BuildControl__control11()
        __ctrl.Add(high)
        Dim normal As ListItem = __BuildControl__control12()
        __ctrl.Add(normal)
        Dim low As ListItem = __BuildControl__control13()
        __ctrl.Add(low)
        Dim lowest As ListItem = __BuildControl__control14()
        __ctrl.Add(lowest)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControlPriorityList() As DropDownList
        Dim dropDown As New DropDownList()
        PriorityList = dropDown
        dropDown.ApplyStyleSheetSkin(Me)
        dropDown.ID = "PriorityList"
        dropDown.Width = New Unit(100.0R, UnitType.Percentage)
        dropDown.Height = New Unit(23.0R, UnitType.Pixel)
        ' Items are added after the ID and size are set. They are ordinary list items, so a
        ' postback can select any of them.
        __BuildControl__control9(dropDown.Items)
        Return dropDown
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control15() As Literal
        Dim lit As New Literal()
        lit.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "EnterComment"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        Return lit
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCommentTextBox() As TextBox
        Dim textCtrl As New TextBox()
        CommentTextBox = textCtrl
        textCtrl.ApplyStyleSheetSkin(Me)
        textCtrl.ID = "CommentTextBox"
        textCtrl.TextMode = TextBoxMode.MultiLine
        ' The size is set through a raw style attribute rather than Width and Height, so the skin
        ' applied above cannot override it.
        CType(textCtrl, IAttributeAccessor).SetAttribute("style", "width: 300px; height: 50px; overflow: auto")
        Return textCtrl
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlOkButton() As Button
        Dim btn As New Button()
        OkButton = btn
        btn.ApplyStyleSheetSkin(Me)
        btn.ID = "OkButton"
        btn.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "OkButton"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        ' Removing before adding ensures OkButtonClicked is attached exactly once, even if this
        ' builder runs twice for the same button.
        RemoveHandler btn.Click, AddressOf MyBase.OkButtonClicked
        AddHandler btn.Click, AddressOf MyBase.OkButtonClicked
        Return btn
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control16() As Button
        ' This button gets no ID and no page member. It still raises CancelButtonClicked, but it
        ' is reached only through the form's Controls, at index 9.
        Dim btn As New Button()
        btn.ApplyStyleSheetSkin(Me)
        btn.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "CancelButton"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        RemoveHandler btn.Click, AddressOf MyBase.CancelButtonClicked
        AddHandler btn.Click, AddressOf MyBase.CancelButtonClicked
        Return btn
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As HtmlForm
        Dim form As New HtmlForm()
        ' Inline style on the form sets the font and margins for the whole dialog.
        CType(form, IAttributeAccessor).SetAttribute("style", "font-size: 11pt; font-family: Verdana; margin: 20px 20px 10px 20px")
        Dim selectStageLiteral As Literal = __BuildControl__control6()
        Dim parser As IParserAccessor = form
        ' The order of these AddParsedSubObject calls fixes the child indexes: 0 stage label, 1
        ' StageListBox, 2 user label, 3 UserList, 4 priority label, 5 PriorityList, 6 comment
        ' label, 7 CommentTextBox, 8 OK, 9 Cancel.
        parser.AddParsedSubObject(selectStageLiteral)
        Dim stageList As ListBox = __BuildControlStageListBox()
        parser.AddParsedSubObject(stageList)
        Dim forUserLiteral As Literal = __BuildControl__control7()
        parser.AddParsedSubObject(forUserLiteral)
        Dim userDropDown As DropDownList = __BuildControlUserList()
        parser.AddParsedSubObject(userDropDown)
        Dim priorityLiteral As Literal = __BuildControl__control8()
        parser.AddParsedSubObject(priorityLiteral)
        Dim priorityDropDown As DropDownList = __BuildControlPriorityList()
        parser.AddParsedSubObject(priorityDropDown)
        Dim commentLiteral As Literal = __BuildControl__control15()
        parser.AddParsedSubObject(commentLiteral)
        Dim commentBox As TextBox = __BuildControlCommentTextBox()
        parser.AddParsedSubObject(commentBox)
        Dim okBtn As Button = __BuildControlOkButton()
        parser.AddParsedSubObject(okBtn)
        Dim cancelBtn As Button = __BuildControl__control16()
        parser.AddParsedSubObject(cancelBtn)
        ' The render delegate replaces the form's normal child rendering, so only the children
        ' that __Render__control5 explicitly renders appear inside the form.
        form.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control5))
        Return form
    End Function

    ''' <summary>
    ''' Writes a three-column table. Each label and input gets its own full-width row, and spacer
    ''' rows of non-breaking spaces separate the groups. Inserting or removing a child in
    ''' __BuildControl__control5 shifts every later index and puts controls in the wrong cells.
    ''' </summary>
    Private Sub __Render__control5(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        __w.Write(vbCrLf & vbTab & "<table style=""width: 100%;"">" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td colspan=""3"">")
        parameterContainer.Controls(0).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td colspan=""3"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(1).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr><td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td></tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td colspan=""3"">")
        parameterContainer.Controls(2).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td colspan=""3"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(3).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr><td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td></tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td colspan=""3"">")
        parameterContainer.Controls(4).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td colspan=""3"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(5).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr><td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td></tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td colspan=""3"">")
        parameterContainer.Controls(6).RenderControl(__w)
        __w.Write("</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td colspan=""3"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(7).RenderControl(__w)
        ' The anchor has an empty href and a fixed id, recentCommentsLink. Its text is written
        ' below as raw HTML, not as a server control.
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td colspan=""3"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & "<a href="""" id=""recentCommentsLink"" style=""font-size: 9pt; color: #0066CC;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab & vbTab)
        ' Reads the text through the strongly typed Resources.GlobalResources class rather than
        ' GetGlobalResourceObject, and writes it without HTML encoding.
        __w.Write(Resources.GlobalResources.RecentCommentsLink)
        ' The last row uses an empty first cell and two 1px-wide cells. The buttons' cells shrink
        ' to fit, and the first cell takes the rest of the 100% width, which pushes OK and Cancel
        ' to the right edge.
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & vbTab & "</a>" & vbCrLf & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & vbTab & "<tr><td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td></tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(8).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab)
        parameterContainer.Controls(9).RenderControl(__w)
        __w.Write(vbCrLf & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & "</table>" & vbCrLf)
    End Sub

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As sendtostage_aspx)
        ' Culture and UICulture are set to "auto" before InitializeCulture runs, so both follow
        ' the browser's language preference. The resource lookups in the builders that follow then
        ' use that culture.
        __ctrl.Culture = "auto"
        __ctrl.UICulture = "auto"
        ' The theme is set before any child builder calls ApplyStyleSheetSkin.
        __ctrl.Theme = "DefaultTheme"
        ' On postback the browser's scroll position is restored.
        __ctrl.MaintainScrollPositionOnPostBack = True
        Me.InitializeCulture()
        Dim parser As IParserAccessor = __ctrl
        ' The doctype and opening html tag are plain literal text ahead of the head control.
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf & vbTab))
        Dim head As HtmlHead = __BuildControl__control2()
        parser.AddParsedSubObject(head)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf))
        Dim form As HtmlForm = __BuildControl__control5()
        parser.AddParsedSubObject(form)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>"))
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        ' The base initialization runs first. Then the string resource pointer, which the
        ' constructor set to Nothing, is registered. Only after that is the tree built and the
        ' shared file dependency attached.
        MyBase.FrameworkInitialize()
        MyBase.SetStringResourcePointer(__stringResource, 0)
        __BuildControlTree(Me)
        MyBase.AddWrappedFileDependencies(__fileDependencies)
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        ' Returns a fixed value tied to this page type. The base page uses it to identify the page
        ' type.
        Return 1596851287
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        ' Request handling is passed unchanged to the base page, which runs the page life cycle,
        ' including the button click events.
        MyBase.ProcessRequest(context)
    End Sub

End Class
End Namespace
