Imports System.Configuration
Imports System.Net
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Principal
Imports System.Web
Imports Torlatix.WelleLia.WebStations.ApplicationServerApi
Imports Torlatix.WelleLia.WebStations.DataVerification.Resources

Namespace DataVerification
    ''' <summary>
    ''' Provides functionality to initialize and de-initialize web service.
    ''' Authenticates on the server using windows credentials on the server. 
    ''' </summary>
    Public Class WebServiceInitializer
        ''' <summary>
        ''' Instances come only from CreateInitializer, which runs initialize before returning, so a
        ''' caller never holds an unconfigured service.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Initializes new instance of <see cref="WebServiceInitializer"/> and initializes web service inside.
        ''' </summary>
        ''' <returns>Instance of <see cref="WebServiceInitializer"/>.</returns>
        Public Shared Function CreateInitializer() As WebServiceInitializer
            Dim initializer As WebServiceInitializer = New WebServiceInitializer()
            initializer.initialize()
            Return initializer
        End Function

        ''' <summary>
        ''' De-initializes web service and releases all resources.
        ''' </summary>
        ''' <param name="initializer"></param>
        Public Shared Sub Deinitialize(ByVal initializer As WebServiceInitializer)
            ' Nothing is ignored, so Deinitialize can be called without checking whether creation
            ' succeeded.
            If initializer Is Nothing Then
                Return
            End If
            initializer.deinitializeService()
        End Sub

        ''' <summary>
        ''' Set only by impersonate, when the login equals the fixed marker value and the user
        ''' identity is a WindowsIdentity; otherwise it stays Nothing.
        ''' </summary>
        Private _impersonationContext As WindowsImpersonationContext = Nothing
        ''' <summary>
        ''' Created with the instance; initService then fills in its Url, cookie container and
        ''' credentials.
        ''' </summary>
        Private _service As WelleLiaWebServiceApiVersion2 = New WelleLiaWebServiceApiVersion2()

        Public ReadOnly Property Service As WelleLiaWebServiceApiVersion2
            Get
                Return _service
            End Get
        End Property

        ''' <summary>
        ''' The certificate callback is installed before the service is configured, and
        ''' impersonation comes last, after URL and credentials are set.
        ''' </summary>
        Private Sub initialize()
            ' allow http:// over SSL
            validateCertificate()
            ' set url and credentials for web service
            initService()
            ' impersonate session if user from domain
            impersonate()
        End Sub

        Private Sub deinitializeService()
            ' Impersonation is undone first, so the cookie reading and disposal below run under
            ' the process's original identity.
            If _impersonationContext IsNot Nothing Then
                _impersonationContext.Undo()
                _impersonationContext.Dispose()
            End If

            If _service Is Nothing Then
                Return
            End If

            ' When UseAuthenticationTicket is "True" in any letter case, the ticket cookie the
            ' server may have set is copied back into UserProfile, so the next initService sends
            ' it again.
            If Boolean.TrueString.Equals(ConfigurationManager.AppSettings("UseAuthenticationTicket"), StringComparison.OrdinalIgnoreCase) Then
                Dim s As String = HttpContext.Current.Request.Url.Scheme & Uri.SchemeDelimiter & ConfigurationManager.AppSettings(NonLocalizedResources.ApplicationServerKey)
                Dim cookies As CookieCollection = _service.CookieContainer.GetCookies(New Uri(s))
                For Each cook As Cookie In cookies
                    ' If several cookies carry the ticket name, the last one in the collection
                    ' wins.
                    If cook.Name.Equals(UserProfile.AuthTicketCookieName, StringComparison.Ordinal) Then
                        UserProfile.AuthTicket = cook.Value
                    End If
                Next
            End If

            ' After disposal this instance is not used again; a new one comes from
            ' CreateInitializer.
            _service.Dispose()
        End Sub

        Private Sub validateCertificate()
            ' The callback is installed only for HTTPS requests and only if none is set yet;
            ' because ServicePointManager's callback is process-wide, one already in place is left
            ' untouched.
            If HttpContext.Current.Request.Url.Scheme.Equals(Uri.UriSchemeHttps, StringComparison.OrdinalIgnoreCase) AndAlso
                ServicePointManager.ServerCertificateValidationCallback Is Nothing Then
                System.Net.ServicePointManager.ServerCertificateValidationCallback = New RemoteCertificateValidationCallback(AddressOf certificateIsValid)
            End If
        End Sub

        Private Function certificateIsValid(ByVal sender As Object, ByVal certificate As X509Certificate, ByVal chain As X509Chain, ByVal errors As SslPolicyErrors) As Boolean
            ' A certificate is accepted only when the SSL policy check reports no errors at all.
            Return errors = SslPolicyErrors.None
        End Function

        Private Sub initService()
            ' A login equal to this fixed marker value selects default Windows credentials instead
            ' of a user name and password.
            Dim temporaryUseWindowsLogin As Boolean = UserProfile.Login = "system{/*WinAuthUserName*/}metsys"

            Dim aserverurl As String = HttpContext.Current.Request.Url.Scheme & Uri.SchemeDelimiter &
                                       ConfigurationManager.AppSettings(NonLocalizedResources.ApplicationServerKey)

            ' The external URL is used only when custom authentication is "True" and the login is
            ' not the marker; every other case gets the internal URL.
            If temporaryUseWindowsLogin OrElse Not Tools.AreNoCaseEqual(ConfigurationManager.AppSettings("UseCustomAuthentication"),
                                                                        Boolean.TrueString) Then
                _service.Url = aserverurl & NonLocalizedResources.WebServiceUrl
            Else
                _service.Url = aserverurl & NonLocalizedResources.ExternalWebServiceUrl
            End If

            _service.CookieContainer = New CookieContainer()
            ' Passes the client's host address to the server in the WelleLiaTmpClip cookie on
            ' every call.
            _service.CookieContainer.SetCookies(New Uri(aserverurl),
                                                "WelleLiaTmpClip=" &
                                                HttpContext.Current.Request.UserHostAddress)

            ' Checks run in priority order: the stored ticket, then the custom ticket, then the
            ' marker login, each using default credentials; Basic login and password are used only
            ' when none of these applies.
            If Not String.IsNullOrEmpty(UserProfile.AuthTicket) Then
                _service.Credentials = CredentialCache.DefaultCredentials
                _service.CookieContainer.SetCookies(New Uri(aserverurl),
                                                    UserProfile.AuthTicketCookieName & "=" & UserProfile.AuthTicket)
                Return
            End If
            If Not String.IsNullOrEmpty(UserProfile.CustomAuthTicket) Then
                _service.Credentials = CredentialCache.DefaultCredentials
                _service.CookieContainer.SetCookies(New Uri(aserverurl),
                                                    UserProfile.CustomAuthTicketCookieName & "=" & UserProfile.CustomAuthTicket)

                Return
            End If

            If temporaryUseWindowsLogin Then
                _service.Credentials = CredentialCache.DefaultCredentials
                Return
            End If

            ' else password client
            Dim domain As String = String.Empty
            Dim login As String = UserProfile.Login
            Dim i As Integer = login.IndexOf("\"c)
            If i <> -1 Then
                ' domain in token
                domain = login.Substring(0, i)
                login = login.Substring(i + 1)
            End If

            _service.UseDefaultCredentials = False
            ' PreAuthenticate makes the client send the Basic header on the first request instead
            ' of waiting for a 401 challenge.
            _service.PreAuthenticate = True

            Dim credential As CredentialCache = New CredentialCache()
            ' The credential is registered for the base URL with a trailing slash and only for the
            ' Basic scheme, so it applies to service URLs under that prefix.
            credential.Add(New Uri(aserverurl & "/"), "Basic", New NetworkCredential(login, UserProfile.Password, domain))
            _service.Credentials = credential
        End Sub

        Private Sub impersonate()
            Dim temporaryUseWindowsLogin As Boolean = UserProfile.Login = "system{/*WinAuthUserName*/}metsys"
            ' Any login other than the marker skips impersonation, so _impersonationContext stays
            ' Nothing and deinitializeService has nothing to undo.
            If Not temporaryUseWindowsLogin Then
                Return
            End If
            ' Impersonate
            If Not TypeOf HttpContext.Current.User.Identity Is WindowsIdentity Then
                Return
            End If

            Dim identity As WindowsIdentity = DirectCast(HttpContext.Current.User.Identity, WindowsIdentity)
            _impersonationContext = identity.Impersonate()
        End Sub
    End Class
End Namespace
