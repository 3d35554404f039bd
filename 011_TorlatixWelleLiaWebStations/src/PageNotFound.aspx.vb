' Shows a not-found page that names the requested path in a localized message. The user's language
' is applied in InitializeCulture, which runs before Page_Load, so the resource text comes in that
' culture. When customization is on and a PageNotFound.js file sits in the application base
' folder, the header rows are hidden and that script is added to the body.
Imports Torlatix.WelleLia.WebStations.Verification

Public Class PageNotFound
	Inherits System.Web.UI.Page
	Implements System.Web.SessionState.IRequiresSessionState

	Protected Head1 As Global.System.Web.UI.HtmlControls.HtmlHead
	Protected Image1 As Global.System.Web.UI.WebControls.Image
	Protected headerImage As Global.System.Web.UI.HtmlControls.HtmlTableRow
	Protected Image2 As Global.System.Web.UI.WebControls.Image
	Protected headerSubimage As Global.System.Web.UI.HtmlControls.HtmlTableRow
	Protected headerUnderline As Global.System.Web.UI.HtmlControls.HtmlTableRow
	Protected messageLabel As Global.System.Web.UI.WebControls.Label
	Protected HyperLink1 As Global.System.Web.UI.WebControls.HyperLink
	Protected mainForm As Global.System.Web.UI.HtmlControls.HtmlForm
	Protected mainBody As Global.System.Web.UI.HtmlControls.HtmlGenericControl

	Protected ReadOnly Property Profile() As Global.System.Web.Profile.DefaultProfile
		Get
			Return CType(Me.Context.Profile, Global.System.Web.Profile.DefaultProfile)
		End Get
	End Property

	Protected Shadows ReadOnly Property ApplicationInstance() As Global.ASP.global_asax
		Get
			Return CType(Me.Context.ApplicationInstance, Global.ASP.global_asax)
		End Get
	End Property

	Protected Overrides Sub InitializeCulture()
		Tools.SetUserLanguage()
		MyBase.InitializeCulture()
	End Sub

	Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
		Dim unrecognizedPage As String = Request.QueryString("aspxerrorpath")
		' The resource text is a format string whose {0} receives the path, and encoding makes
		' characters such as < show as text. Without the query value, that slot comes out empty.
		messageLabel.Text = String.Format(GetLocalResourceObject("PageNotFoundMessage").ToString, Server.HtmlEncode(unrecognizedPage))

		' настройки кастомизации страницы
		If [String].Equals(System.Configuration.ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) Then
			Dim pagePath As New System.IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
			If pagePath.GetFiles("PageNotFound.js").Length > 0 Then
				' скрыть шапку
				headerImage.Visible = False
				headerSubimage.Visible = False
				headerUnderline.Visible = False

				' добавить скрипт модификации страницы
				Dim scriptElement As New System.Web.UI.HtmlControls.HtmlGenericControl("script")
				scriptElement.Attributes.Add("type", "text/javascript")
				scriptElement.Attributes.Add("src", "PageNotFound.js")
				' As the body's last child, the script loads after the page's own markup.
				mainBody.Controls.Add(scriptElement)
			End If
		End If
	End Sub

End Class
