Imports System.Configuration
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Torlatix.WelleLia.WebStations.DataVerification

''' <summary>
''' Log-on page of the DataVerification station (LoginPath): the other pages send here a user who is not logged on.
''' The typed credentials, a Windows log-on (?windowsAuth=true), a custom ticket (?customAuthTicket=) or a kept
''' authentication ticket (UseAuthenticationTicket) or, with ?redirect=true, the login and password that the account
''' site left in the credentials cookie are tried against the application server through
''' WebServiceWrapper.TryLogin; on success the page goes on to the project selection. A plain load (as after Log Off)
''' forgets the kept user.
''' </summary>
Public Class Login
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected languageCombo As DropDownList
    Protected ErrorMessageLiteral As Literal
    Protected LoginTextBox As TextBox
    Protected PasswordTextBox As TextBox
    Protected LogOnButton As Button
    Protected mainForm As HtmlForm
    Protected mainBody As HtmlGenericControl

    Protected Overrides Sub InitializeCulture()
        Dim language As String = UserProfile.UserLanguage
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(language)
        If language = "zh-Hans" Then
            language = "zh-CN"
        End If
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture(language)
        MyBase.InitializeCulture()
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        AddHandler Page.Error, AddressOf Tools.Page_Error
        Response.Cache.SetCacheability(HttpCacheability.NoCache)
        mainBody.Attributes("onload") = "loadAndFocus()"
        If Page.IsPostBack Then
            Return
        End If
        languageCombo.SelectedValue = UserProfile.UserLanguage
        UserProfile.CustomAuthTicket = String.Empty
        If Tools.AreNoCaseEqual(Request.QueryString("windowsAuth"), Boolean.TrueString) Then
            logOn(String.Empty, WebServiceWrapper.WinAuthUserName, String.Empty)
        ElseIf Not String.IsNullOrEmpty(Request.QueryString("customAuthTicket")) Then
            UserProfile.CustomAuthTicket = Request.QueryString("customAuthTicket")
            logOn(String.Empty, String.Empty, String.Empty)
        ElseIf Tools.AreNoCaseEqual(ConfigurationManager.AppSettings("UseAuthenticationTicket"), Boolean.TrueString) AndAlso
            Not String.IsNullOrEmpty(UserProfile.AuthTicket) AndAlso WebServiceWrapper.CheckAuth() Then
            logOn(UserProfile.AuthTicket, String.Empty, String.Empty)
        ElseIf Tools.AreNoCaseEqual(Request.QueryString("redirect"), Boolean.TrueString) AndAlso Not String.IsNullOrEmpty(UserProfile.Login) Then
            logOn(String.Empty, UserProfile.Login, UserProfile.Password)
        Else
            UserProfile.ClearUserData()
        End If
    End Sub

    Protected Sub LanguageChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim newValue As String = languageCombo.SelectedItem.Value
        If Not String.IsNullOrEmpty(newValue) Then
            UserProfile.UserLanguage = newValue
            Response.Redirect(Resources.NonLocalizedResources.LoginPath)
        End If
    End Sub

    Protected Sub LogOnButtonClicked(ByVal sender As Object, ByVal e As EventArgs)
        If String.IsNullOrEmpty(LoginTextBox.Text) Then
            ErrorMessageLiteral.Text = GetLocalResourceObject("EmptyLogin").ToString()
            Return
        End If
        logOn(String.Empty, LoginTextBox.Text, PasswordTextBox.Text)
    End Sub

    Private Sub logOn(ticket As String, userLogin As String, password As String)
        Dim errorKey As String = String.Empty
        If Not WebServiceWrapper.TryLogin(ticket, userLogin, password, errorKey) Then
            ErrorMessageLiteral.Text = GetLocalResourceObject(If(String.IsNullOrEmpty(errorKey), "InvalidLoginPassword", errorKey)).ToString()
            Return
        End If
        Response.Redirect(Tools.AddTokenToUrl(Resources.NonLocalizedResources.SelectProjectPath))
    End Sub
End Class
