Imports System.Configuration
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Web

Imports Torlatix.WelleLia.WebStations.DataVerification.Resources
Imports Microsoft.Win32

Namespace DataVerification
    ''' <summary>
    ''' Provides ability to store miscellaneous session information and user public storage in HttpCookies.
    ''' </summary>
    Public Module UserProfile
        ''' <summary>
        ''' Encodes string in way it store in session data in HttpCookies
        ''' </summary>
        ''' <param name="plainString">The string to be encoded</param>
        ''' <returns>Encoded string</returns>
        ''' <remarks>
        ''' The string encoded with UNICODE encoder, than with base64 and than with HttpUtility.HtmlEncode
        ''' </remarks>
        Public Function EncodeString(ByVal plainString As String) As String
            If String.IsNullOrEmpty(plainString) Then
                Return String.Empty
            End If

            Dim buffer As Byte() = Encoding.Unicode.GetBytes(plainString)
            Dim str As String = Convert.ToBase64String(buffer)
            Return HttpUtility.HtmlEncode(str)
        End Function

        ''' <summary>
        ''' Encodes string in way it store in user data in HttpCookies
        ''' </summary>
        ''' <param name="plainString">The string to be encoded</param>
        ''' <returns>Encoded string</returns>
        ''' <remarks>
        ''' The string is encoded with UTF8 encoder, encrypted with AES encryption and than converted to base64.
        ''' AES key is SessionTag string converted from Base64 (stored in resources)
        ''' </remarks>
        Public Function EncodeTaggedString(ByVal plainString As String) As String
            If String.IsNullOrEmpty(plainString) Then
                Return String.Empty
            End If

            Dim buffer As Byte() = Encoding.UTF8.GetBytes(plainString)
            Dim keyVec As Byte() = Convert.FromBase64String(NonLocalizedResources.SessionTag)
            Dim encodedstr As String = String.Empty
            Using myAes As AesManaged = New AesManaged()
                myAes.BlockSize = 128
                myAes.KeySize = 128
                myAes.Key = keyVec
                myAes.IV = keyVec

                Using encryptor As ICryptoTransform = myAes.CreateEncryptor()

                    Using msEncrypt As MemoryStream = New MemoryStream()
                        Using csEncrypt As CryptoStream = New CryptoStream(msEncrypt, encryptor, CryptoStreamMode.Write)
                            csEncrypt.Write(buffer, 0, buffer.Length)
                            csEncrypt.Flush()
                            csEncrypt.Close()
                            Dim encrypted As Byte() = msEncrypt.ToArray()
                            encodedstr = Convert.ToBase64String(encrypted)
                        End Using
                    End Using
                End Using
            End Using
            Return encodedstr
        End Function

        ''' <summary>
        ''' Decodes string from session data in HttpCookies
        ''' </summary>
        ''' <param name="encodedString">The string to decode.</param>
        ''' <returns>Decoded string.</returns>
        ''' <remarks>
        ''' The string is decoded from HttpUtility.HtmlEncode, from base64 and with UNICODE decoder.
        ''' </remarks>
        Public Function DecodeString(ByVal encodedString As String) As String
            If String.IsNullOrEmpty(encodedString) Then
                Return String.Empty
            End If

            Dim str As String = HttpUtility.HtmlDecode(encodedString)
            Dim buffer As Byte() = Convert.FromBase64String(str)
            Return Encoding.Unicode.GetString(buffer, 0, buffer.Length)
        End Function

        ''' <summary>
        ''' Decodes string from user data in HttpCookies
        ''' </summary>
        ''' <param name="encodedString">The string to decode.</param>
        ''' <returns>Decoded string.</returns>
        ''' <remarks>
        ''' The string is base64 decoded and than decoded with AES encryption.
        ''' The string is UTF8 decoded.
        ''' AES key is SessionTag string converted from Base64 (stored in resources)
        ''' </remarks>
        Public Function DecodeTaggedString(ByVal encodedString As String) As String
            If String.IsNullOrEmpty(encodedString) Then
                Return String.Empty
            End If

            Dim buffer As Byte() = Convert.FromBase64String(encodedString)
            Dim keyVec As Byte() = Convert.FromBase64String(NonLocalizedResources.SessionTag)
            Dim decodedstr As String = String.Empty
            Using myAes As AesManaged = New AesManaged()
                myAes.BlockSize = 128
                myAes.KeySize = 128
                myAes.Key = keyVec
                myAes.IV = keyVec

                ' Create a decrytor to perform the stream transform.
                Using decryptor As ICryptoTransform = myAes.CreateDecryptor()

                    Using msDecrypt As MemoryStream = New MemoryStream()
                        Dim csDecrypt As System.Security.Cryptography.CryptoStream = New System.Security.Cryptography.CryptoStream(msDecrypt, decryptor, CryptoStreamMode.Write)

                        csDecrypt.Write(buffer, 0, buffer.Length)
                        csDecrypt.Flush()
                        csDecrypt.Close()
                        Dim decrypted As Byte() = msDecrypt.ToArray()
                        decodedstr = Encoding.UTF8.GetString(decrypted, 0, decrypted.Length)
                    End Using
                End Using
            End Using
            Return decodedstr
        End Function

        ''' <summary>
        ''' The single key in public storage
        ''' </summary>
        Public Const UserTokenKey As String = "UserToken"

        ''' <summary>
        ''' User token field setter and getter condider invalid value is string.empty
        ''' </summary>
        Public Property UserToken As String
            Get
                Return getCookieString(
                    NonLocalizedResources.PrincipalCookieName, UserTokenKey)
            End Get
            Set(ByVal value As String)
                setCookieString(
                    NonLocalizedResources.PrincipalCookieName, UserTokenKey, value, False)
            End Set
        End Property

        ''' <summary>
        ''' User DatabaseGuid
        ''' </summary>
        Public Property ApplicationServerDatabaseGuid As String
            Get
                Return getCookieString(
                    NonLocalizedResources.PrincipalCookieName, ApplicationServerDatabaseGuidKey)
            End Get
            Set(ByVal value As String)
                setCookieString(
                    NonLocalizedResources.PrincipalCookieName, ApplicationServerDatabaseGuidKey, value, False)
            End Set
        End Property

        Public CustomAuthTicketCookieName As String = "WelleLiaCustomAuthTicket"
        Public AuthTicketCookieName As String = "WelleLiaTmpPrn"
        ''' <summary>
        ''' Application server Authentication Ticket getter and setter
        ''' </summary>
        ''' <remarks>
        ''' The simple setter and getter on shared HttpCookie
        ''' </remarks>
        Public Property AuthTicket As String
            Get
                Try
                    Dim cookie As HttpCookie = findCookie(AuthTicketCookieName)
                    Return If(cookie Is Nothing, String.Empty, If(cookie.Value, String.Empty))
                Catch e As Exception
                    ' firstly could be problem with read from cookies
                    ' secondly the information disclosure
                    WebServiceWrapper.AddExceptionToEventLog(e)
                    Return String.Empty
                End Try
            End Get
            Set(ByVal value As String)
                Try
                    Dim cookie As HttpCookie = findCookie(AuthTicketCookieName)
                    If cookie Is Nothing Then
                        cookie = New HttpCookie(AuthTicketCookieName)
                    End If
                    cookie.Value = value
                    HttpContext.Current.Response.Cookies.Set(cookie)
                Catch e As Exception
                    WebServiceWrapper.AddExceptionToEventLog(e)
                End Try
            End Set
        End Property

        Public Property CustomAuthTicket As String
            Get
                Try
                    Dim cookie As HttpCookie = findCookie(CustomAuthTicketCookieName)
                    Return If(cookie Is Nothing, String.Empty, If(cookie.Value, String.Empty))
                Catch e As Exception
                    ' firstly could be problem with read from cookies
                    ' secondly the information disclosure
                    WebServiceWrapper.AddExceptionToEventLog(e)
                    Return String.Empty
                End Try
            End Get
            Set(ByVal value As String)
                Try
                    Dim cookie As HttpCookie = findCookie(CustomAuthTicketCookieName)
                    If cookie Is Nothing Then
                        cookie = New HttpCookie(CustomAuthTicketCookieName)
                    End If
                    cookie.Value = value
                    HttpContext.Current.Response.Cookies.Set(cookie)
                Catch e As Exception
                    WebServiceWrapper.AddExceptionToEventLog(e)
                End Try
            End Set
        End Property

        Public AuthCookieName As String = "WelleLiaTmpSts"
        Public TempLoginKey As String = "Key"
        Public TempPasswordKey As String = "Val"

        ''' <summary>
        ''' Application server login getter 
        ''' </summary>
        Public ReadOnly Property Login As String
            Get
                Dim cookie As HttpCookie
                Try
                    cookie = findCookie(AuthCookieName)
                    If cookie Is Nothing OrElse Not cookie.HasKeys Then
                        Return String.Empty
                    End If
                    Dim s As String = String.Empty
                    If cookie IsNot Nothing Then
                        s = DecodeTaggedString(cookie(TempLoginKey))
                    End If
                    Return s
                Catch
                    Return String.Empty
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Application server password getter 
        ''' </summary>
        Public ReadOnly Property Password As String
            Get
                Dim cookie As HttpCookie
                Try
                    cookie = findCookie(AuthCookieName)
                    If cookie Is Nothing OrElse Not cookie.HasKeys Then
                        Return String.Empty
                    End If
                    Dim s As String = String.Empty
                    If cookie IsNot Nothing Then
                        s = DecodeTaggedString(cookie(TempPasswordKey))
                    End If
                    Return s
                Catch
                    Return String.Empty
                End Try
            End Get
        End Property

        ''' <summary>
        ''' The single key in public storage
        ''' </summary>
        Public ApplicationServerDatabaseGuidKey As String = "ApplicationServerDatabaseGuidKey"

        ''' <summary>
        ''' In all programming the 0 and -1 is special marked values for structure 
        ''' </summary>
        Public Const InvalidIntValue As Integer = -1

        ''' <summary>
        ''' Invalid value is InvalidIntValue (-1)
        ''' </summary>
        Public Property UserId As Integer
            Get
                ' stored it in public storage 
                Dim v As String = getCookieString(NonLocalizedResources.PrincipalCookieName, NonLocalizedResources.UserIdKey)
                Dim id As Integer = 0
                If Not String.IsNullOrEmpty(v) AndAlso Integer.TryParse(v, id) Then
                    Return id
                End If
                Return InvalidIntValue
            End Get
            Set(ByVal value As Integer)
                ' store in public storage as a string
                setCookieString(NonLocalizedResources.PrincipalCookieName, NonLocalizedResources.UserIdKey, value.ToString(), False)
            End Set
        End Property

        ''' <summary>
        ''' Read and write user roles object
        ''' </summary>
        ''' <remarks>
        ''' Used in project selection page
        ''' </remarks>
        Public Property UserRole As RoleProperties
            Get
                Return RoleProperties.Deserialize(getStateString(NonLocalizedResources.UserRoleKey))
            End Get
            Set(ByVal value As RoleProperties)
                setStateString(NonLocalizedResources.UserRoleKey, If(value IsNot Nothing, value.Serialize(), String.Empty))
            End Set
        End Property

        ''' <summary>
        ''' The session user full name from IIS
        ''' </summary>
        ''' <remarks>
        ''' The string Cookie keeper
        ''' </remarks>
        Public Property FullName As String
            Get
                Dim name As String = String.Empty
                Try
                    Dim cookie As HttpCookie = findCookie(NonLocalizedResources.FullNameKey)
                    name = If(cookie IsNot Nothing, HttpUtility.UrlDecode(cookie.Value), String.Empty)
                Catch
                    name = String.Empty
                End Try

                Return If(name, String.Empty)
            End Get
            Set(ByVal value As String)
                Try
                    Dim cookie As HttpCookie = findCookie(NonLocalizedResources.FullNameKey)
                    If cookie Is Nothing Then
                        cookie = New HttpCookie(NonLocalizedResources.FullNameKey)
                    End If
                    cookie.Value = HttpUtility.UrlEncode(value)
                    HttpContext.Current.Response.Cookies.Set(cookie)
                Catch
                End Try
            End Set
        End Property

        ''' <summary>
        ''' The user preferred project name
        ''' </summary>
        ''' <remarks>
        ''' The string Cookie keeper
        ''' </remarks>
        Public Property CurrentProjectName As String
            Get
                Dim projectName As String = String.Empty
                Try
                    Dim cookie As HttpCookie = findCookie(NonLocalizedResources.CurrentProjectNameKey)
                    projectName = If(cookie IsNot Nothing, HttpUtility.UrlDecode(cookie.Value), String.Empty)
                Catch
                    projectName = String.Empty
                End Try

                Return If(projectName, String.Empty)
            End Get
            Set(ByVal value As String)
                Try
                    Dim cookie As HttpCookie = findCookie(NonLocalizedResources.CurrentProjectNameKey)
                    If cookie Is Nothing Then
                        cookie = New HttpCookie(NonLocalizedResources.CurrentProjectNameKey)
                    End If
                    cookie.Value = HttpUtility.UrlEncode(value)
                    HttpContext.Current.Response.Cookies.Set(cookie)
                Catch
                End Try
            End Set
        End Property

        ''' <summary>
        ''' The user preferred batch type name
        ''' </summary>
        ''' <remarks>
        ''' The string Cookie keeper
        ''' </remarks>
        Public Property CurrentBatchTypeName As String
            Get
                Dim name As String = String.Empty
                Try
                    Dim cookie As HttpCookie = findCookie(NonLocalizedResources.CurrentBatchTypeNameKey)
                    name = If(cookie IsNot Nothing, HttpUtility.UrlDecode(cookie.Value), String.Empty)
                Catch
                    name = String.Empty
                End Try

                Return If(name, String.Empty)
            End Get
            Set(ByVal value As String)
                Try
                    Dim cookie As HttpCookie = findCookie(NonLocalizedResources.CurrentBatchTypeNameKey)
                    If cookie Is Nothing Then
                        cookie = New HttpCookie(NonLocalizedResources.CurrentBatchTypeNameKey)
                    End If
                    cookie.Value = HttpUtility.UrlEncode(value)
                    HttpContext.Current.Response.Cookies.Set(cookie)
                Catch
                End Try
            End Set
        End Property

        ''' <summary>
        ''' The session user avalable stations
        ''' </summary>
        ''' <remarks>
        ''' The string Cookie keeper
        ''' </remarks>
        Public Property StationsAvailable As String
            Get
                Dim stations As String = String.Empty
                Try
                    Dim cookie As HttpCookie = findCookie("FCStationsAvailable")
                    stations = If(cookie IsNot Nothing, HttpUtility.HtmlDecode(cookie.Value), String.Empty)
                Catch
                    stations = String.Empty
                End Try

                Return If(stations, String.Empty)
            End Get
            Set(ByVal value As String)
                Try
                    Dim cookie As HttpCookie = findCookie("FCStationsAvailable")
                    If cookie Is Nothing Then
                        cookie = New HttpCookie("FCStationsAvailable")
                    End If
                    cookie.Value = HttpUtility.HtmlEncode(value)
                    HttpContext.Current.Response.Cookies.Set(cookie)
                Catch
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Set user authentication information. 
        ''' Set the AuthTicket to application server cookie.
        ''' If no auth ticket is available, set current login and password in local web site cookie.
        ''' </summary>
        Public Sub SetUserAuth(ByVal ticket As String, ByVal login As String, ByVal password As String)
            If Boolean.TrueString.Equals(ConfigurationManager.AppSettings("UseAuthenticationTicket"), StringComparison.OrdinalIgnoreCase) AndAlso Not String.IsNullOrEmpty(ticket) Then
                AuthTicket = ticket
                Return
            End If
            Dim c As HttpCookie = New HttpCookie(AuthCookieName)
            c(TempLoginKey) = EncodeTaggedString(login)
            c(TempPasswordKey) = EncodeTaggedString(password)
            c.Secure = HttpContext.Current.Request.IsSecureConnection
            HttpContext.Current.Response.Cookies.Set(c)
        End Sub

        ''' <summary>
        ''' Clear user authentication information.
        ''' </summary>
        Public Sub ClearUserAuth()
            Dim c As HttpCookie = findCookie(AuthCookieName)
            If c IsNot Nothing AndAlso c.Value IsNot Nothing AndAlso c.Value.Length > 0 Then
                c.Value = String.Empty
                HttpContext.Current.Response.Cookies.Set(c)
            End If
            AuthTicket = String.Empty
        End Sub

        ''' <summary>
        ''' Clear all user data and make it equal to logged off state.
        ''' </summary>
        Public Sub ClearUserData()
            ClearUserAuth()
            UserId = InvalidIntValue
            UserRole = Nothing
            FullName = String.Empty
            StationsAvailable = String.Empty
        End Sub

        ''' <summary>
        ''' The session id int value setter and getter
        ''' </summary>
        ''' <remarks>
        ''' stores in session cookie
        ''' </remarks>
        Public Property SessionId As Integer
            Get
                Return getStateInteger(NonLocalizedResources.SessionIdKey)
            End Get
            Set(ByVal value As Integer)
                setStateInteger(NonLocalizedResources.SessionIdKey, value)
            End Set
        End Property

        ''' <summary>
        ''' The session state field setter and getter just as xml serialization
        ''' </summary>
        ''' <remarks>
        ''' the project state is serialized before it set and stored in session cookie.
        ''' </remarks>
        Public Property ProjectProperties As ProjectProperties
            Get
                Return Global.Torlatix.WelleLia.WebStations.DataVerification.ProjectProperties.Deserialize(getStateString(NonLocalizedResources.ProjectKey))
            End Get
            Set(ByVal value As ProjectProperties)
                setStateString(NonLocalizedResources.ProjectKey, value.Serialize())
            End Set
        End Property

        ''' <summary>
        ''' The batch type id int value setter and getter
        ''' </summary>
        ''' <remarks>
        ''' stores in session cookie
        ''' </remarks>
        Public Property BatchTypeId As Integer
            Get
                Return getStateInteger(NonLocalizedResources.BatchTypeIdKey)
            End Get
            Set(ByVal value As Integer)
                setStateInteger(NonLocalizedResources.BatchTypeIdKey, value)
            End Set
        End Property

        ''' <summary>
        ''' The task id int value setter and getter
        ''' </summary>
        ''' <remarks>
        ''' stores in session cookie
        ''' </remarks>
        Public Property TaskId As Integer
            Get
                Return getStateInteger(NonLocalizedResources.TaskIdKey)
            End Get
            Set(ByVal value As Integer)
                setStateInteger(NonLocalizedResources.TaskIdKey, value)
            End Set
        End Property

        ''' <summary>
        ''' The batch id int value getter for verification redirection
        ''' </summary>
        ''' <remarks>
        ''' stores in session cookie
        ''' </remarks>
        Public Property BatchId As Integer
            Get
                Return getStateInteger(NonLocalizedResources.BatchIdKey)
            End Get
            Set(ByVal value As Integer)
                setStateInteger(NonLocalizedResources.BatchIdKey, value)
            End Set
        End Property

        ''' <summary>
        ''' The task comment string value getter and setter
        ''' </summary>
        ''' <remarks>
        ''' stores in session cookie
        ''' </remarks>
        Public Property TaskComment As String
            Get
                Return getStateString(NonLocalizedResources.TaskCommentKey)
            End Get
            Set(ByVal value As String)
                setStateString(NonLocalizedResources.TaskCommentKey, value)
            End Set
        End Property

        ''' <summary>
        ''' The ticket id int value setter and getter
        ''' </summary>
        ''' <remarks>
        ''' stores in session cookie
        ''' </remarks>
        Public Property TicketId As Integer
            Get
                Return getStateInteger(NonLocalizedResources.TicketIdKey)
            End Get
            Set(ByVal value As Integer)
                setStateInteger(NonLocalizedResources.TicketIdKey, value)
            End Set
        End Property

        ''' <summary>
        ''' Read application server supplied from user public storage string key value and converts to int. 
        ''' </summary>
        ''' <returns>Current task Id if serailized properly otherwise InvalidIntValue.</returns>
        Public Function GetServerTaskId() As Integer
            Dim v As String = WebServiceWrapper.GetUserString(NonLocalizedResources.TaskIdKey)
            Dim id As Integer = 0
            If String.IsNullOrEmpty(v) OrElse Not Integer.TryParse(v, id) Then
                id = InvalidIntValue
            End If
            Return id
        End Function

        ''' <summary>
        ''' Read session stateful int
        ''' </summary>
        ''' <param name="key">The cookie sub key.</param>
        ''' <returns>Returns int value or InvalidIntValue if the value is not int.</returns>
        ''' <remarks>
        ''' First the variable is searched in private cookie state storage.
        ''' If value is not valid positive int or is not found then the server user storage is checked
        ''' and the value is updated in private storage.
        ''' </remarks>
        Private Function getStateInteger(ByVal key As String) As Integer
            ' reading user state from cookie state space
            Dim v As String = getCookieString(NonLocalizedResources.StateCookieName, key)
            Dim id As Integer
            If Not String.IsNullOrEmpty(v) AndAlso Integer.TryParse(v, id) AndAlso id > 0 Then
                Return id
            End If
            ' If the last user action was restart of web station state is invalid
            v = WebServiceWrapper.GetUserString(key)
            If String.IsNullOrEmpty(v) OrElse Not Integer.TryParse(v, id) Then
                id = InvalidIntValue
            End If
            setCookieString(NonLocalizedResources.StateCookieName, key, id.ToString(), True)
            Return id
        End Function

        ''' <summary>
        ''' Writes user state with key and int
        ''' </summary>
        ''' <param name="key">The cookie sub key.</param>
        ''' <param name="value">The value to be written.</param>
        Private Sub setStateInteger(ByVal key As String, ByVal value As Integer)
            setCookieString(NonLocalizedResources.StateCookieName, key, value.ToString(), True)
            WebServiceWrapper.SetUserString(key, value.ToString())
        End Sub

        ''' <summary>
        ''' Getter of user state string in private StateCookie
        ''' </summary>
        ''' <param name="key">The cookie sub key.</param>
        ''' <returns>The state data.</returns>
        Private Function getStateString(ByVal key As String) As String
            ' Trying to find user state in cookie state space
            Dim s As String = getCookieString(NonLocalizedResources.StateCookieName, key)
            If Not String.IsNullOrEmpty(s) Then
                Return s
            End If

            ' If the last user action was restart of web station state is invalid. 
            ' Reading last state from server.
            s = WebServiceWrapper.GetUserString(key)
            setCookieString(NonLocalizedResources.StateCookieName, key, s, True)
            Return s
        End Function

        ''' <summary>
        ''' Setter of user state string in private StateCookie
        ''' </summary>
        ''' <param name="key">The cookie sub key.</param>
        ''' <param name="value">The state data.</param>
        Private Sub setStateString(ByVal key As String, ByVal value As String)
            setCookieString(NonLocalizedResources.StateCookieName, key, value, True)
            WebServiceWrapper.SetUserString(key, value)
        End Sub

        ''' <summary>
        ''' Gets cookie containing user language.
        ''' </summary>
        ''' <returns>Current user language.</returns>
        Public Property UserLanguage As String
            Get
                Dim result As String = String.Empty
                Try
                    Dim cookie As HttpCookie = findCookie(NonLocalizedResources.UserLanguageKey)
                    result = If(cookie IsNot Nothing, HttpUtility.HtmlDecode(cookie.Value), String.Empty)
                Catch
                    result = String.Empty
                End Try
                If Not String.IsNullOrEmpty(result) Then
                    Return result
                End If
                Try
                    Dim langNumber As String = TryCast(Registry.GetValue(Registry.LocalMachine.Name &
                        NonLocalizedResources.FineObjectsInFlexiRegistryPath,
                        NonLocalizedResources.FineObjectsLanguageKey,
                        String.Empty), String)
                    Select Case langNumber
                        Case "0"
                            result = "en"
                        Case "1"
                            result = "ru"
                        Case "2"
                            result = "de"
                        Case "3"
                            result = "fr"
                        Case "5"
                            result = "es"
                        Case "6"
                            result = "it"
                        Case "15"
                            result = "pl"
                        Case "16"
                            result = "cs"
                        Case "17"
                            result = "hu"
                        Case "27"
                            result = "pt-BR"
                        Case "43"
                            result = "sr"
                        Case "63"
                            result = "ko"
                        Case "64"
                            result = "zh-Hans"
                        Case Else
                            result = "en"
                    End Select
                Catch ex As Exception
                    WebServiceWrapper.AddExceptionToEventLog(ex)
                    result = "en"
                End Try
                UserProfile.UserLanguage = result
                Return result
            End Get
            Set(ByVal value As String)
                Try
                    Dim cookie As HttpCookie = findCookie(NonLocalizedResources.UserLanguageKey)
                    If cookie Is Nothing Then
                        cookie = New HttpCookie(NonLocalizedResources.UserLanguageKey)
                    End If
                    cookie.Value = HttpUtility.HtmlEncode(value)
                    cookie.Expires = DateTime.Now.AddMonths(6)
                    HttpContext.Current.Response.Cookies.Set(cookie)
                Catch
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Finds cookie by name.
        ''' </summary>
        ''' <param name="cookieName">Cookie name.</param>
        ''' <returns>Found cookie.</returns>
        Private Function findCookie(ByVal cookieName As String) As HttpCookie
            If String.IsNullOrEmpty(cookieName) Then
                Return Nothing
            End If

            Dim index As Integer = Array.IndexOf(HttpContext.Current.Response.Cookies.AllKeys, cookieName)
            ' cookie may be created in this request and not sent to client (accessible via Response.Cookies)
            ' or it may come from client request and not accessible via Response.Cookies but accessible via Request.Cookies
            Return If(index = -1, HttpContext.Current.Request.Cookies(cookieName), HttpContext.Current.Response.Cookies(index))
        End Function

        ''' <summary>
        ''' Gets cookie value and decode it.
        ''' </summary>
        ''' <param name="cookieName">Cookie name.</param>
        ''' <param name="cookieKey">Cookie key.</param>
        ''' <returns>Cookie value.</returns>
        Private Function getCookieString(ByVal cookieName As String, ByVal cookieKey As String) As String
            If String.IsNullOrEmpty(cookieName) OrElse String.IsNullOrEmpty(cookieKey) Then
                Return String.Empty
            End If

            Try
                Dim cookie As HttpCookie = findCookie(cookieName)
                Return If(cookie IsNot Nothing, DecodeString(cookie(cookieKey)), String.Empty)
            Catch e As Exception
                WebServiceWrapper.AddExceptionToEventLog(e)
                Return String.Empty
            End Try
        End Function

        ''' <summary>
        ''' Encode and sets cookie value.
        ''' </summary>
        ''' <param name="cookieName">Cookie name.</param>
        ''' <param name="cookieKey">Cookie key.</param>
        ''' <param name="cookieValue">Cookie value.</param>
        ''' <param name="isPersistent">Determines whether the cookie is persistent.</param>
        Private Sub setCookieString(ByVal cookieName As String, ByVal cookieKey As String, ByVal cookieValue As String, ByVal isPersistent As Boolean)
            If String.IsNullOrEmpty(cookieName) OrElse String.IsNullOrEmpty(cookieKey) Then
                Return
            End If

            Try
                Dim cookie As HttpCookie = findCookie(cookieName)
                If cookie Is Nothing Then
                    cookie = New HttpCookie(cookieName)
                End If

                cookie(cookieKey) = EncodeString(cookieValue)
                If isPersistent Then
                    cookie.Expires = DateTime.Now.AddMonths(1)
                End If

                HttpContext.Current.Response.Cookies.Set(cookie)
            Catch e As Exception
                WebServiceWrapper.AddExceptionToEventLog(e)
            End Try
        End Sub
    End Module
End Namespace
