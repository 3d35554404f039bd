Imports System.Net
Imports System.Net.Http

''' <summary>
''' A user's browser for the WebForms pages of the account site: keeps cookies, follows redirects and posts
''' pages back with their hidden fields (view state), as a browser's form submit does.
''' </summary>
Public Class Browser
    Public Const SiteUrl As String = "http://127.0.0.1/Login/"

    Private ReadOnly _client As HttpClient
    Public Property Url As Uri
    Public Property Html As String = ""

    Public Sub New()
        _client = New HttpClient(New HttpClientHandler() With {.CookieContainer = New CookieContainer(), .AllowAutoRedirect = True}) With {.Timeout = TimeSpan.FromMinutes(3)}
        _client.DefaultRequestHeaders.TryAddWithoutValidation("User-Agent", "Mozilla/5.0 (X11; Linux x86_64) Chrome/120.0")
    End Sub

    ''' <summary>The page shown, with its query.</summary>
    Public ReadOnly Property Page As String
        Get
            Return Url.Segments.Last() & Url.Query
        End Get
    End Property

    Public Function [Get](ByVal page As String) As Browser
        Return Keep(_client.GetAsync(New Uri(New Uri(SiteUrl), page)).Result)
    End Function

    ''' <summary>Posts the current page back: its hidden and text fields, the given values, and the event target.</summary>
    Public Function Post(ByVal values As IDictionary(Of String, String), Optional ByVal target As String = Nothing) As Browser
        Dim form As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Html, "<input[^>]*>")
            Dim type = Attr(m.Value, "type")
            If (type Is Nothing OrElse type = "hidden" OrElse type = "text" OrElse type = "password") AndAlso Attr(m.Value, "name") IsNot Nothing Then
                form(WebUtility.HtmlDecode(Attr(m.Value, "name"))) = WebUtility.HtmlDecode(If(Attr(m.Value, "value"), ""))
            End If
        Next
        For Each pair In values
            form(pair.Key) = pair.Value
        Next
        If target IsNot Nothing Then form("__EVENTTARGET") = target
        Return Keep(_client.PostAsync(Url, New FormUrlEncodedContent(form)).Result)
    End Function

    ''' <summary>Fills the given fields and clicks the submit button with the given id (or, for one without, caption).</summary>
    Public Function Click(ByVal buttonId As String, ParamArray ByVal fieldsAndValues As String()) As Browser
        Dim values As New Dictionary(Of String, String)
        For i = 0 To fieldsAndValues.Length - 1 Step 2
            values(fieldsAndValues(i)) = fieldsAndValues(i + 1)
        Next
        Dim button = Regex.Matches(Html, "<input[^>]*type=""submit""[^>]*>").Cast(Of Match)().Select(Function(m) m.Value).
            First(Function(tag) Attr(tag, "name") = buttonId OrElse WebUtility.HtmlDecode(Attr(tag, "value")) = buttonId)
        values(Attr(button, "name")) = WebUtility.HtmlDecode(Attr(button, "value"))
        Return Post(values)
    End Function

    ''' <summary>Clicks the post-back link whose text is given.</summary>
    Public Function ClickLink(ByVal text As String) As Browser
        Return Post(New Dictionary(Of String, String), Regex.Match(Html, "__doPostBack\(&#39;([^&]*)&#39;[^>]*>" & Regex.Escape(text) & "</a>").Groups(1).Value)
    End Function

    ''' <summary>Texts of the page's links.</summary>
    Public ReadOnly Property Links As String()
        Get
            Return Regex.Matches(Html, "<a[^>]*>([^<]*)</a>").Cast(Of Match)().Select(Function(m) WebUtility.HtmlDecode(m.Groups(1).Value)).ToArray()
        End Get
    End Property

    ''' <summary>The page's visible text.</summary>
    Public ReadOnly Property Text As String
        Get
            Dim body = Regex.Replace(Html, "<script.*?</script>|<title>.*?</title>", "", RegexOptions.Singleline)
            Return Regex.Replace(WebUtility.HtmlDecode(Regex.Replace(body, "<[^>]+>", " ")), "\s+", " ").Trim()
        End Get
    End Property

    Private Shared Function Attr(ByVal element As String, ByVal attribute As String) As String
        Dim m = Regex.Match(element, "\b" & attribute & "=""([^""]*)""")
        Return If(m.Success, m.Groups(1).Value, Nothing)
    End Function

    Private Function Keep(ByVal response As HttpResponseMessage) As Browser
        Url = response.RequestMessage.RequestUri
        Html = response.Content.ReadAsStringAsync().Result
        Return Me
    End Function
End Class
