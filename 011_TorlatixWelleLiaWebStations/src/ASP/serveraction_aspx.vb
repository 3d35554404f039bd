' Builds the smallest working page for ~/ServerAction.aspx: doctype, a head holding an empty
' title, a plain body and an empty server-side form stored in mainForm. FrameworkInitialize builds
' that tree, registers the file dependencies cached once in the constructor, and turns on request
' validation. Everything the request does beyond this skeleton comes from the inherited
' ServerAction class. The page does not set Culture or UICulture to auto; it only calls
' InitializeCulture.
Imports Torlatix.WelleLia.WebStations
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace Global.ASP
    Public Class serveraction_aspx
        Inherits ServerAction
        Implements System.Web.IHttpHandler

        ''' <summary>
        ''' Shared by every instance. The first page object in the application domain reads the
        ''' file dependencies, and later ones reuse them.
        ''' </summary>
        Private Shared __initialized As Boolean
        Private Shared __stringResource As Object
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            ' Set first, because local resource lookups and the dependency list depend on the
            ' page's virtual path.
            Me.AppRelativeVirtualPath = "~/ServerAction.aspx"
            If Not __initialized Then
                Dim dependencies As String() = New String(1) {}
                dependencies(0) = "~/ServerAction.aspx"
                dependencies(1) = "~/ServerAction.aspx.cs"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlTitle() As HtmlTitle
            Dim ctrl As New HtmlTitle()
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlHead() As HtmlHead
            ' The head holds only an empty title. Unlike the EULA page, this page never sets
            ' page.Title.
            Dim ctrl As New HtmlHead("head")
            Dim titleControl As HtmlTitle = __BuildControlTitle()
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(titleControl)
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlmainForm() As HtmlForm
            Dim ctrl As New HtmlForm()
            ' The form holds only a line break. The only server controls on this page are the
            ' head, its title and this form, which the inherited page reaches through mainForm.
            mainForm = ctrl
            ctrl.ID = "mainForm"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal page As serveraction_aspx)
            page.Theme = "DefaultTheme"
            page.MaintainScrollPositionOnPostBack = True
            InitializeCulture()
            Dim parser As IParserAccessor = page
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            Dim head As HtmlHead = __BuildControlHead()
            parser.AddParsedSubObject(head)
            ' Body is literal markup here, not a server control, so it has no ID or member.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf))
            Dim form As HtmlForm = __BuildControlmainForm()
            parser.AddParsedSubObject(form)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>"))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' Fixed value the page framework uses to tell this page type's control hierarchy
            ' apart, for example when checking posted view state.
            Return 261649008
        End Function

        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
