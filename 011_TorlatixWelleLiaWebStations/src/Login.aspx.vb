Imports System.Configuration
Imports System.Web
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Torlatix.WelleLia.WebStations.Verification
Imports Resources

Partial Public Class Login
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Signs a user in through WebServiceWrapper, then redirects to the EULA, project-selection or
    ''' home page. InitializeCulture applies the user's language before the page builds. On the
    ''' first request, Page_Load does one of four things: it blocks agents containing x64, it tries
    ''' a silent sign-in through testRedirect, it sends the user to a configured external login URL,
    ''' or it shows the form. A manual sign-in goes from LogOnButtonClicked to tryLogin, which fills
    ''' the domain, checks any auth ticket and calls the service. On success it resets UserProfile
    ''' selections and packs createBatch query parameters into UserProfile.CreateBatchParams before
    ''' redirecting.
    ''' </summary>
    Protected Overrides Sub InitializeCulture()
        Tools.SetUserLanguage()
        MyBase.InitializeCulture()
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        Response.Cache.SetCacheability(Web.HttpCacheability.NoCache)
        AddHandler Me.Page.Error, AddressOf Tools.Page_Error

        mainBody.Attributes("onload") = "loadAndFocus()"

        If Not Me.Page.IsPostBack Then
            ' A missing UserAgent becomes an empty string, so IndexOf returns -1 instead of
            ' failing.
            If If(Request.UserAgent, String.Empty).IndexOf("x64") >= 0 Then
                ErrorMessageLiteral.Text = GetLocalResourceObject("No64Mode").ToString()
                LogOnButton.Visible = False
                ' The x64 branch still sets up the registration link and language list, then
                ' returns. That skips silent sign-in, the external redirect, focus and the
                ' customization script.
                setRegistrationUrl()
                UserProfile.ClearUserData()
                languageCombo.SelectedValue = UserProfile.CurrentUserLanguage
                Return
            End If

            detectOldFirefoxAndChrome()

            ' True means tryLogin succeeded and has already issued a redirect.
            If testRedirect() Then
                Return
            End If

            UserProfile.ClearUserData()
            languageCombo.SelectedValue = UserProfile.CurrentUserLanguage
            setError()
            Dim externalLoginUrl = ConfigurationManager.AppSettings("ExternalLoginUrl")
            ' The hand-off happens only when setError found no error in the query, so a page that
            ' came back with an error stays here and shows it.
            If String.IsNullOrEmpty(ErrorMessageLiteral.Text) AndAlso Not String.IsNullOrEmpty(externalLoginUrl) Then
                'adjusting domain name
                Dim hostUri = New Uri(externalLoginUrl)
                ' Only the first match of the configured host text is replaced with this request's
                ' host; the scheme, port and path around it are kept.
                Dim index = externalLoginUrl.IndexOf(hostUri.Host)
                externalLoginUrl = externalLoginUrl.Substring(0, index) & Request.Url.Host & externalLoginUrl.Substring(index + hostUri.Host.Length)

                ' The cookie stores this page's address without its query, plus ?redirect=true, so
                ' a return visit enters testRedirect's cached-credential branch.
                Dim cookie As New HttpCookie("FCAuthCustomRedirect")
                Dim s As String = Request.Url.AbsoluteUri
                Dim i As Integer = s.IndexOf("?")
                If i >= 0 Then
                    s = s.Substring(0, i)
                End If
                cookie.Value = UserProfile.EncodeString(s + "?redirect=true")
                Response.Cookies.Set(cookie)
                Response.Redirect(externalLoginUrl)
                Return
            End If
        End If

        setRegistrationUrl()

        LoginTextBox.Focus()

        ' Matches the setting "True" in any letter case.
        If String.Equals(ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) Then
            ' Looks only in the application base directory for a file named exactly Login.js.
            Dim jsFiles = New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory).GetFiles("Login.js")
            If jsFiles.Length > 0 Then
                headerImage.Visible = False
                footerDiv.Visible = False

                Dim scriptControl As New HtmlGenericControl("script")
                scriptControl.Attributes.Add("type", "text/javascript")
                scriptControl.Attributes.Add("src", "Login.js")

                mainBody.Controls.Add(scriptControl)

            End If
        End If
    End Sub

    Protected Sub LanguageChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim selectedLanguage As String = languageCombo.SelectedItem.Value
        If Not String.IsNullOrEmpty(selectedLanguage) Then
            UserProfile.CurrentUserLanguage = selectedLanguage
            ' Redirects instead of re-rendering, so the new language is applied by
            ' InitializeCulture on the next request.
            Response.Redirect(NonLocalizedResources.SwitchUserPagePath)
        End If
    End Sub

    Protected Sub LogOnButtonClicked(ByVal sender As Object, ByVal e As EventArgs)
        If String.IsNullOrEmpty(LoginTextBox.Text) Then
            ErrorMessageLiteral.Text = GetLocalResourceObject("EmptyLogin").ToString()
        Else
            ' No ticket and skipHomePage False, so a successful manual login lands on the home
            ' page unless a query parameter says otherwise.
            tryLogin("", LoginTextBox.Text, PasswordTextBox.Text, False)
        End If
    End Sub

    ''' <summary>
    ''' Uses String.Compare, which is culture-sensitive and case-sensitive, and returns the usual
    ''' negative, zero or positive ordering value.
    ''' </summary>
    Private Shared Function compareListItemsByText(
        item1 As ListItem,
        item2 As ListItem) As Integer
        Return String.Compare(item1.Text, item2.Text)
    End Function

    Private Function tryLogin(ticket As String, userLogin As String, password As String, skipHomePage As Boolean) As Boolean
        ' A login without a backslash gets DefaultDomain as a prefix, for example jdoe with
        ' DefaultDomain CORP becomes CORP\jdoe. An empty login or an empty setting leaves the
        ' value unchanged.
        If userLogin.Length > 0 Then
            Dim delimiterPos = userLogin.IndexOf("\"c)
            If delimiterPos = -1 Then
                Dim defaultDomain As String = ConfigurationManager.AppSettings("DefaultDomain")
                If Not String.IsNullOrEmpty(defaultDomain) Then
                    userLogin = defaultDomain + "\" + userLogin
                End If
            End If
        End If

        ' In ticket mode, the credentials sit in UserProfile only while CheckAuth runs. The ticket
        ' becomes the refreshed UserProfile.AuthTicket on success or empty on failure, and the
        ' credentials are cleared again.
        If Boolean.TrueString.Equals(ConfigurationManager.AppSettings("UseAuthenticationTicket"), StringComparison.OrdinalIgnoreCase) Then
            UserProfile.SetUserAuth(ticket, userLogin, password)
            Dim oldAuthTicket As String = ticket
            ticket = If(WebServiceWrapper.CheckAuth(), UserProfile.AuthTicket, "")
            UserProfile.ClearUserAuth()

            ' A ticket was supplied but is no longer valid, and there are no credentials to fall
            ' back on.
            If Not String.IsNullOrEmpty(oldAuthTicket) AndAlso String.IsNullOrEmpty(ticket) AndAlso String.IsNullOrEmpty(userLogin) AndAlso String.IsNullOrEmpty(password) Then
                ErrorMessageLiteral.Text = GetLocalResourceObject("EmptyLogin").ToString()
                Return False
            End If
        End If

        ' A password with neither a login nor a ticket is treated as an empty login.
        If String.IsNullOrEmpty(ticket) AndAlso String.IsNullOrEmpty(userLogin) AndAlso Not String.IsNullOrEmpty(password) Then
            ErrorMessageLiteral.Text = GetLocalResourceObject("EmptyLogin").ToString()

            Return False
        End If

        Dim role = UserRole.FrontOfficeOperator

        Dim errorText As String = Nothing
        If Not WebServiceWrapper.TryLogin(ticket, userLogin, password, role, errorText) Then
            ' authFailed needs some identity (a ticket or a login) and UseCustomAuthentication set
            ' to True.
            Dim authFailed As Boolean = (ticket.Length > 0 OrElse userLogin.Length > 0) AndAlso Boolean.TrueString.Equals(ConfigurationManager.AppSettings(NonLocalizedResources.UseCustomAuthentication), StringComparison.OrdinalIgnoreCase)
            ' With authFailed, the user is sent to the capture page when the service reports
            ' NoAvailableProjects or when the password is the literal text password. Any other
            ' failure shows a message.
            If authFailed AndAlso (errorText = "NoAvailableProjects" OrElse password = "password") Then
                redirectToAuthentication(ticket, userLogin, password)
            Else
                If String.IsNullOrEmpty(errorText) Then
                    ErrorMessageLiteral.Text = GetLocalResourceObject("InvalidLoginPassword").ToString()
                Else
                    ' The service's error text is used as the local resource key for the message.
                    ErrorMessageLiteral.Text = GetLocalResourceObject(errorText).ToString()
                End If
            End If

            Return False
        End If

        ' Clears any previous project, session and task selection so the following pages start
        ' fresh.
        UserProfile.CurrentProjectId = 0
        UserProfile.CurrentSessionId = 0
        UserProfile.CurrentTaskId = 0
        UserProfile.ApplicationServerDatabaseGuid = WebServiceWrapper.GetApplicationServerDatabaseGuid()

        ' prepare parameters to create batch, if they're defined in the URL
        Dim createBatchParams As String = ""
        ' Copies the batch-creation parameters, URL-encoded, into one query string, for example
        ' createBatch=true&batchName=A&param1Name=X&param1LI1=Y.
        If String.Equals(Request.QueryString("createBatch"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) Then
            createBatchParams = "createBatch=true"

            Dim batchName As String = Request.QueryString("batchName")
            If Not String.IsNullOrEmpty(batchName) Then
                createBatchParams = createBatchParams + "&batchName=" + HttpUtility.UrlEncode(batchName)
            End If

            Dim batchType As String = Request.QueryString("batchType")
            If Not String.IsNullOrEmpty(batchType) Then
                createBatchParams = createBatchParams + "&batchType=" + HttpUtility.UrlEncode(batchType)
            End If

            Dim i As Integer = 1
            ' Parameters are numbered from 1. The loop stops at the first index whose paramNName
            ' is missing, so a gap such as param2 absent hides param3.
            While True
                Dim paramNameKey As String = "param" + i.ToString() + "Name"
                Dim paramName As String = Request.QueryString(paramNameKey)
                If String.IsNullOrEmpty(paramName) Then
                    Exit While
                End If
                createBatchParams = createBatchParams + "&" + paramNameKey + "=" + HttpUtility.UrlEncode(paramName)

                Dim paramValueKey As String = "param" + i.ToString() + "Value"
                Dim paramValue As String = Request.QueryString(paramValueKey)
                If Not String.IsNullOrEmpty(paramValue) Then
                    createBatchParams = createBatchParams + "&" + paramValueKey + "=" + HttpUtility.UrlEncode(paramValue)
                End If

                Dim paramRequiredKey As String = "param" + i.ToString() + "Required"
                If String.Equals(Request.QueryString(paramRequiredKey), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) Then
                    createBatchParams = createBatchParams + "&" + paramRequiredKey + "=true"
                End If

                Dim paramReadonlyKey As String = "param" + i.ToString() + "Readonly"
                If String.Equals(Request.QueryString(paramReadonlyKey), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) Then
                    createBatchParams = createBatchParams + "&" + paramReadonlyKey + "=true"
                End If

                Dim j As Integer = 1
                ' List items paramNLI1, paramNLI2 and so on are read the same way and stop at the
                ' first missing number.
                While True
                    Dim paramValueItemKey As String = "param" + i.ToString() + "LI" + j.ToString()
                    Dim paramValueItem As String = Request.QueryString(paramValueItemKey)
                    If String.IsNullOrEmpty(paramValueItem) Then
                        Exit While
                    End If
                    createBatchParams = createBatchParams + "&" + paramValueItemKey + "=" + HttpUtility.UrlEncode(paramValueItem)
                    j = j + 1
                End While

                i = i + 1
            End While
        End If

        ' The string is Base64-encoded from UTF-8 and then HTML-encoded; when nothing was
        ' collected the value stays empty.
        UserProfile.CreateBatchParams = If(String.IsNullOrEmpty(createBatchParams), "", Web.HttpUtility.HtmlEncode(Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(createBatchParams))))

        ' A user whose confirmed EULA version is below the configured one must accept the EULA
        ' first.
        If getNeedEULAVersion() > UserProfile.ConfirmedEULAVersion Then
            Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.EULAPagePath))
            Return True
        End If

        Dim selectProjectId As String = Request.QueryString("selectProject")
        If Not String.IsNullOrEmpty(selectProjectId) Then
            Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.SelectProjectPagePath & "?selectProject=" & selectProjectId))
        Else
            ' skipHomePage is True only on the redirect=true path, which goes straight to project
            ' selection with autoSelect.
            Response.Redirect(Tools.AddTokenToUrl(If(skipHomePage, NonLocalizedResources.SelectProjectPagePath & "?autoSelect=true", NonLocalizedResources.HomePagePath)))
        End If

        Return True
    End Function

    Private Function testRedirect() As Boolean
        ' Reset on every call; it is set again only when the query carries a customAuthTicket.
        UserProfile.CustomAuthTicket = ""

        If String.Equals(Request.QueryString("windowsAuth"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) Then
            'user logged in under windows anonymous account: try windows authentication
            UserProfile.ClearUserData()
            ' Windows authentication passes this fixed login string with an empty password.
            Return tryLogin("", "system{/*WinAuthUserName*/}metsys", "", False)
        End If

        If Not String.IsNullOrEmpty(Request.QueryString("customAuthTicket")) Then
            UserProfile.ClearUserData()
            UserProfile.CustomAuthTicket = Request.QueryString("customAuthTicket")
            ' All arguments are empty here, so the login depends on the CustomAuthTicket stored
            ' just before.
            Return tryLogin("", "", "", False)
        End If

        If Not String.Equals(Request.QueryString("redirect"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) Then
            Return False
        End If

        ' A stored ticket is used only when UseAuthenticationTicket is True.
        Dim ticket As String = If(Boolean.TrueString.Equals(ConfigurationManager.AppSettings("UseAuthenticationTicket"), StringComparison.OrdinalIgnoreCase), UserProfile.AuthTicket, "")
        Dim cachedCredentials As HttpCookie = Request.Cookies(UserProfile.AuthCookieName)

        ' Silent sign-in needs either a ticket or an auth cookie that has subkeys.
        If (String.IsNullOrEmpty(ticket) AndAlso (cachedCredentials Is Nothing OrElse Not cachedCredentials.HasKeys)) Then
            Return False
        End If

        ' The tagged subkey is tried first, then the TempLogin subkey decoded with DecodeString.
        ' The password below follows the same order using TempPwd.
        Dim userLogin As String = If(cachedCredentials Is Nothing, "", UserProfile.DecodeTaggedString(cachedCredentials(UserProfile.TempLoginKey)))
        If String.IsNullOrEmpty(userLogin) Then
            userLogin = If(cachedCredentials Is Nothing, "", UserProfile.DecodeString(cachedCredentials("TempLogin")))
        End If

        Dim password As String = If(cachedCredentials Is Nothing, "", UserProfile.DecodeTaggedString(cachedCredentials(UserProfile.TempPasswordKey)))
        If String.IsNullOrEmpty(password) Then
            password = If(cachedCredentials Is Nothing, "", UserProfile.DecodeString(cachedCredentials("TempPwd")))
        End If

        ' The credentials are read into locals first, and only then is the profile cleared before
        ' the login attempt.
        UserProfile.ClearUserData()
        Return tryLogin(ticket, userLogin, password, True)
    End Function

    Private Sub setRegistrationUrl()
        Dim needShowRegistrationLink As Boolean = Boolean.TrueString.Equals(ConfigurationManager.AppSettings(NonLocalizedResources.UseCustomAuthentication), StringComparison.OrdinalIgnoreCase)
        RegistrationLink.Visible = needShowRegistrationLink
        ' The registration page sits under the folder above the current page's folder.
        RegistrationLink.NavigateUrl = getServerUrl() + "/Login/RegistrationPage.aspx"
    End Sub

    Private Function getServerUrl() As String
        ' Example: if AbsoluteUri ends in /app/Login/Login.aspx, the last slash comes before
        ' Login.aspx and the one before it comes before Login, so the result ends with /app.
        Dim currentFolderEndPos As Integer = Request.Url.AbsoluteUri.LastIndexOf("/"c)
        Tools.ArgumentAssert(currentFolderEndPos > 0)
        Dim startPos As Integer = Request.Url.AbsoluteUri.LastIndexOf("/"c, currentFolderEndPos - 1)
        Tools.ArgumentAssert(startPos > 0)
        Dim url As String = Request.Url.AbsoluteUri.Substring(0, startPos)

        Return url
    End Function

    Private Sub redirectToAuthentication(ticket As String, userLogin As String, password As String)
        UserProfile.SetUserAuth(ticket, userLogin, password)
        ' The credentials are stored in UserProfile so the capture page can use them.
        Response.Redirect(getServerUrl() + "/Login/Login.aspx?redirect=capture")
    End Sub

    Private Sub setError()
        Dim lastError As String = Request.QueryString("error")
        If Not String.IsNullOrEmpty(lastError) Then
            ' Convert.ToString turns a missing resource into an empty string, so an unknown error
            ' key shows no message and does not block the external hand-off.
            ErrorMessageLiteral.Text = Convert.ToString(GetLocalResourceObject(lastError))
        End If
    End Sub

    Protected Function getNeedEULAVersion() As Integer
        ' A missing setting counts as 0, and a value that is not an integer also gives 0.
        Dim sVersion As String = If(ConfigurationManager.AppSettings("EULAVersion"), "0")
        Dim iVersion As Integer = 0
        If (Not Integer.TryParse(sVersion, iVersion)) Then
            iVersion = 0
        End If
        Return iVersion
    End Function

    Private Sub detectOldFirefoxAndChrome()
        detectOldBrowser("Firefox", 14)
        detectOldBrowser("Chrome", 20)
    End Sub

    Private Sub detectOldBrowser(ByVal browser As String, ByVal requiredVersion As Integer)
        Dim str As String = browser + "/"
        Dim pos As Integer = If(Request.UserAgent, String.Empty).IndexOf(str)
        If pos = -1 Then
            Return
        End If
        ' Example: for Chrome/19.0.1084, the text after the marker is 19.0.1084 and is cut at the
        ' first dot to 19. Since 19 is below 20, the warning is added.
        Dim browserVersion As String = Request.UserAgent.Substring(pos)
        browserVersion = browserVersion.Replace(str, String.Empty)
        pos = browserVersion.IndexOf("."c)
        If pos <> -1 Then
            browserVersion = browserVersion.Substring(0, pos)
        End If
        Dim ver As Integer = 0
        ' A version that does not parse as an integer adds no warning.
        If Not Integer.TryParse(browserVersion, ver) OrElse ver >= requiredVersion Then
            Return
        End If
        Dim warning As String = GetLocalResourceObject("OldBrowser").ToString()
        Dim script As New HtmlGenericControl("script")
        script.Attributes.Add("type", "text/javascript")
        ' The warning is placed inside single quotes in a jQuery ready handler, so the alert shows
        ' once the page has loaded.
        script.InnerHtml = "$(function () { window.alert('" + warning + "'); });"
        Header.Controls.Add(script)
    End Sub
End Class
