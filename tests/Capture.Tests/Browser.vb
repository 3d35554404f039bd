Imports System.Net
Imports System.Net.Http

''' <summary>
''' A user's browser for the WebForms pages of the Capture site: keeps cookies, follows redirects and posts
''' pages back with their hidden fields (view state), as a browser's form submit does.
''' </summary>
Public Class Browser
    Public Const SiteUrl As String = "http://127.0.0.1/Capture/"

    Private ReadOnly _client As HttpClient
    Public ReadOnly Cookies As New CookieContainer()
    Public Property Url As Uri
    Public Property Html As String = ""

    Public Sub New(Optional ByVal userAgent As String = "Mozilla/5.0 (X11; Linux x86_64) AppleWebKit/537.36 Chrome/120.0 Safari/537.36")
        _client = New HttpClient(New HttpClientHandler() With {.CookieContainer = Cookies, .AllowAutoRedirect = True}) With {.Timeout = TimeSpan.FromMinutes(3)}
        If userAgent IsNot Nothing Then _client.DefaultRequestHeaders.TryAddWithoutValidation("User-Agent", userAgent)
    End Sub

    Public ReadOnly Property Page As String
        Get
            Return Url.Segments.Last()
        End Get
    End Property

    Public Function [Get](ByVal page As String) As String
        Return Keep(_client.GetAsync(New Uri(New Uri(SiteUrl), page)).Result)
    End Function

    ''' <summary>Posts the current page back: its hidden and text fields, the given values, and the event target.</summary>
    Public Function Post(ByVal values As IDictionary(Of String, String), Optional ByVal target As String = Nothing) As String
        Dim form = Fields()
        For Each pair In values
            form(pair.Key) = pair.Value
        Next
        If target IsNot Nothing Then form("__EVENTTARGET") = target
        Return Keep(_client.PostAsync(Url, New FormUrlEncodedContent(form)).Result)
    End Function

    ''' <summary>Clicks the submit button whose name ends with the given id.</summary>
    Public Function Click(ByVal buttonId As String, Optional ByVal values As IDictionary(Of String, String) = Nothing) As String
        Dim all = New Dictionary(Of String, String)(If(values, New Dictionary(Of String, String)))
        Dim button = Regex.Matches(Html, "<input[^>]*type=""submit""[^>]*>").Cast(Of Match)().Select(Function(m) m.Value).
            First(Function(tag) Regex.IsMatch(tag, "name=""([^""]*\$)?" & buttonId & """"))
        all(Attr(button, "name")) = WebUtility.HtmlDecode(Attr(button, "value"))
        Return Post(all)
    End Function

    ''' <summary>Clicks the submit button that shows the given text (a button without an id).</summary>
    Public Function ClickText(ByVal caption As String) As String
        Dim button = Regex.Matches(Html, "<input[^>]*type=""submit""[^>]*>").Cast(Of Match)().Select(Function(m) m.Value).
            First(Function(tag) WebUtility.HtmlDecode(Attr(tag, "value")) = caption)
        Return Post(New Dictionary(Of String, String) From {{Attr(button, "name"), caption}})
    End Function

    ''' <summary>Posts the page back as a multipart form with one file.</summary>
    Public Function Upload(ByVal buttonId As String, ByVal fileField As String, ByVal fileName As String, ByVal data As Byte()) As String
        Dim form = Fields()
        Dim button = Regex.Match(Html, "<input[^>]*name=""([^""]*\$)?" & buttonId & """[^>]*>").Value
        form(Attr(button, "name")) = WebUtility.HtmlDecode(Attr(button, "value"))
        Dim content As New MultipartFormDataContent()
        For Each pair In form
            content.Add(New StringContent(pair.Value), pair.Key)
        Next
        content.Add(New ByteArrayContent(data), Name(fileField), fileName)
        Return Keep(_client.PostAsync(Url, content).Result)
    End Function

    ''' <summary>The full (unique) name of the form field whose name ends with the given id.</summary>
    Public Function Name(ByVal id As String) As String
        Return Regex.Matches(Html, "name=""([^""]*)""").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).
            First(Function(n) n = id OrElse n.EndsWith("$" & id))
    End Function

    ''' <summary>Event target of the post-back link whose text is given.</summary>
    Public Function LinkTarget(ByVal text As String) As String
        Dim m = Regex.Matches(Html, "<a[^>]*__doPostBack\(&#39;([^&]*)&#39;[^>]*>([^<]*)</a>").Cast(Of Match)().First(Function(x) x.Groups(2).Value = text)
        Return m.Groups(1).Value
    End Function

    ''' <summary>Attributes of the first tag with the given name (the body carries the Silverlight parameters).</summary>
    Public Function Tag(ByVal tagName As String) As Dictionary(Of String, String)
        Dim element = Regex.Match(Html, "<" & tagName & "\b[^>]*>").Value
        Return Regex.Matches(element, "(\w+)=""([^""]*)""").Cast(Of Match)().
            ToDictionary(Function(m) m.Groups(1).Value, Function(m) WebUtility.HtmlDecode(m.Groups(2).Value), StringComparer.OrdinalIgnoreCase)
    End Function

    ''' <summary>The page's visible text.</summary>
    Public ReadOnly Property Text As String
        Get
            Dim body = Regex.Replace(Html, "<script.*?</script>|<style.*?</style>", "", RegexOptions.Singleline)
            Return Regex.Replace(WebUtility.HtmlDecode(Regex.Replace(body, "<[^>]+>", " ")), "\s+", " ").Trim()
        End Get
    End Property

    Private Function Fields() As Dictionary(Of String, String)
        Dim form As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Html, "<input[^>]*>")
            Dim type = Attr(m.Value, "type")
            If type Is Nothing OrElse type = "hidden" OrElse type = "text" OrElse type = "password" Then
                Dim n = Attr(m.Value, "name")
                If n IsNot Nothing Then form(WebUtility.HtmlDecode(n)) = WebUtility.HtmlDecode(If(Attr(m.Value, "value"), ""))
            End If
        Next
        For Each m As Match In Regex.Matches(Html, "<select[^>]*name=""([^""]*)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            Dim selected = Regex.Match(m.Groups(2).Value, "<option[^>]*selected=""selected""[^>]*value=""([^""]*)""")
            If Not selected.Success Then selected = Regex.Match(m.Groups(2).Value, "<option[^>]*value=""([^""]*)""")
            If selected.Success Then form(m.Groups(1).Value) = WebUtility.HtmlDecode(selected.Groups(1).Value)
        Next
        For Each m As Match In Regex.Matches(Html, "<textarea[^>]*name=""([^""]*)""[^>]*>(.*?)</textarea>", RegexOptions.Singleline)
            form(m.Groups(1).Value) = WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        Return form
    End Function

    Private Shared Function Attr(ByVal element As String, ByVal attribute As String) As String
        Dim m = Regex.Match(element, "\b" & attribute & "=""([^""]*)""")
        Return If(m.Success, m.Groups(1).Value, Nothing)
    End Function

    Private Function Keep(ByVal response As HttpResponseMessage) As String
        Url = response.RequestMessage.RequestUri
        Html = response.Content.ReadAsStringAsync().Result
        Return Html
    End Function
End Class
