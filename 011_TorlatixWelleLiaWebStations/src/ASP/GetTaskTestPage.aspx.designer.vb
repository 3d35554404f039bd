Option Strict On
Option Explicit On


Imports Torlatix.WelleLia.WebStations
Namespace Global.ASP
Public Class gettasktestpage_aspx
    Inherits System.Web.UI.Page

    Implements System.Web.IHttpHandler, System.Web.SessionState.IRequiresSessionState

    Protected form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    Private Shared __initialized As Boolean

    Private Shared __stringResource As Object

    Private Shared __fileDependencies As Object

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub New()
        MyBase.New
        Me.AppRelativeVirtualPath = "~/GetTaskTestPage.aspx"
        If (Not ASP.gettasktestpage_aspx.__initialized) Then
            Dim dependencies(0) As String
            dependencies(0) = "~/GetTaskTestPage.aspx"
            ASP.gettasktestpage_aspx.__fileDependencies = Me.GetWrappedFileDependencies(dependencies)
            ASP.gettasktestpage_aspx.__initialized = true
        End If
    End Sub

    Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
        Get
            Return false
        End Get
    End Property

    Protected Shadows ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control3() As System.Web.UI.HtmlControls.HtmlTitle
        Dim ctrl As System.Web.UI.HtmlControls.HtmlTitle
        ctrl = New System.Web.UI.HtmlControls.HtmlTitle
        Dim parser As System.Web.UI.IParserAccessor
        parser = CType(ctrl, System.Web.UI.IParserAccessor)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl("GetTask"))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControl__control2() As System.Web.UI.HtmlControls.HtmlHead
        Dim ctrl As System.Web.UI.HtmlControls.HtmlHead
        ctrl = New System.Web.UI.HtmlControls.HtmlHead("head")
        Dim __ctrl As System.Web.UI.HtmlControls.HtmlTitle
        __ctrl = Me.__BuildControl__control3
        Dim parser As System.Web.UI.IParserAccessor
        parser = CType(ctrl, System.Web.UI.IParserAccessor)
        parser.AddParsedSubObject(__ctrl)
        parser.AddParsedSubObject(New LiteralControl(PageLiterals.ScriptsHead))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Function __BuildControlform1() As System.Web.UI.HtmlControls.HtmlForm
        Dim ctrl As System.Web.UI.HtmlControls.HtmlForm
        ctrl = New System.Web.UI.HtmlControls.HtmlForm
        Me.form1 = ctrl
        ctrl.ID = "form1"
        CType(ctrl, System.Web.UI.IAttributeAccessor).SetAttribute("style", "height:100%")
        Dim parser As System.Web.UI.IParserAccessor
        parser = CType(ctrl, System.Web.UI.IParserAccessor)
        parser.AddParsedSubObject(New LiteralControl(PageLiterals.SilverlightObject("GetTask.xap")))
        Return ctrl
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Private Sub __BuildControlTree(ByVal __ctrl As ASP.gettasktestpage_aspx)
        __ctrl.Theme = "DefaultTheme"
        __ctrl.MaintainScrollPositionOnPostBack = true
        Me.InitializeCulture
        Dim parser As System.Web.UI.IParserAccessor
        parser = CType(__ctrl, System.Web.UI.IParserAccessor)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"" >" & vbCrLf))
        Dim __ctrl1 As System.Web.UI.HtmlControls.HtmlHead
        __ctrl1 = Me.__BuildControl__control2
        parser.AddParsedSubObject(__ctrl1)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
        Dim __ctrl2 As System.Web.UI.HtmlControls.HtmlForm
        __ctrl2 = Me.__BuildControlform1
        parser.AddParsedSubObject(__ctrl2)
        parser.AddParsedSubObject(New System.Web.UI.LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Protected Overrides Sub FrameworkInitialize()
        MyBase.FrameworkInitialize
        Me.__BuildControlTree(Me)
        Me.AddWrappedFileDependencies(ASP.gettasktestpage_aspx.__fileDependencies)
        Me.Request.ValidateInput
    End Sub

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overrides Function GetTypeHashCode() As Integer
        Return 783430533
    End Function

    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
        MyBase.ProcessRequest(context)
    End Sub
End Class
End Namespace
