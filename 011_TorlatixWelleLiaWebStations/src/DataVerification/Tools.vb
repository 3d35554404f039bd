Imports System.Web
Imports System.Web.UI.WebControls
Imports Torlatix.WelleLia.WebStations.DataVerification.Resources

Namespace DataVerification
Public Module Tools
    '
    ' Session key for storing current ErrorType value
    '
    Public Const ErrorTypeKey As String = "ErrorType"

    Public Function AreNoCaseEqual(string1 As String, string2 As String) As Boolean
        Return String.Equals(string1, string2, StringComparison.OrdinalIgnoreCase)
    End Function

    '
    ' OnError event handler for the pages.
    '
    Public Sub Page_Error(sender As Object, e As EventArgs)
        '
        ' Do nothing if no active HTTP context
        '
        If HttpContext.Current Is Nothing OrElse HttpContext.Current.Server Is Nothing Then
            Exit Sub
        End If

        '
        ' Get the LastError object from the server object
        '
        Dim LastError = HttpContext.Current.Server.GetLastError
        WebServiceWrapper.AddExceptionToEventLog(LastError)

        '
        ' If an error of this type actually exists, don't just sit there - do something with it!
        '
        If Not LastError Is Nothing Then
            '
            ' Put the error to the Session so it can be displayed later
            '
            If Not HttpContext.Current.Session Is Nothing Then
                ' Stored before ClearError removes the error from the server, so the error page
                ' can still read it.
                HttpContext.Current.Session("LastServerError") = LastError
            End If

            '
            ' Clear the error from the server's memory so that it doesn't just pop up again
            '
            HttpContext.Current.Server.ClearError()

            '
            ' And finally, transfer control over to the error page
            '
            HttpContext.Current.Server.Transfer(NonLocalizedResources.ErrorPagePath)
        End If
    End Sub

    Public Property CurrentErrorType() As ErrorType
        Get
            ' A missing key reads as Nothing, which fails the type test, so an unset session gives
            ' NoError.
            If TypeOf (HttpContext.Current.Session(ErrorTypeKey)) Is ErrorType Then
                Return DirectCast(HttpContext.Current.Session(ErrorTypeKey), ErrorType)
            Else
                Return ErrorType.NoError
            End If
        End Get
        Set(value As ErrorType)
            HttpContext.Current.Session(ErrorTypeKey) = value
        End Set
    End Property

    Public Function AddTokenToUrl(url As String) As String
        If Not UseHashedPageAccess() Then
            Return url
        End If
        Dim destUrl = url
        ' Uses & when the address already has a query, so "page.aspx?id=1" becomes
        ' "page.aspx?id=1&hash=" followed by the token.
        destUrl += If(url.IndexOf("?") >= 0, "&", "?")
        destUrl += UserTokenParameter + "=" + UserProfile.UserToken
        Return destUrl
    End Function

    Public Function CheckToken(request As HttpRequest) As Boolean
        ' Posted requests are accepted without a token. Only other requests are checked against
        ' the query string.
        If request.HttpMethod = "POST" Then
            Return True
        End If
        If Not UseHashedPageAccess() Then
            Return True
        End If
        Dim sessionToken = request.QueryString(UserTokenParameter)
        Return UserProfile.UserToken.Equals(sessionToken, StringComparison.OrdinalIgnoreCase)
    End Function

    Public Function GenerateUniqueUserToken() As String
        If Not UseHashedPageAccess() Then
            Return ""
        End If
        Dim randomBytes(3) As Byte
        Dim user1 As Integer
        Dim user2 As Integer
        Using rng As New System.Security.Cryptography.RNGCryptoServiceProvider()
            rng.GetBytes(randomBytes)
            ' randomBytes(3) holds the four bytes ToInt32 needs. Clearing the sign bit keeps the
            ' remainder in 0 to 9999, so each part has one to four digits.
            user1 = (BitConverter.ToInt32(randomBytes, 0) And Integer.MaxValue) Mod 10000
            rng.GetBytes(randomBytes)
            user2 = (BitConverter.ToInt32(randomBytes, 0) And Integer.MaxValue) Mod 10000
        End Using

        Dim tokens = user1.ToString() + (Date.Now.Ticks Mod 10000).ToString() + user2.ToString()
        tokens = encodeString(tokens)
        ' Each digit becomes two UTF-16 bytes before Base64, so 12 digits give 32 characters and
        ' the slice drops the first three and the last one. Three digits give exactly 8
        ' characters, which are kept whole.
        If tokens.Length > 8 Then
            tokens = tokens.Substring(3, tokens.Length - 4)
        End If
        Return tokens
    End Function

    Private Function encodeString(plainString As String) As String
        If String.IsNullOrEmpty(plainString) Then
            Return String.Empty
        End If
        Dim plainTextBytes As Byte() = System.Text.Encoding.Unicode.GetBytes(plainString)
        Dim base64String = Convert.ToBase64String(plainTextBytes)
        Return HttpUtility.HtmlEncode(base64String)
    End Function

    ''' <summary>
    ''' Always False, so AddTokenToUrl returns the address unchanged, CheckToken always succeeds and
    ''' GenerateUniqueUserToken returns an empty string.
    ''' </summary>
    Public Function UseHashedPageAccess() As Boolean
        Dim result As Boolean = False
        Return result
    End Function

    Public UserTokenParameter As String = "hash"
End Module
End Namespace
