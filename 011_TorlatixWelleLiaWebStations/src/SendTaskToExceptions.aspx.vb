' Handles a request that sends the current task to exceptions and then closes the session, with no
' page content of its own. Access needs both a valid session and a valid request token, and the
' query string supplies the comment and a postprocess flag passed to the wrapper.
Imports System.Threading
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports Torlatix.WelleLia.WebStations.DataVerification

Public Class SendTaskToExceptions
	Inherits Page
	Implements System.Web.SessionState.IRequiresSessionState

	Protected Head1 As HtmlHead
	Protected Form2 As HtmlForm

#Region "Properties"

	Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
		Get
			Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
		End Get
	End Property

	Protected ReadOnly Property ApplicationInstance() As ASP.global_asax
		Get
			Return CType(Me.Context.ApplicationInstance, ASP.global_asax)
		End Get
	End Property

#End Region

	Protected Sub Page_Load(sender As Object, e As System.EventArgs)
		Response.Cache.SetCacheability(HttpCacheability.NoCache)
		If WebServiceWrapper.IsCurrentSessionValid() = False Then
			Response.Redirect(Global.Resources.NonLocalizedResources.LoginPath)
			Return
		End If
		If Tools.CheckToken(Request) = False Then
			Response.Redirect(Global.Resources.NonLocalizedResources.LoginPath)
		End If
		' Any non-empty Postprocess value turns the flag on, even "0" or "false". Only an absent
		' or empty value leaves it off.
		Dim postprocess As Boolean = (String.IsNullOrEmpty(Request.QueryString("Postprocess")) = False)
		' A missing Comment becomes an empty string rather than Nothing.
		Dim comment As String = HttpUtility.UrlDecode(If(Request.QueryString("Comment"), String.Empty))
		WebServiceWrapper.SendTaskToExceptions(comment, postprocess)
		' The session is closed only after the task has been sent.
		WebServiceWrapper.CloseSession()
		Thread.Sleep(500)
	End Sub

End Class
