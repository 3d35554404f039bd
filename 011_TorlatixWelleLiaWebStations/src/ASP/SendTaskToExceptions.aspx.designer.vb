Imports Torlatix.WelleLia.WebStations
Imports System.Web.UI
Imports System.Web.UI.HtmlControls

Namespace Global.ASP
Public Class sendtasktoexceptions_aspx
	Inherits SendTaskToExceptions

	Private Shared initialized As Boolean
	Private Shared fileDependencies As Object

	<DebuggerNonUserCode()>
	Public Sub New()
		Me.AppRelativeVirtualPath = "~/SendTaskToExceptions.aspx"
		If Not initialized Then
			Dim dependencies(1) As String
			dependencies(0) = "~/SendTaskToExceptions.aspx"
			dependencies(1) = "~/SendTaskToExceptions.aspx.vb"
			fileDependencies = Me.GetWrappedFileDependencies(dependencies)
			initialized = True
		End If
	End Sub

	<DebuggerNonUserCode()>
	Private Function BuildTitle() As HtmlTitle
		Dim title As New HtmlTitle()
		Return title
	End Function

	<DebuggerNonUserCode()>
	Private Function BuildHead1() As HtmlHead
		Dim head As New HtmlHead("head")
		Head1 = head
		head.ID = "Head1"
		Dim title As HtmlTitle = BuildTitle()
		Dim parser As IParserAccessor = head
		parser.AddParsedSubObject(title)
		Return head
	End Function

	<DebuggerNonUserCode()>
	Private Function BuildForm2() As HtmlForm
		Dim form As New HtmlForm()
		Form2 = form
		form.ID = "Form2"
		Dim parser As IParserAccessor = form
		parser.AddParsedSubObject(New LiteralControl(vbCrLf))
		Return form
	End Function

	<DebuggerNonUserCode()>
	Private Sub BuildControlTree(ctrl As sendtasktoexceptions_aspx)
		ctrl.Theme = "DefaultTheme"
		InitializeCulture()
		Dim parser As IParserAccessor = ctrl
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN""" & vbCrLf & vbTab & """http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
		Dim head As HtmlHead = BuildHead1()
		parser.AddParsedSubObject(head)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf))
		Dim form As HtmlForm = BuildForm2()
		parser.AddParsedSubObject(form)
		parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
	End Sub

	<DebuggerNonUserCode()>
	Protected Overrides Sub FrameworkInitialize()
		MyBase.FrameworkInitialize()
		BuildControlTree(Me)
		Me.AddWrappedFileDependencies(fileDependencies)
		Request.ValidateInput()
	End Sub

	<DebuggerNonUserCode()>
	Public Overrides Function GetTypeHashCode() As Integer
		Return 261649008
	End Function

	<DebuggerNonUserCode()>
	Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
		MyBase.ProcessRequest(context)
	End Sub
End Class
End Namespace
