Imports System.Security.Cryptography
Imports System.Text
Imports Torlatix.WelleLia.WebStations.AuthServiceApi

' Members of the support modules that the account pages (registration, personal page, profile, permission
' requests) call: the account service (AuthServiceApi) behind WebServiceWrapper, the signed-in user's login and
' credentials in UserProfile, and the redirects in Tools.
Namespace Verification

    Partial Public Module WebServiceWrapper
        ''' <summary>
        ''' Calls the account service (its URL comes from the appSetting of its proxy, on the application server) with
        ''' the credentials and cookies that WebServiceInitializer gives the application server's service: the signed-in
        ''' user's Basic credentials or ticket, and the client's address.
        ''' </summary>
        Private Function callAuthService(Of T)(ByVal operation As Func(Of WelleLiaAuthService, T)) As T
            Dim webServiceInit As WebServiceInitializer = Nothing
            Try
                webServiceInit = WebServiceInitializer.CreateInitializer()
                Using service As New WelleLiaAuthService()
                    service.CookieContainer = webServiceInit.Service.CookieContainer
                    service.Credentials = webServiceInit.Service.Credentials
                    service.PreAuthenticate = webServiceInit.Service.PreAuthenticate
                    Return operation(service)
                End Using
            Finally
                WebServiceInitializer.Deinitialize(webServiceInit)
            End Try
        End Function

        Public Function IsDatabaseConnected() As Boolean
            Return callAuthService(Function(service) service.IsDatabaseConnected())
        End Function

        ''' <summary>The user's id, 0 or less when no such user exists.</summary>
        Public Function FindUser(ByVal userName As String) As Integer
            Return callAuthService(Function(service) service.FindUser(userName))
        End Function

        Public Function GetUser(ByVal userName As String) As UserInfo
            Return callAuthService(Function(service) service.GetUser(userName))
        End Function

        Public Function CreateUser(ByVal userName As String, ByVal fullName As String, ByVal password As String, ByVal email As String) As Integer
            Return callAuthService(Function(service) service.CreateUser(userName, fullName, password, email))
        End Function

        Public Sub UpdateUser(ByVal userId As Integer, ByVal userName As String, ByVal fullName As String, ByVal email As String)
            callAuthService(Function(service)
                                service.UpdateUser(userId, userName, fullName, email)
                                Return True
                            End Function)
        End Sub

        ''' <summary>Checks the password; the service takes its hash (hex SHA-1 of the UTF-16 text, as the server keeps it).</summary>
        Public Function ValidateUser(ByVal userName As String, ByVal password As String) As Boolean
            Dim hash As String
            Using sha As New SHA1CryptoServiceProvider()
                hash = BitConverter.ToString(sha.ComputeHash(Encoding.Unicode.GetBytes(If(password, "")))).Replace("-", "")
            End Using
            Return callAuthService(Function(service) service.ValidateUser(userName, hash))
        End Function

        Public Function ChangePassword(ByVal userName As String, ByVal oldPassword As String, ByVal newPassword As String) As Boolean
            Return callAuthService(Function(service) service.ChangePassword(userName, oldPassword, newPassword))
        End Function

        Public Function GetUserRequests(ByVal userName As String) As PermissionRequestInfo()
            Return callAuthService(Function(service) service.GetUserRequests(userName))
        End Function

        Public Function GetUserPermissions(ByVal userName As String) As RolePermissionInfo()
            Return callAuthService(Function(service) service.GetUserPermissions(userName))
        End Function

        Public Function CreatePermissionRequest(ByVal userName As String, ByVal requestText As String) As Boolean
            Return callAuthService(Function(service) service.CreatePermissionRequest(userName, requestText))
        End Function

        Public Function UserNeedToResetPassword(ByVal userName As String) As Boolean
            Return callAuthService(Function(service) service.UserNeedToResetPassword(userName))
        End Function
    End Module

    Partial Public Module UserProfile
        Public Const NeedToResetPasswordKey As String = "FCNeedToResetPassword"

        ''' <summary>Keeps the signed-in user's login and password in the credentials cookie (no ticket).</summary>
        Public Sub SetUserAuthData(ByVal login As String, ByVal password As String)
            SetUserAuth(String.Empty, login, password)
        End Sub

        ''' <summary>Whether the signed-in user must change the password before going on (kept in the profile at log-on).</summary>
        Public Property NeedToResetPassword() As Boolean
            Get
                Return getCookieInteger(NeedToResetPasswordKey) <> 0
            End Get
            Set(ByVal value As Boolean)
                setCookieInteger(NeedToResetPasswordKey, If(value, 1, 0))
            End Set
        End Property
    End Module

    Partial Public Module Tools
        ''' <summary>Cookie in which a station's log-on page keeps the address to return to after an external log-on.</summary>
        Public Const CustomRedirectCookieName As String = "FCAuthCustomRedirect"

        ''' <summary>The signed-in user's login.</summary>
        Public Function GetCurrentUserName() As String
            Return UserProfile.CurrentUserName
        End Function

        ''' <summary>The address kept by the log-on page that sent the user here, or an empty string.</summary>
        Public Function GetCustomRedirectUrl() As String
            Dim cookie As HttpCookie = HttpContext.Current.Request.Cookies(CustomRedirectCookieName)
            Return If(cookie Is Nothing, String.Empty, UserProfile.DecodeString(cookie.Value))
        End Function

        ''' <summary>
        ''' Keeps the application server's log-on ticket of the signed-in user (the login given) in the ticket cookie
        ''' that the other stations read: one authenticated call with the user's credentials, whose answer carries it.
        ''' </summary>
        Public Sub SaveTicketToCookie(ByVal login As String)
            If Not String.Equals(login, UserProfile.CurrentUserName, StringComparison.OrdinalIgnoreCase) Then
                Return
            End If
            Dim webServiceInit As WebServiceInitializer = Nothing
            Try
                webServiceInit = WebServiceInitializer.CreateInitializer()
                Dim service = webServiceInit.Service
                service.GetSettingValue(0, 0, 0, Resources.NonLocalizedResources.DatabaseGuidParameter)
                For Each cookie As System.Net.Cookie In service.CookieContainer.GetCookies(New Uri(service.Url))
                    If cookie.Name.Equals(UserProfile.AuthTicketCookieName, StringComparison.Ordinal) Then
                        UserProfile.AuthTicket = cookie.Value
                    End If
                Next
            Finally
                WebServiceInitializer.Deinitialize(webServiceInit)
            End Try
        End Sub
    End Module
End Namespace
