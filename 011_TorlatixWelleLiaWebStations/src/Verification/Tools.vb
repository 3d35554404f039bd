Imports System.Web
Imports System.Globalization
Imports System.Threading
Imports System.Security.Cryptography
Imports System.Text
Imports Resources

Namespace Verification
Public Module Tools

    'Stages for selecting tasks
    Public Const AnyStage As Integer = 0
    ''' <summary>
    ''' Codes are matched by value, not by declaration order; ProcessedStage and UserStage have no
    ''' title, so GetStageTitle rejects them.
    ''' </summary>
    Public Const DocAssemblyStage As Integer = 300
    Public Const DataVerificationStage As Integer = 400
    Public Const VerificationStage As Integer = 500
    Public Const BatchIntegrityStage As Integer = 600
    Public Const ExportConfirmStage As Integer = 700
    Public Const ExceptionsStage As Integer = 1000
    Public Const RescanStage As Integer = 150
    Public Const RecognitionStage As Integer = 200
    Public Const ExportStage As Integer = 800
    Public Const ProcessedStage As Integer = 900
    Public Const UserStage As Integer = 2000

    'Priorities for displaying
    Public Const NoPriorityTitle As Integer = -3

    Public Sub ArgumentAssert(ByVal condition As Boolean, ByVal message As String)
        If Not condition Then
            Throw New ArgumentException(message)
        End If
    End Sub

    Public Sub ArgumentAssert(ByVal condition As Boolean)
        ArgumentAssert(condition, String.Empty)
    End Sub

    ''' <summary>
    ''' Query-string key that AddTokenToUrl writes and CheckToken reads; both must see the same
    ''' value.
    ''' </summary>
    Public UserTokenParameter As String = "hash"

    ''' <summary>
    ''' Stores the last server error in the session and transfers execution to the error page.
    ''' </summary>
    Public Sub Page_Error(ByVal sender As Object, ByVal e As EventArgs)
        ' Get the last error from the server.
        If HttpContext.Current Is Nothing OrElse HttpContext.Current.Server Is Nothing Then
            Return
        End If

        Dim objErr As Exception
        objErr = HttpContext.Current.Server.GetLastError()
        If Not (objErr Is Nothing) Then
            If HttpContext.Current.Session IsNot Nothing Then
                HttpContext.Current.Session("LastServerError") = objErr  ' Put the error in the session object
            End If
            ' Cleared before the transfer so the pending error does not also trigger the default
            ' error handling.
            HttpContext.Current.Server.ClearError()
            HttpContext.Current.Server.Transfer(NonLocalizedResources.ErrorPath)     ' Transfer execution to the Error page
        End If
    End Sub


    Public Function GetStageTitle(ByVal stage As Integer) As String
        Dim title As String

        Select Case stage
            Case AnyStage
                title = GlobalResources.AnyQueue
            Case DocAssemblyStage
                title = GlobalResources.DocAssemblyQueue
            Case DataVerificationStage
                title = GlobalResources.DataVerificationQueue
            Case VerificationStage
                title = GlobalResources.VerificationQueue
            Case BatchIntegrityStage
                title = GlobalResources.BatchIntegrityQueue
            Case ExportConfirmStage
                title = GlobalResources.ExportConfirmQueue
            Case ExceptionsStage
                title = GlobalResources.ExceptionsQueue
            Case RescanStage
                title = GlobalResources.RescanQueue
            Case RecognitionStage
                title = GlobalResources.RecognitionQueue
            Case ExportStage
                title = GlobalResources.ExportQueue
            Case Else
                ArgumentAssert(False)
                title = String.Empty
        End Select

        Return title
    End Function

    Public Function GetPriorityTitle(ByVal priority As Integer) As String

        Dim title As String

        ' Accepts NoPriorityTitle (-3, shown as empty text) and -2 to 2; anything else throws.
        Select Case priority
            Case Tools.NoPriorityTitle
                title = String.Empty
            Case -2
                title = GlobalResources.LowestPriority
            Case -1
                title = GlobalResources.LowPriority
            Case 0
                title = GlobalResources.NormalPriority
            Case 1
                title = GlobalResources.HighPriority
            Case 2
                title = GlobalResources.HighestPriority
            Case Else
                ArgumentAssert(False)
                title = String.Empty
        End Select

        Return title

    End Function

    Public Function GetRoleTitle(ByVal role As UserRole) As String
        Dim title As String = String.Empty

        Select Case role
            Case UserRole.Verificator
                title = GlobalResources.VerificatorRoleTitle
            Case UserRole.DataVerificator
                title = GlobalResources.DataVerificatorRoleTitle
            Case UserRole.SeniorVerificator
                title = GlobalResources.SeniorVerificatorRoleTitle
            Case UserRole.ScanningOperator
                title = GlobalResources.ScanningOperatorRoleTitle
            Case UserRole.FrontOfficeOperator
                title = GlobalResources.FrontOfficeOperatorRoleTitle
            Case Else
                ' Throws, so the ":" suffix is only ever added to a known role title.
                ArgumentAssert(False)
        End Select

        Return title + ":"
    End Function

    Public Sub SetUserLanguage()
        Dim language As String = UserProfile.CurrentUserLanguage
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(language)
        ' The UI culture is set before this mapping, so resources load for "zh-Hans" while
        ' formatting uses the specific "zh-CN" culture.
        If language = "zh-Hans" Then
            language = "zh-CN"
        End If
        Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture(language)
    End Sub

    ''' <summary>
    ''' Adds the token to Url
    ''' </summary>
    ''' <remarks>The token in Url is used to prevent users from opening another user's page by manually typing the Url</remarks>
    Public Function AddTokenToUrl(ByVal url As String) As String
        If Not UseHashedPageAccess() Then
            Return url
        End If
        ' The "?" is always appended, so url must not carry a query string yet; "Task.aspx"
        ' becomes "Task.aspx?hash=" plus the token.
        Dim newUrl As String = url + "?"
        newUrl = newUrl + UserTokenParameter + "=" + UserProfile.UserToken
        Return newUrl
    End Function

    ''' <summary>
    ''' Checks if user hash (token) given as parameter is equal to page token generated on user login
    ''' </summary>
    Public Function CheckToken(ByVal request As HttpRequest, ByVal fromScanning As Boolean) As Boolean
        ' POST requests pass without any token.
        If request.HttpMethod = "POST" Then Return True
        If Not UseHashedPageAccess() Then Return True

        Dim token As String = request.QueryString(UserTokenParameter)
        If fromScanning Then
            Dim prevToken As String = UserProfile.PrevUserToken
            ' From scanning, a token equal to the one remembered from the previous request is
            ' accepted once and then forgotten; otherwise it is remembered so a repeat of it
            ' passes. Non-scanning requests forget it.
            If Not String.IsNullOrEmpty(prevToken) AndAlso prevToken.Equals(token, StringComparison.OrdinalIgnoreCase) Then
                UserProfile.PrevUserToken = ""
                Return True
            Else
                UserProfile.PrevUserToken = token
            End If
        Else
            UserProfile.PrevUserToken = ""
        End If

        ' Case-insensitive; a missing parameter gives Nothing and therefore False.
        Return UserProfile.UserToken.Equals(token, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Generates a unique string of characters, used for securing pages from hacking.
    ''' </summary>
    ''' <returns>String consisting of numbers and letters</returns>
    ''' <remarks>The token combines the number of ticks with random numbers.</remarks>
    Public Function GenerateUniqueUserToken() As String
        If Not UseHashedPageAccess() Then
            Return ""
        End If

        'Based on a cryptographic random number generator
        Dim randomBytes(7) As Byte
        Using rng As RandomNumberGenerator = RandomNumberGenerator.Create()
            rng.GetBytes(randomBytes)
        End Using
        ' Each value is reduced to 0-9999 without zero padding, as is the ticks part, so the digit
        ' string has 3 to 12 characters.
        Dim r1 As Integer = CInt(BitConverter.ToUInt32(randomBytes, 0) Mod 10000UI)
        Dim r2 As Integer = CInt(BitConverter.ToUInt32(randomBytes, 4) Mod 10000UI)

        Dim token As String = r1.ToString() + (DateTime.Now.Ticks Mod 10000).ToString + r2.ToString()
        ' UTF-16 doubles the bytes: 7 digits give 14 bytes and 20 Base64 characters.
        token = encodeString(token)

        'Some characters (like '+') might be replaces if they're at the start of the string after trimming
        If token.Length > 8 Then
            ' Drops three leading characters and one trailing character, so 20 characters become
            ' 16; only a 3-digit string (8 characters) stays whole.
            token = token.Substring(3, token.Length - 4)
        End If

        Return token
    End Function

    Private Function encodeString(ByVal plainString As String) As String
        If String.IsNullOrEmpty(plainString) Then
            Return String.Empty
        End If

        Dim encodedBytes() As Byte = Encoding.Unicode.GetBytes(plainString)
        Dim encodedString As String = Convert.ToBase64String(encodedBytes)

        Return HttpUtility.HtmlEncode(encodedString)
    End Function

    ''' <summary>
    ''' If value is true, hashed URL are used. If false, common page access is used.
    ''' </summary>
    Public Function UseHashedPageAccess() As Boolean
        ' Always False, so AddTokenToUrl returns the url unchanged, CheckToken accepts every
        ' request and GenerateUniqueUserToken returns "".
        Dim res As Boolean = False
        Return res
    End Function

End Module
End Namespace
