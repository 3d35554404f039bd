Imports Torlatix.WelleLia.WebStations
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace Global.ASP

    Public Class canceltask_aspx
        Inherits Global.CancelTask
        Implements System.Web.IHttpHandler

        Private Shared pageInitialized As Boolean
        Private Shared pageStringResource As Object
        Private Shared pageFileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            Me.AppRelativeVirtualPath = "~/CancelTask.aspx"
            If Not pageInitialized Then
                Dim dependencies(1) As String
                dependencies(0) = "~/CancelTask.aspx"
                dependencies(1) = "~/CancelTask.aspx.vb"
                pageFileDependencies = Me.GetWrappedFileDependencies(dependencies)
                pageInitialized = True
            End If
        End Sub

        <DebuggerNonUserCode()>
        Private Function BuildTitleControl() As HtmlTitle
            Dim titleControl As HtmlTitle = New HtmlTitle()
            Return titleControl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildHeadControl() As HtmlHead
            Dim headControl As HtmlHead = New HtmlHead("head")
            Dim titleControl As HtmlTitle = Me.BuildTitleControl()
            Dim parser As IParserAccessor = headControl
            parser.AddParsedSubObject(titleControl)
            Return headControl
        End Function

        <DebuggerNonUserCode()>
        Private Function BuildFormControl() As HtmlForm
            Dim formControl As HtmlForm = New HtmlForm()
            Dim parser As IParserAccessor = formControl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Return formControl
        End Function

        <DebuggerNonUserCode()>
        Private Sub BuildControlTree(ByVal ctrl As canceltask_aspx)
            ctrl.Theme = "DefaultTheme"
            Me.InitializeCulture()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            Dim headControl As HtmlHead = Me.BuildHeadControl()
            parser.AddParsedSubObject(headControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf))
            Dim formControl As HtmlForm = Me.BuildFormControl()
            parser.AddParsedSubObject(formControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>"))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.BuildControlTree(Me)
            Me.AddWrappedFileDependencies(pageFileDependencies)
            Me.Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return 261649008
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
