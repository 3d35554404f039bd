' Lets the signed-in user change their display name and email and, when needed, their password,
' with every lookup and update going through WebServiceWrapper. Page_Load confirms a current user
' exists, shows their data and clears the error literals; saveButton_Click then checks the input
' in a fixed order and stops at the first failure, showing one message. After a successful save,
' redirectOnSuccess reads the "redirect" query value to choose the target. For station targets,
' navigateToStation adds a path to the base address that getServerUrl cuts from the request URL.
Option Explicit On
Option Strict On

Imports Torlatix.WelleLia.WebStations.Verification
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.UI.HtmlControls
Imports System.Web
Imports System.Configuration
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Resources


Partial Public Class EditProfilePage
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Overrides Sub InitializeCulture()
        ' Tools sets the language before the base call, so the localized resources used later on
        ' this page load in the user's language.
        Tools.SetUserLanguage()
        MyBase.InitializeCulture()
    End Sub


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Response.Cache.SetCacheability(HttpCacheability.NoCache)
        AddHandler Page.[Error], New EventHandler(AddressOf Tools.Page_Error)
        ' Response.Redirect(url) ends the response, so the rest of the handler does not run
        ' without a current user id.
        If UserProfile.CurrentUserId <= 0 Then
            Response.Redirect(NonLocalizedResources.SwitchUserPagePath)
        End If

        Dim userName As String = Tools.GetCurrentUserName()
        ' A session id alone is not enough: the user name must also resolve to a positive id in
        ' the user service.
        If String.IsNullOrEmpty(userName) OrElse (WebServiceWrapper.FindUser(userName) <= 0) Then
            Response.Redirect(NonLocalizedResources.SwitchUserPagePath)
            Return
        End If
        Dim userInfo As AuthServiceApi.UserInfo = WebServiceWrapper.GetUser(userName)
        ' The label renders raw text, so the name is HTML-encoded. An empty full name falls back
        ' to the login name.
        operatorNameLabel.Text = HttpUtility.HtmlEncode(If(String.IsNullOrEmpty(userInfo.FullName), userInfo.Name, userInfo.FullName))
        ErrorMessageLiteral.Text = If(UserProfile.NeedToResetPassword, Me.GetLocalResourceObject("NeedToResetPassword").ToString(), "")
        ' Page_Load runs before the click handlers, so clearing these literals on every request
        ' leaves only messages set by the current postback.
        ErrorNameMessageLiteral.Text = ""
        ErrorMailMessageLiteral.Text = ""
        ErrorOldPasswordMessageLiteral.Text = ""
        ErrorPasswordMessageLiteral.Text = ""
        ErrorRepeatMessageLiteral.Text = ""
        ' The fields are filled only on the first request, so a postback does not overwrite what
        ' the user typed.
        If Not Page.IsPostBack Then
            NameTextBox.Text = If(String.IsNullOrEmpty(userInfo.FullName), userInfo.Name, userInfo.FullName)
            MailTextBox.Text = userInfo.Email
            NameTextBox.Focus()
        End If

        ' A missing UserIdleTimeout setting becomes "0".
        mainBody.Attributes("userIdleTimeout") = If(ConfigurationManager.AppSettings("UserIdleTimeout"), "0")
        mainBody.Attributes("onload") = "pageLoaded()"
        ' The EnableCustomization setting counts only when it equals "True", ignoring case.
        Dim custom As Boolean = [String].Equals(ConfigurationManager.AppSettings("EnableCustomization"), True.ToString(), StringComparison.OrdinalIgnoreCase)
        If custom Then
            Dim folder As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            ' The header and footer are swapped for the custom script only when EditProfilePage.js
            ' exists in the application base folder.
            Dim files = folder.GetFiles("EditProfilePage.js")
            If files.Length > 0 Then
                headerTable.Visible = False
                footerTable.Visible = False
                Dim jsScript As New HtmlGenericControl("script")
                jsScript.Attributes.Add("type", "text/javascript")
                jsScript.Attributes.Add("src", "EditProfilePage.js")
                mainBody.Controls.Add(jsScript)
            End If
        End If
    End Sub

    Protected Sub saveButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' This is the body of a regex character class. Symbols with meaning in a regex, such as $,
        ' ^, the hyphen and the dot, are escaped so they match literally.
        Const localValidChars As String = "a-zA-Z0-9!@#\$%\^\*\(\)_\-\+:;,\."

        Dim fullName As String = NameTextBox.Text

        If [String].IsNullOrEmpty(fullName) Then
            ErrorNameMessageLiteral.Text = Me.GetLocalResourceObject("EmptyField").ToString()
            Return
        End If

        Dim email As String = MailTextBox.Text

        If [String].IsNullOrEmpty(email) Then
            ErrorMailMessageLiteral.Text = Me.GetLocalResourceObject("EmptyField").ToString()
            Return
        End If

        If (Not Regex.IsMatch(email, "^[a-zA-Z0-9]([a-zA-Z0-9_\.\-]*[a-zA-Z0-9])?@[a-zA-Z0-9][a-zA-Z0-9_\.\-]*[a-zA-Z]$")) Then
            ErrorMailMessageLiteral.Text = Me.GetLocalResourceObject("InvalidEmail").ToString()
            Return
        End If

        Dim oldPassword As String = OldPasswordTextBox.Text

        Dim password As String = PasswordTextBox.Text

        Dim repeatPassword As String = RepeatPasswordTextBox.Text

        Dim userName As String = Tools.GetCurrentUserName()

        ' The id is looked up again because it is needed for UpdateUser at the end.
        Dim id As Integer = WebServiceWrapper.FindUser(userName)

        If id <= 0 Then
            ErrorMessageLiteral.Text = Me.GetLocalResourceObject("FailUserCreating").ToString()
            Return
        End If
        Dim needUpdatePassword = UserProfile.NeedToResetPassword
        ' The password branch runs when a reset is forced or when any of the three password fields
        ' is filled in. Otherwise only the name and email are saved.
        If (needUpdatePassword OrElse Not [String].IsNullOrEmpty(oldPassword) OrElse Not [String].IsNullOrEmpty(password) OrElse Not [String].IsNullOrEmpty(repeatPassword)) Then
            If [String].IsNullOrEmpty(oldPassword) Then
                ErrorOldPasswordMessageLiteral.Text = Me.GetLocalResourceObject("EmptyField").ToString()
                Return
            End If

            ' The old password is checked against the service before the new one is looked at.
            If Not WebServiceWrapper.ValidateUser(userName, oldPassword) Then
                ErrorOldPasswordMessageLiteral.Text = Me.GetLocalResourceObject("IncorrectPassword").ToString()
                Return
            End If

            If [String].IsNullOrEmpty(password) Then
                ErrorPasswordMessageLiteral.Text = Me.GetLocalResourceObject("EmptyField").ToString()
                Return
            End If

            If password = oldPassword Then
                ErrorPasswordMessageLiteral.Text = Me.GetLocalResourceObject("IncorrectPassword").ToString()
                Return
            End If

            ' The new password must be under 30 characters, differ from the full name, and use
            ' only the allowed characters. For example, "abc def" fails because of the space.
            If (password.Length >= 30) OrElse password.Equals(fullName, StringComparison.Ordinal) OrElse (Not Regex.IsMatch(password, "^[" + localValidChars + "]*$")) Then
                ErrorPasswordMessageLiteral.Text = Me.GetLocalResourceObject("IncorrectPassword").ToString()
                Return
            End If

            If password <> repeatPassword Then
                ErrorRepeatMessageLiteral.Text = Me.GetLocalResourceObject("InvalidRepeatPassword").ToString()
                Return
            End If

            Dim bChange As Boolean = WebServiceWrapper.ChangePassword(userName, oldPassword, password)

            If Not bChange Then
                ErrorRepeatMessageLiteral.Text = Me.GetLocalResourceObject("FailPasswordChanging").ToString()
                Return
            End If
            ' When authentication tickets are not in use, the profile stores the new password so
            ' the saved credentials match it.
            If Not [String].Equals(ConfigurationManager.AppSettings("UseAuthenticationTicket"), True.ToString(), StringComparison.OrdinalIgnoreCase) Then
                UserProfile.SetUserAuthData(userName, password)
            End If

            ' The reset flag is cleared only after the change succeeds, so a failed attempt keeps
            ' the user on the forced-reset path.
            UserProfile.NeedToResetPassword = False
        End If
        ' The name and email update runs whether or not the password changed, and its result is
        ' not checked before redirecting.
        WebServiceWrapper.UpdateUser(id, userName, fullName, email)
        redirectOnSuccess()
    End Sub

    Protected Sub cancelButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' A user who still has to reset their password is sent to the switch-user page, not the
        ' personal page.
        If UserProfile.NeedToResetPassword Then
            Response.Redirect(NonLocalizedResources.SwitchUserPagePath)
        Else
            Response.Redirect(NonLocalizedResources.PersonalPagePath)
        End If
    End Sub

    Protected Sub switchUserButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Response.Redirect(NonLocalizedResources.SwitchUserPagePath)
    End Sub

    Private Sub redirectOnSuccess()
        'Verification station
        Dim redirectType As String = Request.QueryString("redirect")
        ' With no "redirect" value the user goes to the personal page. A non-empty value that
        ' matches no branch causes no redirect, and the page renders again.
        If [String].IsNullOrEmpty(redirectType) Then
            Response.Redirect(NonLocalizedResources.PersonalPagePath)
        ElseIf [String].Equals(redirectType, "custom", StringComparison.OrdinalIgnoreCase) Then
            Dim customRedirectPage As String = Tools.GetCustomRedirectUrl()
            ' "custom" falls back to the personal page when Tools returns no URL.
            If Not [String].IsNullOrEmpty(customRedirectPage) Then
                Response.Redirect(customRedirectPage)
            Else
                Response.Redirect(NonLocalizedResources.PersonalPagePath)
            End If
        ElseIf [String].Equals(redirectType, "capture", StringComparison.OrdinalIgnoreCase) Then
            navigateToStation("/Capture/Login.aspx?redirect=true")
        ElseIf [String].Equals(redirectType, "dataverification", StringComparison.OrdinalIgnoreCase) Then
            navigateToStation("/DataVerification/Login.aspx?redirect=true")
        ElseIf [String].Equals(redirectType, "verification", StringComparison.OrdinalIgnoreCase) Then
            navigateToStation("/Verification/Login.aspx?redirect=true")
        ElseIf [String].Equals(redirectType, "scanning", StringComparison.OrdinalIgnoreCase) Then
            navigateToStation("/Scanning/Login.aspx?redirect=true")
        ElseIf [String].Equals(redirectType, "monitoring", StringComparison.OrdinalIgnoreCase) Then
            navigateToStation("/Monitoring/Summary.aspx")
        End If
    End Sub

    Private Sub navigateToStation(ByVal suffix As String)
        ' Only the Monitoring target saves a ticket cookie, and only when authentication tickets
        ' are not used.
        If suffix = "/Monitoring/Summary.aspx" AndAlso Not [String].Equals(ConfigurationManager.AppSettings("UseAuthenticationTicket"), True.ToString(), StringComparison.OrdinalIgnoreCase) Then
            Tools.SaveTicketToCookie(Tools.GetCurrentUserName())
        End If
        Dim serverUrl As String = getServerUrl() + suffix
        Response.Redirect(serverUrl)
    End Sub

    Private Function getServerUrl() As String
        Dim lastSlash As Integer = Request.Url.AbsoluteUri.LastIndexOf("/"c)
        Tools.ArgumentAssert(lastSlash > 0)
        Dim prevSlash As Integer = Request.Url.AbsoluteUri.LastIndexOf("/"c, lastSlash - 1)
        Tools.ArgumentAssert(prevSlash > 0)
        Return Request.Url.AbsoluteUri.Substring(0, prevSlash)
    End Function

    Private Function encodeString(ByVal plainString As String) As String
        If [String].IsNullOrEmpty(plainString) Then
            Return [String].Empty
        End If
        ' The string is encoded as UTF-16 little-endian bytes, then Base64, then HTML-encoded. A
        ' null or empty input returns an empty string.
        Dim bytesToEncode As Byte() = Encoding.Unicode.GetBytes(plainString)
        Dim encodedString As String = Convert.ToBase64String(bytesToEncode)
        Return HttpUtility.HtmlEncode(encodedString)
    End Function

End Class
