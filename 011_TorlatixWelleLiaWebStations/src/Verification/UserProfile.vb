Imports System.Web
Imports System.Web.Security
Imports System.Security.Cryptography
Imports System.IO
Imports System.Text
Imports Microsoft.Win32
Imports System.Configuration


Namespace Verification

    Public Module UserProfile

        ''' <summary>
        ''' The string keys are used in three ways, depending on which property uses them: as
        ''' session keys, as setting names passed to WebServiceWrapper, and as cookie names. A key's
        ''' spelling can differ from its constant's name, as with CaptureBatchType and FCUserLang.
        ''' Renaming a value would orphan data already stored under the old name.
        ''' </summary>
        Public Const CurrentTaskIdKey As String = "CurrentTaskId"
        Public Const CurrentBatchNameKey As String = "CurrentBatchName"
        Public Const CurrentSessionIdKey As String = "CurrentSessionId"
        Public Const CurrentUserRoleKey As String = "CurrentUserRole"
        Public Const CurrentUserIdKey As String = "CurrentUserId"
        Public Const CurrentProjectIdKey As String = "CurrentProjectId"
        Public Const CurrentProjectGuidKey As String = "CurrentProjectGuid"
        Public Const CreateBatchParamsKey As String = "CurrentFrontOfficeCreateBatchParam"
        Public Const UserFullNameKey As String = "FCUserFullName"
        Public Const CurrentProjectNameKey As String = "FCCurrentProjectName"
        Public Const RecentProjectPropertiesKey As String = "RecentProjectProperties"
        ''' <summary>
        ''' Caps the recent-project list, whose slots are named RecentProjectPropertiesKey plus an
        ''' index from 0 to 4; AddRecentProject drops anything past this count.
        ''' </summary>
        Public Const RecentProjectCount As Integer = 5
        Public Const ExpandedDocumentIDKey As String = "ExpandedDocumentIDs"
        Public Const CuttedPageIDKey As String = "CuttedPageIDs"
        Public Const DocumentMarksKey As String = "DocumentMarks"
        Public Const CurrentPostpondedTasksKey As String = "CurrentPostpondedTasks"
        Public Const CurrentAvailableTasksKey As String = "CurrentAvailableTasks"
        Public Const CurrentQueuesTaskCountKey As String = "CurrentQueuesTaskCount"
        Public Const CurrentQueuesPersonalTaskCountKey As String = "CurrentQueuesPersonalTaskCount"
        Public Const CurrentQueuesMaxTaskPriorityKey As String = "CurrentQueuesMaxTaskPriority"
        Public Const CachedTaskDocumentItemCountKey As String = "CachedTaskDocumentItemCount"
        Public Const CachedTaskDocumentItemKey As String = "CachedTaskDocumentItem"
        ''' <summary>
        ''' The subkey under which the cookie helpers getProfileStringCookie and
        ''' setProfileStringCookie store their single value inside a multi-value cookie.
        ''' </summary>
        Public Const CookieValueKey As String = "Value"
        Public Const CurrentExploredQueueKey As String = "CurrentExploredQueue"
        Public Const LastRequestIdKey As String = "LastRequestId"
        Public Const ScanningProjectGUIDKey As String = "ScanningProjectGUID"
        Public Const ScanningBatchTypeKey As String = "CaptureBatchType"
        Public Const TaskDocumentIdsKey As String = "TaskDocumentIds"
        Public Const CurrentBatchIdKey As String = "CurrentBatchId"
        Public Const ForcedSelectProjectKey As String = "ForcedSelectProject"
        Public Const ApplicationServerDatabaseGuidKey As String = "ApplicationServerDatabaseGuidKey"
        Public Const CurrentUserLanguageKey As String = "FCUserLang"
        Public Const CurrentUserPluginKey As String = "FCUserCapturePlugins"
        Public Const ConfirmedEULAVersionKey As String = "FrontOfficeConfirmedEULAVersion"


        ''' <summary>
        ''' Produces the cookie-safe form read back by DecodeString: UTF-16 bytes, then Base64, then
        ''' HTML encoding. For "A" the bytes are 41 00, which gives "QQA=", and HtmlEncode leaves it
        ''' unchanged. Empty or Nothing input gives an empty string, never an encoded empty value.
        ''' </summary>
        Public Function EncodeString(ByVal plainString As String) As String
            If String.IsNullOrEmpty(plainString) Then Return String.Empty
            Dim bytes As Byte() = Encoding.Unicode.GetBytes(plainString)
            Dim base64 As String = Convert.ToBase64String(bytes)
            Dim urlEncoded As String = HttpUtility.HtmlEncode(base64)
            Return urlEncoded
        End Function

        ''' <summary>
        ''' Encrypts with AES and returns Base64 ciphertext. DecodeTaggedString is its only inverse
        ''' and must read the same SessionTag resource. Empty or Nothing input returns an empty
        ''' string without touching the key.
        ''' </summary>
        Public Function EncodeTaggedString(ByVal plainString As String) As String
            If String.IsNullOrEmpty(plainString) Then
                Return String.Empty
            End If

            Dim plainBytes() As Byte = Encoding.UTF8.GetBytes(plainString)

            Dim keyText As String = Resources.NonLocalizedResources.SessionTag
            ' The resource must decode to exactly 16 bytes, because the same bytes also serve as
            ' the IV, and a 128-bit block needs a 16-byte IV.
            Dim key() As Byte = Convert.FromBase64String(keyText)
            Dim result As String = String.Empty

            Using aes As New AesManaged()
                aes.BlockSize = 128
                aes.KeySize = 128
                aes.Key = key
                aes.IV = key
                Using encryptor As ICryptoTransform = aes.CreateEncryptor()
                    Using encodedStream As New MemoryStream()
                        Using encoderStream As New CryptoStream(encodedStream, encryptor, CryptoStreamMode.Write)
                            encoderStream.Write(plainBytes, 0, plainBytes.Length)
                            encoderStream.Flush()
                            ' Close writes the final padded block, so ToArray must come after it.
                            ' With the default PKCS7 padding, 5 UTF-8 bytes become one 16-byte
                            ' block, which is 24 Base64 characters. MemoryStream.ToArray still
                            ' works once the stream is closed.
                            encoderStream.Close()

                            Dim encoded As Byte() = encodedStream.ToArray()
                            result = Convert.ToBase64String(encoded)
                        End Using
                    End Using
                End Using
            End Using

            Return result
        End Function

        ''' <summary>
        ''' Reverses EncodeString: HTML-decode, then Base64, then UTF-16. Input that is not valid
        ''' Base64 throws FormatException, which getCookieValue catches and turns into an empty
        ''' string.
        ''' </summary>
        Public Function DecodeString(ByVal encodedString As String) As String
            If String.IsNullOrEmpty(encodedString) Then Return String.Empty
            Dim urlDecoded As String = HttpUtility.HtmlDecode(encodedString)
            Dim bytes As Byte() = Convert.FromBase64String(urlDecoded)
            Return Encoding.Unicode.GetString(bytes, 0, bytes.Length)
        End Function

        ''' <summary>
        ''' Reverses EncodeTaggedString with the same key and IV. Malformed Base64 throws
        ''' FormatException. A wrong key or altered ciphertext usually fails the padding check when
        ''' the stream closes, throwing CryptographicException. The cookie readers catch both and
        ''' return an empty string.
        ''' </summary>
        Public Function DecodeTaggedString(ByVal encodedString As String) As String
            If String.IsNullOrEmpty(encodedString) Then
                Return String.Empty
            End If

            Dim encoded() As Byte = Convert.FromBase64String(encodedString)

            Dim keyText As String = Resources.NonLocalizedResources.SessionTag
            Dim key() As Byte = Convert.FromBase64String(keyText)
            Dim result As String = String.Empty

            Using aes As New AesManaged()
                aes.BlockSize = 128
                aes.KeySize = 128
                aes.Key = key
                aes.IV = key
                Using decryptor As ICryptoTransform = aes.CreateDecryptor()
                    Using decodedStream As New MemoryStream()
                        Dim decoderStream As New CryptoStream(decodedStream, decryptor, CryptoStreamMode.Write)

                        decoderStream.Write(encoded, 0, encoded.Length)
                        decoderStream.Flush()
                        ' Close completes decryption and strips the padding. Only after it does
                        ' decodedStream hold the whole plaintext.
                        decoderStream.Close()

                        Dim decoded As Byte() = decodedStream.ToArray()
                        result = Encoding.UTF8.GetString(decoded, 0, decoded.Length)
                    End Using
                End Using
            End Using

            Return result
        End Function

        ''' <summary>
        ''' Stores credentials in one of two ways. If the UseAuthenticationTicket app setting reads
        ''' "True" in any letter case and a ticket is given, only the ticket cookie is written.
        ''' Otherwise login and password go, tagged-encoded, into one multi-value cookie. That
        ''' cookie sets no Expires, so it lasts for the browser session.
        ''' </summary>
        Public Sub SetUserAuth(ByVal ticket As String, ByVal login As String, ByVal password As String)
            Dim appSetting = ConfigurationManager.AppSettings("UseAuthenticationTicket")
            ' Boolean.TrueString is "True"; a missing setting is Nothing and fails the comparison,
            ' so the cookie branch is taken.
            If Boolean.TrueString.Equals(appSetting, StringComparison.OrdinalIgnoreCase) AndAlso Not String.IsNullOrEmpty(ticket) Then
                AuthTicket = ticket
            Else
                Dim newCookie As New HttpCookie(AuthCookieName)
                newCookie(TempLoginKey) = EncodeTaggedString(login)
                newCookie(TempPasswordKey) = EncodeTaggedString(password)
                ' The cookie is marked Secure only when the current request came over HTTPS.
                newCookie.Secure = HttpContext.Current.Request.IsSecureConnection
                HttpContext.Current.Response.Cookies.Set(newCookie)
            End If
        End Sub

        ''' <summary>
        ''' Empties the credential cookie instead of expiring it; setting Value on a multi-value
        ''' cookie also drops its subkeys. CurrentUserName then sees HasKeys as false and returns
        ''' empty. The ticket cookie is always blanked, even when no credential cookie exists.
        ''' </summary>
        Public Sub ClearUserAuth()
            Dim newCookie As HttpCookie = findCookie(AuthCookieName)
            If newCookie IsNot Nothing AndAlso Not String.IsNullOrEmpty(newCookie.Value) Then
                newCookie.Value = ""
                HttpContext.Current.Response.Cookies.Set(newCookie)
            End If
            AuthTicket = String.Empty
        End Sub

        ''' <summary>
        ''' Resets identity data only. Role, language, project and task state stay as they were.
        ''' </summary>
        Public Sub ClearUserData()
            ClearUserAuth()
            CurrentUserId = 0
            UserFullName = String.Empty
            StationsAvailable = String.Empty
        End Sub

        ''' <summary>
        ''' Cached in session and persisted through WebServiceWrapper; see getProfileString and
        ''' setProfileString for the read-through and write-through rules.
        ''' </summary>
        Public Property UserToken() As String
            Get
                Return getProfileString(UserTokenKey)
            End Get
            Set(ByVal value As String)
                setProfileString(UserTokenKey, value)
            End Set
        End Property

        Public Property PrevUserToken() As String
            Get
                Return getProfileString(PrevUserTokenKey)
            End Get
            Set(ByVal value As String)
                setProfileString(PrevUserTokenKey, value)
            End Set
        End Property

        Public Const UserTokenKey As String = "UserToken"
        Public Const PrevUserTokenKey As String = "PrevUserToken"

        ''' <summary>
        ''' Bypasses the session cache, so every read calls WebServiceWrapper. A missing or
        ''' non-numeric setting counts as version 0.
        ''' </summary>
        Public Property ConfirmedEULAVersion() As Integer
            Get
                Dim rightsStr = WebServiceWrapper.GetSettingValue(0, ConfirmedEULAVersionKey)
                Dim rights = 0
                If Integer.TryParse(rightsStr, rights) Then
                    Return rights
                Else
                    Return 0
                End If
            End Get
            Set(ByVal value As Integer)
                WebServiceWrapper.SetSettingValue(0, ConfirmedEULAVersionKey, value.ToString())
            End Set
        End Property

        ''' <summary>
        ''' A plain, unencoded cookie. Any failure, such as no current HttpContext, reads as an
        ''' empty string, and failures while writing are silently ignored. Assigning an empty string
        ''' keeps the cookie but empties its value.
        ''' </summary>
        Public Property AuthTicket() As String
            Get
                Try
                    Dim res = findCookie(AuthTicketCookieName)
                    Return If(res Is Nothing, String.Empty, If(res.Value, String.Empty))
                Catch
                    Return String.Empty
                End Try
            End Get
            Set(ByVal value As String)
                Try
                    Dim res = findCookie(AuthTicketCookieName)
                    If res Is Nothing Then
                        res = New HttpCookie(AuthTicketCookieName)
                    End If
                    res.Value = value
                    HttpContext.Current.Response.Cookies.Set(res)
                Catch
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Same read and write rules as AuthTicket, under its own cookie name.
        ''' </summary>
        Public Property CustomAuthTicket() As String
            Get
                Try
                    Dim res = findCookie(CustomAuthTicketCookieName)
                    Return If(res Is Nothing, String.Empty, If(res.Value, String.Empty))
                Catch
                    Return String.Empty
                End Try
            End Get
            Set(ByVal value As String)
                Try
                    Dim res = findCookie(CustomAuthTicketCookieName)
                    If res Is Nothing Then
                        res = New HttpCookie(CustomAuthTicketCookieName)
                    End If
                    res.Value = value
                    HttpContext.Current.Response.Cookies.Set(res)
                Catch
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Returns the decrypted TempLoginKey subkey of the credential cookie. A missing cookie, a
        ''' cookie without subkeys, such as one emptied by ClearUserAuth, or a decryption failure
        ''' all give an empty string.
        ''' </summary>
        Public ReadOnly Property CurrentUserName As String
            Get
                Dim login = String.Empty
                Try
                    Dim userNameCookie = findCookie(AuthCookieName)
                    If userNameCookie Is Nothing OrElse Not userNameCookie.HasKeys Then
                        Return String.Empty
                    End If

                    login = String.Empty
                    If userNameCookie IsNot Nothing Then
                        login = DecodeTaggedString(userNameCookie(TempLoginKey))
                    End If
                Catch
                    Return String.Empty
                End Try

                Return login
            End Get
        End Property

        ''' <summary>
        ''' Mirrors CurrentUserName for the TempPasswordKey subkey, with the same fallbacks to an
        ''' empty string.
        ''' </summary>
        Public ReadOnly Property CurrentUserPass As String
            Get
                Dim password = String.Empty
                Try
                    Dim userNameCookie = findCookie(AuthCookieName)
                    If userNameCookie Is Nothing OrElse Not userNameCookie.HasKeys Then
                        Return String.Empty
                    End If

                    password = String.Empty
                    If userNameCookie IsNot Nothing Then
                        password = DecodeTaggedString(userNameCookie(TempPasswordKey))
                    End If
                Catch
                    Return String.Empty
                End Try

                Return password
            End Get
        End Property

        ''' <summary>
        ''' Kept in a MachineKey-protected cookie. A missing or unreadable cookie yields 0, cast to
        ''' UserRole.
        ''' </summary>
        Public Property CurrentUserRole() As UserRole
            Get
                Return CType(getCookieInteger(CurrentUserRoleKey), UserRole)
            End Get
            Set(ByVal value As UserRole)
                setCookieInteger(CurrentUserRoleKey, CInt(value))
            End Set
        End Property

        ''' <summary>
        ''' Resolves in order: the language cookie, then a numeric code read from the registry, then
        ''' "en-US". A registry "1" maps to "ru" and an unknown code or a failed read maps to
        ''' "en-US". The getter writes its result back through the setter, so later requests are
        ''' served from the cookie.
        ''' </summary>
        Public Property CurrentUserLanguage() As String
            Get
                Dim cookLang = String.Empty
                Try
                    Dim userLangCookie = findCookie(CurrentUserLanguageKey)
                    cookLang = If(userLangCookie IsNot Nothing, HttpUtility.HtmlDecode(userLangCookie.Value), String.Empty)
                Catch
                    cookLang = String.Empty
                End Try

                If Not String.IsNullOrEmpty(cookLang) Then Return cookLang

                Try
                    Dim regLang As String = TryCast(Registry.GetValue(Registry.LocalMachine.Name + Resources.NonLocalizedResources.FineObjectsInFlexiRegistryPath, Resources.NonLocalizedResources.FineObjectsLanguageKey, String.Empty), String)
                    ' A missing registry value makes GetValue return the supplied String.Empty,
                    ' which falls to Case Else.
                    Select Case regLang
                        Case "0"
                            cookLang = "en-US"
                        Case "1"
                            cookLang = "ru"
                        Case "2"
                            cookLang = "de"
                        Case "3"
                            cookLang = "fr"
                        Case "5"
                            cookLang = "es"
                        Case "6"
                            cookLang = "it"
                        Case "15"
                            cookLang = "pl"
                        Case "16"
                            cookLang = "cs"
                        Case "17"
                            cookLang = "hu"
                        Case "27"
                            cookLang = "pt-BR"
                        Case "43"
                            cookLang = "sr"
                        Case "61"
                            cookLang = "ar"
                        Case "63"
                            cookLang = "ko"
                        Case "64"
                            cookLang = "zh-Hans"
                        Case Else
                            cookLang = "en-US"
                    End Select
                Catch
                    cookLang = "en-US"
                End Try
                ' Assigning the property from inside its own getter runs the setter, not the
                ' getter, so this writes the cookie and does not recurse.
                UserProfile.CurrentUserLanguage = cookLang
                Return cookLang
            End Get
            Set(ByVal lang As String)
                Try
                    Dim uLangCookie As HttpCookie = findCookie(CurrentUserLanguageKey)
                    If uLangCookie Is Nothing Then
                        uLangCookie = New HttpCookie(CurrentUserLanguageKey)
                    End If
                    ' HTML-encoded for storage, matching the HtmlDecode in the getter; the cookie
                    ' lives six months.
                    uLangCookie.Value = HttpUtility.HtmlEncode(lang)
                    uLangCookie.Expires = DateTime.Now.AddMonths(6)
                    HttpContext.Current.Response.Cookies.Set(uLangCookie)
                Catch
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Same cookie handling as CurrentUserLanguage, but an absent or empty cookie yields
        ''' "Default" and nothing is written back.
        ''' </summary>
        Public Property CurrentUserPlugins() As String
            Get
                Dim cookPlugins = String.Empty
                Try
                    Dim userPluginsCookie = findCookie(CurrentUserPluginKey)
                    cookPlugins = If(userPluginsCookie IsNot Nothing, HttpUtility.HtmlDecode(userPluginsCookie.Value), String.Empty)
                Catch
                    cookPlugins = String.Empty
                End Try

                If Not String.IsNullOrEmpty(cookPlugins) Then Return cookPlugins

                Return "Default"

            End Get
            Set(ByVal plugins As String)
                Try
                    Dim uPlugCookie As HttpCookie = findCookie(CurrentUserPluginKey)
                    If uPlugCookie Is Nothing Then
                        uPlugCookie = New HttpCookie(CurrentUserPluginKey)
                    End If
                    uPlugCookie.Value = HttpUtility.HtmlEncode(plugins)
                    uPlugCookie.Expires = DateTime.Now.AddMonths(6)
                    HttpContext.Current.Response.Cookies.Set(uPlugCookie)
                Catch
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Protected integer cookie; 0 when absent, which is also what ClearUserData sets.
        ''' </summary>
        Public Property CurrentUserId() As Integer
            Get
                Return getCookieInteger(CurrentUserIdKey)
            End Get
            Set(ByVal value As Integer)
                setCookieInteger(CurrentUserIdKey, value)
            End Set
        End Property

        ''' <summary>
        ''' Stored as 1 or 0 in a protected cookie; any nonzero value reads as True.
        ''' </summary>
        Public Property ForcedSelectProject() As Boolean
            Get
                Return getCookieInteger(ForcedSelectProjectKey) <> 0
            End Get
            Set(ByVal value As Boolean)
                setCookieInteger(ForcedSelectProjectKey, If(value, 1, 0))
            End Set
        End Property

        ''' <summary>
        ''' Read-through and write-through integer profile setting; see getProfileInt and
        ''' setProfileInt.
        ''' </summary>
        Public Property CurrentTaskId() As Integer
            Get
                Return getProfileInt(CurrentTaskIdKey)
            End Get
            Set(ByVal value As Integer)
                setProfileInt(CurrentTaskIdKey, value)
            End Set
        End Property

        Public Property CurrentBatchName() As String
            Get
                Return getProfileString(CurrentBatchNameKey)
            End Get
            Set(ByVal value As String)
                setProfileString(CurrentBatchNameKey, value)
            End Set
        End Property

        Public Property CurrentSessionId() As Integer
            Get
                Return getProfileInt(CurrentSessionIdKey)
            End Get
            Set(ByVal value As Integer)
                setProfileInt(CurrentSessionIdKey, value)
            End Set
        End Property

        Public Property CurrentProjectId() As Integer
            Get
                Return getProfileInt(CurrentProjectIdKey)
            End Get
            Set(ByVal value As Integer)
                setProfileInt(CurrentProjectIdKey, value)
            End Set
        End Property

        Public Property CurrentProjectGuid() As String
            Get
                Return getProfileString(CurrentProjectGuidKey)
            End Get
            Set(ByVal value As String)
                setProfileString(CurrentProjectGuidKey, value)
            End Set
        End Property

        Public Property CreateBatchParams() As String
            Get
                Return getProfileString(CreateBatchParamsKey)
            End Get
            Set(ByVal value As String)
                setProfileString(CreateBatchParamsKey, value)
            End Set
        End Property

        ''' <summary>
        ''' Session-only value stored as a string. When it is absent, -1 is returned so that "no
        ''' queue" is distinct from queue 0. Only the setter writes here, so the stored text always
        ''' parses.
        ''' </summary>
        Public Property CurrentExploredQueue() As Integer
            Get
                Dim res As String = TryCast(HttpContext.Current.Session(CurrentExploredQueueKey), String)
                If res Is Nothing Then
                    Return -1
                End If
                Return Convert.ToInt32(res)
            End Get
            Set(ByVal queueId As Integer)
                HttpContext.Current.Session(CurrentExploredQueueKey) = queueId.ToString()
            End Set
        End Property

        ''' <summary>
        ''' The ID list is stored as one encoded cookie, for example [4, 9] becomes "4;9". Reading
        ''' an absent cookie gives an empty list, never Nothing.
        ''' </summary>
        Public Property ExpandedDocumentIDs() As List(Of Integer)
            Get
                Return getStringIntArray(getCookieValue(ExpandedDocumentIDKey))
            End Get
            Set(ByVal value As List(Of Integer))
                setCookieValue(ExpandedDocumentIDKey, setStringIntArray(value))
            End Set
        End Property

        ''' <summary>
        ''' Same ";"-separated encoded cookie format as ExpandedDocumentIDs.
        ''' </summary>
        Public Property CuttedPageIDs() As List(Of Integer)
            Get
                Return getStringIntArray(getCookieValue(CuttedPageIDKey))
            End Get
            Set(ByVal value As List(Of Integer))
                setCookieValue(CuttedPageIDKey, setStringIntArray(value))
            End Set
        End Property

        ''' <summary>
        ''' Stored as a Base64 cookie through setCookieValue, which expires after one month.
        ''' </summary>
        Public Property DocumentMarks() As String
            Get
                Return getCookieValue(DocumentMarksKey)
            End Get
            Set(ByVal value As String)
                setCookieValue(DocumentMarksKey, value)
            End Set
        End Property

        ''' <summary>
        ''' Session only; assigning Nothing removes the entry so the getter returns Nothing again.
        ''' </summary>
        Public Property CurrentPostpondedTasks() As String
            Get
                Return TryCast(HttpContext.Current.Session(CurrentPostpondedTasksKey), String)
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then
                    HttpContext.Current.Session.Remove(CurrentPostpondedTasksKey)
                Else
                    HttpContext.Current.Session(CurrentPostpondedTasksKey) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same session-only semantics as CurrentPostpondedTasks.
        ''' </summary>
        Public Property CurrentAvailableTasks() As String
            Get
                Return TryCast(HttpContext.Current.Session(CurrentAvailableTasksKey), String)
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then
                    HttpContext.Current.Session.Remove(CurrentAvailableTasksKey)
                Else
                    HttpContext.Current.Session(CurrentAvailableTasksKey) = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' Unlike the other profile properties, these dictionaries live only in session and are
        ''' never sent to WebServiceWrapper.
        ''' </summary>
        Public Property CurrentQueuesTaskCount() As Dictionary(Of Integer, Integer)
            Get
                Return getProfileIntDictionary(CurrentQueuesTaskCountKey)
            End Get
            Set(ByVal value As Dictionary(Of Integer, Integer))
                setProfileIntDictionary(CurrentQueuesTaskCountKey, value)
            End Set
        End Property

        Public Property CurrentQueuesPersonalTaskCount() As Dictionary(Of Integer, Integer)
            Get
                Return getProfileIntDictionary(CurrentQueuesPersonalTaskCountKey)
            End Get
            Set(ByVal value As Dictionary(Of Integer, Integer))
                setProfileIntDictionary(CurrentQueuesPersonalTaskCountKey, value)
            End Set
        End Property

        Public Property CurrentQueuesMaxTaskPriority() As Dictionary(Of Integer, Integer)
            Get
                Return getProfileIntDictionary(CurrentQueuesMaxTaskPriorityKey)
            End Get
            Set(ByVal value As Dictionary(Of Integer, Integer))
                setProfileIntDictionary(CurrentQueuesMaxTaskPriorityKey, value)
            End Set
        End Property

        ''' <summary>
        ''' Returns -1 when nothing is cached, which distinguishes "not loaded" from a cached count
        ''' of 0.
        ''' </summary>
        Public Property CachedTaskDocumentItemCount() As Integer
            Get
                Dim szValue As String = TryCast(HttpContext.Current.Session(CachedTaskDocumentItemCountKey), String)
                If szValue Is Nothing Then
                    Return -1
                End If
                Return Convert.ToInt32(szValue)
            End Get
            Set(ByVal value As Integer)
                HttpContext.Current.Session(CachedTaskDocumentItemCountKey) = value.ToString()
            End Set
        End Property

        ''' <summary>
        ''' URL-encoded so that spaces and separators survive in a cookie value. For example "New
        ''' Name" is stored as "New+Name". Read errors give an empty string.
        ''' </summary>
        Public Property UserFullName() As String
            Get
                Dim fullName As String = String.Empty
                Try
                    Dim fullNameCookie As HttpCookie = findCookie(UserFullNameKey)
                    fullName = If(fullNameCookie IsNot Nothing, HttpUtility.UrlDecode(fullNameCookie.Value), String.Empty)
                Catch
                    fullName = String.Empty
                End Try
                Return If(fullName, String.Empty)
            End Get
            Set(ByVal value As String)
                Try
                    Dim fullNameCookie As HttpCookie = findCookie(UserFullNameKey)
                    If fullNameCookie Is Nothing Then
                        fullNameCookie = New HttpCookie(UserFullNameKey)
                    End If
                    fullNameCookie.Value = HttpUtility.UrlEncode(value)
                    HttpContext.Current.Response.Cookies.Set(fullNameCookie)
                Catch
                End Try
            End Set
        End Property

        ''' <summary>
        ''' Same URL-encoding cookie scheme as UserFullName; for example "Tax Forms" is stored as
        ''' "Tax+Forms".
        ''' </summary>
        Public Property CurrentProjectName() As String
            Get
                Dim projectName As String = String.Empty
                Try
                    Dim projectNameCookie As HttpCookie = findCookie(CurrentProjectNameKey)
                    projectName = If(projectNameCookie IsNot Nothing, HttpUtility.UrlDecode(projectNameCookie.Value), String.Empty)
                Catch
                    projectName = String.Empty
                End Try
                Return If(projectName, String.Empty)
            End Get
            Set(ByVal value As String)
                Try
                    Dim projectNameCookie As HttpCookie = findCookie(CurrentProjectNameKey)
                    If projectNameCookie Is Nothing Then
                        projectNameCookie = New HttpCookie(CurrentProjectNameKey)
                    End If
                    projectNameCookie.Value = HttpUtility.UrlEncode(value)
                    HttpContext.Current.Response.Cookies.Set(projectNameCookie)
                Catch
                End Try
            End Set
        End Property

        ''' <summary>
        ''' HTML-encoded cookie under a literal name that has no matching constant; ClearUserData
        ''' empties it.
        ''' </summary>
        Public Property StationsAvailable() As String
            Get
                Dim stationsAvailableValue As String = String.Empty
                Try
                    Dim stationsAvailableCookie As HttpCookie = findCookie("FCStationsAvailable")
                    stationsAvailableValue = If(stationsAvailableCookie IsNot Nothing, HttpUtility.HtmlDecode(stationsAvailableCookie.Value), String.Empty)
                Catch
                    stationsAvailableValue = String.Empty
                End Try
                Return If(stationsAvailableValue, String.Empty)
            End Get
            Set(ByVal value As String)
                Try
                    Dim stationsAvailableCookie As HttpCookie = findCookie("FCStationsAvailable")
                    If stationsAvailableCookie Is Nothing Then
                        stationsAvailableCookie = New HttpCookie("FCStationsAvailable")
                    End If
                    stationsAvailableCookie.Value = HttpUtility.HtmlEncode(value)
                    HttpContext.Current.Response.Cookies.Set(stationsAvailableCookie)
                Catch
                End Try
            End Set
        End Property

        Public Property LastRequestId() As Integer
            Get
                Return getProfileInt(LastRequestIdKey)
            End Get
            Set(ByVal value As Integer)
                setProfileInt(LastRequestIdKey, value)
            End Set
        End Property

        Public Property ScanningProjectGUID() As String
            Get
                Return getProfileString(ScanningProjectGUIDKey)
            End Get
            Set(ByVal value As String)
                setProfileString(ScanningProjectGUIDKey, value)
            End Set
        End Property

        Public Property ScanningBatchType() As String
            Get
                Return getProfileString(ScanningBatchTypeKey)
            End Get
            Set(ByVal value As String)
                setProfileString(ScanningBatchTypeKey, value)
            End Set
        End Property

        ''' <summary>
        ''' Stored in an encoded cookie rather than the profile, so it follows the browser, not the
        ''' server session.
        ''' </summary>
        Public Property TaskDocumentIds() As String
            Get
                Return getCookieValue(TaskDocumentIdsKey)
            End Get
            Set(ByVal value As String)
                setCookieValue(TaskDocumentIdsKey, value)
            End Set
        End Property

        Public Property CurrentBatchId() As String
            Get
                Return getCookieValue(CurrentBatchIdKey)
            End Get
            Set(ByVal value As String)
                setCookieValue(CurrentBatchIdKey, value)
            End Set
        End Property

        Public Property ApplicationServerDatabaseGuid() As String
            Get
                Return getProfileString(ApplicationServerDatabaseGuidKey)
            End Get
            Set(ByVal value As String)
                setProfileString(ApplicationServerDatabaseGuidKey, value)
            End Set
        End Property

        ''' <summary>
        ''' Each position has its own session entry; for example pos 3 reads key
        ''' "CachedTaskDocumentItem3". It returns Nothing when that slot was never set.
        ''' </summary>
        Public Function GetCachedTaskDocumentItem(ByVal pos As Integer) As String
            Return TryCast(HttpContext.Current.Session(CachedTaskDocumentItemKey + pos.ToString()), String)
        End Function

        Public Sub SetCachedTaskDocumentItem(ByVal pos As Integer, ByVal value As String)
            HttpContext.Current.Session(CachedTaskDocumentItemKey + pos.ToString()) = value
        End Sub

        ''' <summary>
        ''' Reads slots 0 to 4 in order and stops at the first empty one, so a gap hides every later
        ''' slot. Slot 0 is the most recently added project.
        ''' </summary>
        Public Function GetRecentProjects() As List(Of ProjectProperties)
            Dim ret As New List(Of ProjectProperties)()
            For i As Integer = 0 To RecentProjectCount - 1
                Dim projectProperties As ProjectProperties = Nothing
                If Not tryGetRecentProject(i, projectProperties) Then
                    Exit For
                End If
                ret.Add(projectProperties)
            Next
            Return ret
        End Function

        ''' <summary>
        ''' Slot 0 of the recent list, or Nothing when no project has been recorded yet.
        ''' </summary>
        Public Function GetCurrentProject() As ProjectProperties
            Dim projectProperties As ProjectProperties = Nothing
            tryGetRecentProject(0, projectProperties)
            Return projectProperties
        End Function

        ''' <summary>
        ''' Moves the project to the front and rewrites at most five slots. Adding F to [A,B,C,D,E]
        ''' gives [F,A,B,C,D], and E is lost. Adding C gives [C,A,B,D,E]. Remove relies on
        ''' ProjectProperties equality to find an existing entry. Slots whose text did not change
        ''' are skipped by setProfileString.
        ''' </summary>
        Public Sub AddRecentProject(ByVal project As ProjectProperties)
            Tools.ArgumentAssert(project IsNot Nothing)
            Dim recentProjects As List(Of ProjectProperties) = GetRecentProjects()
            recentProjects.Remove(project)
            recentProjects.Insert(0, project)
            For i As Integer = 0 To Math.Min(recentProjects.Count, RecentProjectCount) - 1
                setProfileString(RecentProjectPropertiesKey & i.ToString(), recentProjects(i).ToString())
            Next
        End Sub

        ''' <summary>
        ''' Looks in this request's outgoing cookies first, so a value set earlier in the same
        ''' request is read back. Only after that does it fall back to what the browser sent.
        ''' AllKeys is searched rather than indexing Response.Cookies by name, because indexing by
        ''' name adds an empty cookie when none exists.
        ''' </summary>
        Private Function findCookie(ByVal cookieName As String) As HttpCookie
            If String.IsNullOrEmpty(cookieName) Then
                Return Nothing
            End If
            Dim n As Integer = Array.IndexOf(HttpContext.Current.Response.Cookies.AllKeys, cookieName)
            If n = -1 Then
                Return HttpContext.Current.Request.Cookies(cookieName)
            Else
                Return HttpContext.Current.Response.Cookies(n)
            End If
        End Function

        ''' <summary>
        ''' Reads a cookie written by setCookieValue. A missing cookie or undecodable content yields
        ''' an empty string.
        ''' </summary>
        Private Function getCookieValue(ByVal cookieName As String) As String
            If String.IsNullOrEmpty(cookieName) Then
                Return String.Empty
            End If

            Try
                Dim cookie As HttpCookie = findCookie(cookieName)
                Return If(cookie IsNot Nothing, DecodeString(cookie.Value), String.Empty)
            Catch
                Return String.Empty
            End Try
        End Function

        ''' <summary>
        ''' Encodes with EncodeString and gives the cookie a one-month expiry. A Nothing value is
        ''' stored as an empty string, and errors are swallowed.
        ''' </summary>
        Private Sub setCookieValue(ByVal cookieName As String, ByVal cookieValue As String)
            If String.IsNullOrEmpty(cookieName) Then
                Return
            End If

            Try
                Dim cookie As HttpCookie = findCookie(cookieName)
                If cookie Is Nothing Then
                    cookie = New HttpCookie(cookieName)
                End If
                Dim encodedCookieValue As String = EncodeString(cookieValue)
                cookie.Value = encodedCookieValue
                cookie.Expires = DateTime.Now.AddMonths(1)
                HttpContext.Current.Response.Cookies.Set(cookie)
            Catch
                ' ignore
            End Try
        End Sub

        ''' <summary>
        ''' Counterpart of setProtectedCookieValue. UrlTokenDecode returns Nothing for malformed
        ''' text, and MachineKey.Unprotect throws on tampered data or a mismatched purpose. Both
        ''' cases end as an empty string.
        ''' </summary>
        Private Function getProtectedCookieValue(ByVal cookieName As String) As String
            If String.IsNullOrEmpty(cookieName) Then
                Return String.Empty
            End If

            Try
                Dim cookie As HttpCookie = findCookie(cookieName)
                If cookie Is Nothing OrElse String.IsNullOrEmpty(cookie.Value) Then
                    Return String.Empty
                End If
                Dim protectedBytes As Byte() = HttpServerUtility.UrlTokenDecode(cookie.Value)
                If protectedBytes Is Nothing Then
                    Return String.Empty
                End If
                ' The cookie name is part of the purpose, so a value protected for one cookie
                ' cannot be unprotected under another name.
                Dim bytes As Byte() = MachineKey.Unprotect(protectedBytes, "UserProfile", cookieName)
                Return If(bytes IsNot Nothing, Encoding.UTF8.GetString(bytes), String.Empty)
            Catch
                Return String.Empty
            End Try
        End Function

        ''' <summary>
        ''' Protects the UTF-8 bytes with MachineKey using the same purposes the reader expects,
        ''' then makes them URL-token safe. A Nothing value is treated as an empty string.
        ''' </summary>
        Private Sub setProtectedCookieValue(ByVal cookieName As String, ByVal cookieValue As String)
            If String.IsNullOrEmpty(cookieName) Then
                Return
            End If

            Try
                Dim cookie As HttpCookie = findCookie(cookieName)
                If cookie Is Nothing Then
                    cookie = New HttpCookie(cookieName)
                End If
                Dim protectedBytes As Byte() = MachineKey.Protect(Encoding.UTF8.GetBytes(If(cookieValue, String.Empty)), "UserProfile", cookieName)
                cookie.Value = HttpServerUtility.UrlTokenEncode(protectedBytes)
                cookie.Expires = DateTime.Now.AddMonths(1)
                HttpContext.Current.Response.Cookies.Set(cookie)
            Catch
                ' ignore
            End Try
        End Sub

        ''' <summary>
        ''' Any value that is missing, unprotectable or non-numeric becomes 0, so callers cannot
        ''' tell "absent" from a stored 0.
        ''' </summary>
        Private Function getCookieInteger(ByVal cookieName As String) As Integer
            Dim cookieValue As String = getProtectedCookieValue(cookieName)
            Dim res As Integer
            If Not String.IsNullOrEmpty(cookieValue) AndAlso Integer.TryParse(cookieValue, res) Then
                Return res
            Else
                Return 0
            End If
        End Function

        Private Sub setCookieInteger(ByVal cookieName As String, ByVal cookieValue As Integer)
            setProtectedCookieValue(cookieName, cookieValue.ToString())
        End Sub

        ''' <summary>
        ''' Session first, then WebServiceWrapper, and the result is cached in session. If the
        ''' service returns Nothing, the session entry stays Nothing and the next call asks the
        ''' service again.
        ''' </summary>
        Private Function getProfileString(ByVal key As String) As String
            Dim szValue As String = TryCast(HttpContext.Current.Session(key), String)
            If szValue Is Nothing Then
                szValue = WebServiceWrapper.GetSettingValue(0, key)
                HttpContext.Current.Session(key) = szValue
            End If
            Return szValue
        End Function

        ''' <summary>
        ''' Reads only the incoming request cookie, so a value written by setProfileStringCookie
        ''' becomes visible only on the next request.
        ''' </summary>
        Private Function getProfileStringCookie(ByVal key As String) As String
            Dim kieCurrentUser As HttpCookie = HttpContext.Current.Request.Cookies(key)
            If kieCurrentUser IsNot Nothing Then
                Return kieCurrentUser.Item(CookieValueKey)
            End If
            Return ""
        End Function

        Private Function getProfileIntCookie(ByVal key As String) As Integer
            Dim kieCurrentUser As HttpCookie = HttpContext.Current.Request.Cookies(key)
            If kieCurrentUser IsNot Nothing Then
                ' A missing subkey gives Nothing, which Convert.ToInt32 turns into 0; non-numeric
                ' text throws FormatException.
                Return Convert.ToInt32(kieCurrentUser.Item(CookieValueKey))
            End If
            Return 0
        End Function

        ''' <summary>
        ''' Slot keys are RecentProjectPropertiesKey plus the index, for example
        ''' "RecentProjectProperties2". An empty or missing slot returns False with info set to
        ''' Nothing.
        ''' </summary>
        Private Function tryGetRecentProject(ByVal index As Integer, ByRef info As ProjectProperties) As Boolean
            Dim str As String = getProfileString(RecentProjectPropertiesKey & index.ToString())
            If String.IsNullOrEmpty(str) Then
                info = Nothing
                Return False
            End If
            info = ProjectProperties.FromString(str)
            Return True
        End Function

        ''' <summary>
        ''' Write-through: when session already holds an equal string, both the session write and
        ''' the service call are skipped. Otherwise both are updated.
        ''' </summary>
        Private Sub setProfileString(ByVal key As String, ByVal value As String)
            Dim currVal As String = TryCast(HttpContext.Current.Session(key), String)
            If currVal IsNot Nothing AndAlso currVal = value Then
                Return
            End If
            HttpContext.Current.Session(key) = value
            WebServiceWrapper.SetSettingValue(0, key, value)
        End Sub

        ''' <summary>
        ''' Response.Cookies.Add appends a cookie instead of replacing one, unlike the Set used
        ''' elsewhere in this module.
        ''' </summary>
        Private Sub setProfileStringCookie(ByVal key As String, ByVal value As String)
            Dim kieCurrentUser As New HttpCookie(key)

            kieCurrentUser.Item(CookieValueKey) = value
            kieCurrentUser.Expires = DateTime.Now.AddMonths(1)
            HttpContext.Current.Response.Cookies.Add(kieCurrentUser)
        End Sub

        Private Sub setProfileIntCookie(ByVal key As String, ByVal value As Integer)
            Dim kieCurrentUser As New HttpCookie(key)

            kieCurrentUser.Item(CookieValueKey) = value.ToString()
            kieCurrentUser.Expires = DateTime.Now.AddMonths(1)
            HttpContext.Current.Response.Cookies.Add(kieCurrentUser)
        End Sub

        ''' <summary>
        ''' Tolerates a missing session by skipping the cache. Only a value that parses is cached. A
        ''' missing or non-numeric setting returns 0 and is fetched from the service again on the
        ''' next call.
        ''' </summary>
        Private Function getProfileInt(ByVal key As String) As Integer
            Dim res As Object = If(HttpContext.Current.Session IsNot Nothing, HttpContext.Current.Session(key), Nothing)
            If TypeOf res Is Integer Then
                Return CInt(res)
            End If
            Dim intVal As Integer = 0
            If Integer.TryParse(WebServiceWrapper.GetSettingValue(0, key), intVal) Then
                If HttpContext.Current.Session IsNot Nothing Then
                    HttpContext.Current.Session(key) = intVal
                End If
                Return intVal
            End If
            Return 0
        End Function

        ''' <summary>
        ''' Skips the service call when session already holds the same Integer. A value cached as a
        ''' string does not match and is rewritten.
        ''' </summary>
        Private Sub setProfileInt(ByVal key As String, ByVal value As Integer)
            Dim currVal As Object = HttpContext.Current.Session(key)
            If TypeOf currVal Is Integer AndAlso CInt(currVal) = value Then
                Return
            End If
            HttpContext.Current.Session(key) = value
            WebServiceWrapper.SetSettingValue(0, key, value.ToString())
        End Sub

        ''' <summary>
        ''' Splits on ";" and silently drops entries that do not parse. For example "4;x;12" gives
        ''' [4, 12], and empty or Nothing input gives an empty list.
        ''' </summary>
        Private Function getStringIntArray(ByVal str As String) As List(Of Integer)
            Dim res As List(Of Integer) = New List(Of Integer)()
            If Not String.IsNullOrEmpty(str) Then
                For Each docIdStr As String In str.Split(";"c)
                    Dim docId = -1
                    If Integer.TryParse(docIdStr, docId) Then
                        res.Add(docId)
                    End If
                Next
            End If

            Return res
        End Function

        ''' <summary>
        ''' Joins the IDs with ";" and trims the trailing separator, so [4, 9, 12] becomes "4;9;12".
        ''' An empty list gives "" and a Nothing list gives Nothing.
        ''' </summary>
        Private Function setStringIntArray(ByVal value As List(Of Integer)) As String
            If value Is Nothing Then
                Return Nothing
            End If
            Dim szValue As String = ""
            If value.Count > 0 Then
                For Each i As Integer In value
                    szValue += i.ToString() + ";"
                Next
                szValue = szValue.Remove(szValue.Length - 1, 1)
            End If
            Return szValue
        End Function

        ''' <summary>
        ''' Parses "key:value" pairs separated by ";". For example "3:10;7:2" gives {3→10, 7→2}.
        ''' Pairs that do not split into two integers are skipped. A key that appears twice makes
        ''' Dictionary.Add throw ArgumentException.
        ''' </summary>
        Private Function getProfileIntDictionary(ByVal key As String) As Dictionary(Of Integer, Integer)
            Dim res As Dictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)()
            Dim str As String = TryCast(HttpContext.Current.Session(key), String)
            If Not String.IsNullOrEmpty(str) Then
                For Each pairStr As String In str.Split(";"c)
                    Dim keyValueStr As String() = pairStr.Split(":"c)
                    Dim pairKey As Integer = -1
                    Dim pairValue As Integer = -1
                    If keyValueStr.Length = 2 AndAlso Integer.TryParse(keyValueStr(0), pairKey) AndAlso Integer.TryParse(keyValueStr(1), pairValue) Then
                        res.Add(pairKey, pairValue)
                    End If
                Next
            End If
            Return res
        End Function

        ''' <summary>
        ''' Inverse of getProfileIntDictionary, writing in the dictionary's enumeration order. An
        ''' empty dictionary is stored as "". The argument must not be Nothing, because Count is
        ''' read right away.
        ''' </summary>
        Private Sub setProfileIntDictionary(ByVal key As String, ByVal value As Dictionary(Of Integer, Integer))
            Dim res As String = ""
            If value.Count > 0 Then
                For Each i As Integer In value.Keys
                    res += i.ToString() + ":" + value(i).ToString() + ";"
                Next
                res = res.Remove(res.Length - 1, 1)
            End If
            HttpContext.Current.Session(key) = res
        End Sub

        Public CustomAuthTicketCookieName As String = "WelleLiaCustomAuthTicket"
        Public AuthTicketCookieName As String = "WelleLiaTmpPrn"
        ''' <summary>
        ''' The credential cookie written by SetUserAuth. Its login and password subkeys are named
        ''' by TempLoginKey and TempPasswordKey below.
        ''' </summary>
        Public AuthCookieName As String = "WelleLiaTmpSts"
        Public TempLoginKey As String = "Key"
        Public TempPasswordKey As String = "Val"
    End Module

End Namespace
