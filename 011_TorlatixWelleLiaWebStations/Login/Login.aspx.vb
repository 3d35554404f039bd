Imports System.Configuration
Imports Torlatix.WelleLia.WebStations.Verification

''' <summary>
''' Log-on page of the account site (Login.aspx, the page that NonLocalizedResources.SwitchUserPagePath names). The
''' stations send a user here (?redirect=capture, verification, ...) when the application server refuses him, with
''' the login and password he typed left in the credentials cookie. The account service checks the password; the user
''' then goes on to the personal page, or first to the profile page when the password must be changed. (The class is
''' not named Login: the page's markup is compiled with System.Web.UI.WebControls imported, which has a Login too.)
''' </summary>
Partial Public Class LoginPage
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected mainBody As HtmlGenericControl
    Protected ErrorMessageLiteral As Literal
    Protected LoginTextBox As TextBox
    Protected PasswordTextBox As TextBox

    Protected Overrides Sub InitializeCulture()
        Tools.SetUserLanguage()
        MyBase.InitializeCulture()
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        Response.Cache.SetCacheability(HttpCacheability.NoCache)
        AddHandler Page.Error, AddressOf Tools.Page_Error

        If Not IsPostBack Then
            ' Showing the log-on page logs the current user off; a station's redirect brings his credentials along.
            Dim login As String = UserProfile.CurrentUserName
            Dim password As String = UserProfile.CurrentUserPass
            UserProfile.ClearUserData()
            UserProfile.NeedToResetPassword = False
            If Not String.IsNullOrEmpty(Request.QueryString("redirect")) AndAlso Not String.IsNullOrEmpty(login) Then
                tryLogOn(login, password)
                LoginTextBox.Text = login
            End If
        End If
        LoginTextBox.Focus()
        mainBody.Attributes("userIdleTimeout") = "0"
        mainBody.Attributes("onload") = "pageLoaded()"
    End Sub

    Protected Sub LogOnButtonClicked(ByVal sender As Object, ByVal e As EventArgs)
        If String.IsNullOrEmpty(LoginTextBox.Text) Then
            ErrorMessageLiteral.Text = GetLocalResourceObject("EmptyLogin").ToString()
        ElseIf Not tryLogOn(LoginTextBox.Text, PasswordTextBox.Text) Then
            ErrorMessageLiteral.Text = GetLocalResourceObject("InvalidLoginPassword").ToString()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the user's credentials, id and reset flag in the profile and leaves for the personal page (the redirect
    ''' parameter goes along); False when the account service refuses the login and password.
    ''' </summary>
    Private Function tryLogOn(ByVal login As String, ByVal password As String) As Boolean
        If Not WebServiceWrapper.ValidateUser(login, password) Then
            Return False
        End If
        UserProfile.SetUserAuthData(login, password)
        If Boolean.TrueString.Equals(ConfigurationManager.AppSettings("UseAuthenticationTicket"), StringComparison.OrdinalIgnoreCase) Then
            Tools.SaveTicketToCookie(login)
        End If
        UserProfile.CurrentUserId = WebServiceWrapper.FindUser(login)
        UserProfile.NeedToResetPassword = WebServiceWrapper.UserNeedToResetPassword(login)

        Dim redirect As String = Request.QueryString("redirect")
        Dim target As String = If(UserProfile.NeedToResetPassword, Resources.NonLocalizedResources.EditProfilePagePath, Resources.NonLocalizedResources.PersonalPagePath)
        Response.Redirect(target & If(String.IsNullOrEmpty(redirect), "", "?redirect=" & HttpUtility.UrlEncode(redirect)))
        Return True
    End Function
End Class
