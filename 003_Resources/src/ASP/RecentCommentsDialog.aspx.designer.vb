Option Strict On
Option Explicit On

Imports Resources
Imports System.Globalization
Imports System.Web
Imports System.Web.Profile
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace Global.ASP
Public Class recentcommentsdialog_aspx
    Inherits Global.Torlatix.WelleLia.WebStations.Verification.RecentCommentsDialog
    Implements IRequiresSessionState, IHttpHandler

    Private Shared __initialized As Boolean
    Private Shared __stringResource As Object
    Private Shared __fileDependencies As Object

    <DebuggerNonUserCode()>
    Public Sub New()
        MyBase.AppRelativeVirtualPath = "~/RecentCommentsDialog.aspx"
        If Not __initialized Then
            __stringResource = Nothing
            Dim dependencies As String() = New String(0) {}
            dependencies(0) = "~/RecentCommentsDialog.aspx"
            __fileDependencies = MyBase.GetWrappedFileDependencies(dependencies)
            __initialized = True
        End If
    End Sub

    '''<summary>
    '''Profile property.
    '''</summary>
    '''<remarks>
    '''Auto-generated property.
    '''</remarks>
    Protected ReadOnly Property Profile() As DefaultProfile
        Get
            Return CType(Me.Context.Profile, DefaultProfile)
        End Get
    End Property

    '''<summary>
    '''ApplicationInstance property.
    '''</summary>
    '''<remarks>
    '''Auto-generated property.
    '''</remarks>
    Protected ReadOnly Property ApplicationInstance() As global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, global_asax)
        End Get
    End Property

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control3() As HtmlTitle
        Dim pageTitle As HtmlTitle = New HtmlTitle()
        pageTitle.SetRenderMethodDelegate(New RenderMethod(AddressOf Me.__Render__control3))
        Return pageTitle
    End Function

    Private Sub __Render__control3(ByVal __w As HtmlTextWriter, ByVal parameterContainer As Control)
        __w.Write(Resources.GlobalResources.RecentCommentsTitle)
    End Sub

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control4() As HtmlLink
        Dim iconLink As HtmlLink = New HtmlLink()
        DirectCast(iconLink, IAttributeAccessor).SetAttribute("rel", "shortcut icon")
        iconLink.Href = Convert.ToString(MyBase.GetGlobalResourceObject("NonLocalizedResources", "TabIconPath"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        Return iconLink
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control2() As HtmlHead
        Dim pageHead As HtmlHead = New HtmlHead("head")
        Dim pageTitle As HtmlTitle = Me.__BuildControl__control3()
        Dim parser As IParserAccessor = pageHead
        parser.AddParsedSubObject(pageTitle)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "<base target=""_self"" />" & vbCrLf & vbTab & vbTab))
        Dim iconLink As HtmlLink = Me.__BuildControl__control4()
        parser.AddParsedSubObject(iconLink)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<script type=""text/javascript"" src=""Scripts/jquery-1.7.2.min.js""></script>" & vbCrLf & vbTab & "<script type=""text/javascript"" src=""GlobalScripts.js""></script>" & vbCrLf))
        Return pageHead
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlCommentListBox() As ListBox
        Dim commentList As ListBox = New ListBox()
        CommentListBox = commentList
        commentList.ApplyStyleSheetSkin(CType(Me, Page))
        commentList.ID = "CommentListBox"
        DirectCast(commentList, IAttributeAccessor).SetAttribute("style", "width: 100%; height: 157px;")
        Return commentList
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlDeleteButton() As Button
        Dim btn As Button = New Button()
        DeleteButton = btn
        btn.ApplyStyleSheetSkin(CType(Me, Page))
        btn.ID = "DeleteButton"
        btn.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "DeleteButton"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        RemoveHandler btn.Click, AddressOf MyBase.DeleteButtonClicked
        AddHandler btn.Click, AddressOf MyBase.DeleteButtonClicked
        Return btn
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlOkButton() As Button
        Dim btn As Button = New Button()
        OkButton = btn
        btn.ApplyStyleSheetSkin(CType(Me, Page))
        btn.ID = "OkButton"
        btn.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "OkButton"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        RemoveHandler btn.Click, AddressOf MyBase.OkButtonClicked
        AddHandler btn.Click, AddressOf MyBase.OkButtonClicked
        Return btn
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControlButton1() As Button
        Dim btn As Button = New Button()
        Button1 = btn
        btn.ApplyStyleSheetSkin(CType(Me, Page))
        btn.ID = "Button1"
        btn.Text = Convert.ToString(MyBase.GetGlobalResourceObject("GlobalResources", "CancelButton"), CType(CultureInfo.CurrentCulture, IFormatProvider))
        RemoveHandler btn.Click, AddressOf MyBase.CancelButtonClicked
        AddHandler btn.Click, AddressOf MyBase.CancelButtonClicked
        Return btn
    End Function

    <DebuggerNonUserCode()>
    Private Function __BuildControl__control5() As HtmlForm
        Dim pageForm As HtmlForm = New HtmlForm()
        DirectCast(pageForm, IAttributeAccessor).SetAttribute("style", "font-size: 9pt; font-family: Verdana; margin: 20px;")
        Dim parser As IParserAccessor = pageForm
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & "<table style=""width: 100%;"">" & vbCrLf & vbTab & vbTab & "<tr><td colspan=""4"">" & vbCrLf & vbTab & vbTab & vbTab))
        Dim commentList As ListBox = Me.__BuildControlCommentListBox()
        parser.AddParsedSubObject(commentList)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & "</td></tr>" & vbCrLf & vbTab & vbTab & "<tr><td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td></tr>" & vbCrLf & vbTab & vbTab & "<tr>" & vbCrLf & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim deleteBtn As Button = Me.__BuildControlDeleteButton()
        parser.AddParsedSubObject(deleteBtn)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td>&nbsp;</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim okBtn As Button = Me.__BuildControlOkButton()
        parser.AddParsedSubObject(okBtn)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & vbTab & "<td style=""width: 1px;"">" & vbCrLf & vbTab & vbTab & vbTab & vbTab))
        Dim cancelBtn As Button = Me.__BuildControlButton1()
        parser.AddParsedSubObject(cancelBtn)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbTab & vbTab & vbTab & "</td>" & vbCrLf & vbTab & vbTab & "</tr>" & vbCrLf & vbTab & "</table>" & vbCrLf))
        Return pageForm
    End Function

    <DebuggerNonUserCode()>
    Private Sub __BuildControlTree(ByVal __ctrl As recentcommentsdialog_aspx)
        __ctrl.Culture = "auto"
        __ctrl.UICulture = "auto"
        __ctrl.Theme = "DefaultTheme"
        __ctrl.MaintainScrollPositionOnPostBack = True
        Me.InitializeCulture()
        Dim parser As IParserAccessor = __ctrl
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf & vbTab))
        Dim pageHead As HtmlHead = Me.__BuildControl__control2()
        parser.AddParsedSubObject(pageHead)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf))
        Dim pageForm As HtmlForm = Me.__BuildControl__control5()
        parser.AddParsedSubObject(pageForm)
        parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>"))
    End Sub

    <DebuggerNonUserCode()>
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize()
        MyBase.SetStringResourcePointer(__stringResource, 0)
        Me.__BuildControlTree(Me)
        MyBase.AddWrappedFileDependencies(__fileDependencies)
    End Sub

    <DebuggerNonUserCode()>
    Public Overrides Function GetTypeHashCode() As Integer
        Return 403492697
    End Function

    <DebuggerNonUserCode()>
    Public Overrides Sub ProcessRequest(ByVal context As HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
