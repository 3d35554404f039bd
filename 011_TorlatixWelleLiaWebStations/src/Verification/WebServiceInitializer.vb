' Builds one configured client for the application server web service, using the current HTTP
' request and UserProfile. CreateInitializer first hooks certificate validation, then sets the
' service URL, cookies and credentials, then impersonates the Windows user where that applies.
' Deinitialize reverses this: it undoes impersonation and copies any returned auth ticket cookie
' back into UserProfile. Then it disposes the client. Callers must pair each created initializer
' with Deinitialize.
Imports System.Configuration
Imports System.Net
Imports System.Security.Cryptography.X509Certificates
Imports System.Web
Imports Torlatix.WelleLia.WebStations.ApplicationServerApi

Namespace Verification
    Public Class WebServiceInitializer
        ''' <summary>
        ''' Private, so instances only come from CreateInitializer, which always runs initialize
        ''' before returning them.
        ''' </summary>
        Private Sub New()
        End Sub

        Public Shared Function CreateInitializer() As WebServiceInitializer
            Dim result = New WebServiceInitializer()
            result.initialize()
            Return result
        End Function

        ''' <summary>
        ''' Tolerates Nothing, so callers can call it unconditionally after use.
        ''' </summary>
        Public Shared Sub Deinitialize(ByVal initializer As WebServiceInitializer)
            If initializer IsNot Nothing Then
                initializer.deinitialize()
            End If
        End Sub

        Public ReadOnly Property Service() As WelleLiaWebServiceApiVersion2
            Get
                Return _service
            End Get
        End Property

        Private _impersonationContext As System.Security.Principal.WindowsImpersonationContext
        Private ReadOnly _service As New WelleLiaWebServiceApiVersion2()

        #Region "Initializing"

        ''' <summary>
        ''' The certificate hook is set before any service call. Impersonation comes last, after
        ''' credentials have been chosen from UserProfile.
        ''' </summary>
        Private Sub initialize()
            validateCertificate()
            initService()
            impersonate()
        End Sub

        #End Region

        #Region "Deinitializing"

        Private Sub deinitialize()
            ' Undo restores the thread's original identity before the context is disposed. It is
            ' skipped when impersonate found no Windows identity.
            If _impersonationContext IsNot Nothing Then
                _impersonationContext.Undo()
                _impersonationContext.Dispose()
            End If
            If _service IsNot Nothing Then
                ' Matches "True" case-insensitively. A missing setting leaves the ticket
                ' untouched.
                If True.ToString().Equals(ConfigurationManager.AppSettings("UseAuthenticationTicket"), StringComparison.OrdinalIgnoreCase) Then
                    ' Uses the same base URL as initService, so the cookie lookup sees cookies
                    ' stored for that server.
                    Dim srvURL As String = HttpContext.Current.Request.Url.Scheme + Uri.SchemeDelimiter + ConfigurationManager.AppSettings("ApplicationServer")
                    Dim cookieCollection = _service.CookieContainer.GetCookies(New Uri(srvURL))
                    For Each cookie As Cookie In cookieCollection
                        If cookie.Name.Equals(UserProfile.AuthTicketCookieName, StringComparison.Ordinal) Then
                            ' Keeps the ticket cookie from the server's last response, so the next
                            ' request's initService sends it back.
                            UserProfile.AuthTicket = cookie.Value
                        End If
                    Next
                End If
                _service.Dispose()
            End If
        End Sub

        #End Region

        #Region "Validating certificate"

        Private Sub validateCertificate()
            ' Only HTTPS requests register a callback. ServicePointManager is process-wide, so the
            ' first callback registered stays for all later requests.
            If HttpContext.Current.Request.Url.Scheme.Equals(Uri.UriSchemeHttps, StringComparison.OrdinalIgnoreCase) Then
                If ServicePointManager.ServerCertificateValidationCallback Is Nothing Then
                    ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf certificateIsValid)
                End If
            End If
        End Sub

        Private Function certificateIsValid(ByVal sender As Object, ByVal certificate As X509Certificate, ByVal chain As X509Chain, ByVal errors As System.Net.Security.SslPolicyErrors) As Boolean
            ' Accepts the certificate only when no SSL policy error was reported.
            Return errors = System.Net.Security.SslPolicyErrors.None
        End Function

        #End Region

        #Region "Initializing service"

        Private Sub initService()
            ' Windows authentication is chosen when the current user name equals this fixed marker
            ' value.
            Dim isWindowsAuthentication As Boolean = UserProfile.CurrentUserName = "system{/*WinAuthUserName*/}metsys"

            Dim srvURL As String = HttpContext.Current.Request.Url.Scheme + Uri.SchemeDelimiter + ConfigurationManager.AppSettings("ApplicationServer")
            _service.Url = srvURL + WebServiceWrapper.GetApplicationServerSuffix(isWindowsAuthentication)

            _service.CookieContainer = New CookieContainer()
            ' Passes the client's host address to the application server as a cookie.
            _service.CookieContainer.SetCookies(New Uri(srvURL), "WelleLiaTmpClip=" + HttpContext.Current.Request.UserHostAddress)

            ' Order of precedence: the stored auth ticket, then the custom ticket, then Windows
            ' default credentials. If none apply, Basic credentials are built from the stored user
            ' name and password.
            If Not String.IsNullOrEmpty(UserProfile.AuthTicket) Then
                _service.Credentials = CredentialCache.DefaultCredentials
                _service.CookieContainer.SetCookies(New Uri(srvURL), UserProfile.AuthTicketCookieName + "=" + UserProfile.AuthTicket)
            ElseIf Not String.IsNullOrEmpty(UserProfile.CustomAuthTicket) Then
                _service.Credentials = CredentialCache.DefaultCredentials
                _service.CookieContainer.SetCookies(New Uri(srvURL), UserProfile.CustomAuthTicketCookieName + "=" + UserProfile.CustomAuthTicket)
            ElseIf isWindowsAuthentication Then
                _service.Credentials = CredentialCache.DefaultCredentials
            Else
                Dim domain As String = String.Empty
                Dim userName As String = UserProfile.CurrentUserName
                Dim p As Integer = userName.IndexOf("\"c)
                If p <> -1 Then
                    domain = userName.Substring(0, p)
                    userName = userName.Substring(p + 1)
                End If
                _service.UseDefaultCredentials = False
                ' PreAuthenticate lets later requests send the Basic header without first waiting
                ' for a challenge.
                _service.PreAuthenticate = True
                Dim cc As New CredentialCache()
                ' Registered for the server root plus "/", so the credential matches any service
                ' path under it.
                cc.Add(New Uri(srvURL + "/"), "Basic", New System.Net.NetworkCredential(userName, UserProfile.CurrentUserPass, domain))
                _service.Credentials = cc
            End If
        End Sub

        #End Region

        #Region "Impersonate"

        Private Sub impersonate()
            Dim isWindowsAuthentication As Boolean = UserProfile.CurrentUserName = "system{/*WinAuthUserName*/}metsys"

            ' Impersonates only in Windows mode with a WindowsIdentity. Otherwise
            ' _impersonationContext stays Nothing.
            If isWindowsAuthentication AndAlso TypeOf HttpContext.Current.User.Identity Is System.Security.Principal.WindowsIdentity Then
                Dim wi As System.Security.Principal.WindowsIdentity = DirectCast(HttpContext.Current.User.Identity, System.Security.Principal.WindowsIdentity)
                _impersonationContext = wi.Impersonate()
            End If
        End Sub

        #End Region
    End Class
End Namespace
