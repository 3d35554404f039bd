Imports System.Net
Imports System.Net.Http
Imports Torlatix.WelleLia.WebStations.ApplicationServerApi

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A data verifier's browser on the DataVerification site: keeps cookies, follows redirects and posts pages back with
''' their hidden fields (view state), as a browser's form submit does.
''' </summary>
Public Class Browser
    Public Const SiteUrl As String = "http://127.0.0.1/DataVerification/"

    Private ReadOnly _client As HttpClient
    Public Property Url As Uri
    Public Property Html As String = ""

    Public Sub New()
        _client = New HttpClient(New HttpClientHandler() With {.CookieContainer = New CookieContainer(), .AllowAutoRedirect = True}) With {.Timeout = TimeSpan.FromMinutes(3)}
    End Sub

    Public ReadOnly Property Page As String
        Get
            Return Url.Segments.Last()
        End Get
    End Property

    Public Function [Get](ByVal page As String) As String
        Return Keep(_client.GetAsync(New Uri(New Uri(SiteUrl), page)).Result)
    End Function

    ''' <summary>Posts the current page back: its hidden fields, text boxes and selections, with the given values.</summary>
    Public Function Post(ByVal values As IDictionary(Of String, String)) As String
        Dim form As New Dictionary(Of String, String)
        For Each m As Match In Regex.Matches(Html, "<input type=""(hidden|text|password)"" name=""([^""]*)""[^>]*>")
            form(m.Groups(2).Value) = WebUtility.HtmlDecode(Regex.Match(m.Value, "value=""([^""]*)""").Groups(1).Value)
        Next
        For Each m As Match In Regex.Matches(Html, "<select name=""([^""]*)""[^>]*>(.*?)</select>", RegexOptions.Singleline)
            Dim selected = Regex.Match(m.Groups(2).Value, "<option selected=""selected"" value=""([^""]*)""")
            If Not selected.Success Then selected = Regex.Match(m.Groups(2).Value, "<option value=""([^""]*)""")
            If selected.Success Then form(m.Groups(1).Value) = WebUtility.HtmlDecode(selected.Groups(1).Value)
        Next
        For Each pair In values
            form(pair.Key) = pair.Value
        Next
        Return Keep(_client.PostAsync(Url, New FormUrlEncodedContent(form)).Result)
    End Function

    ''' <summary>Clicks a submit button: posts its name with the caption it shows.</summary>
    Public Function Click(ByVal buttonId As String, Optional ByVal values As IDictionary(Of String, String) = Nothing) As String
        Dim all = New Dictionary(Of String, String)(If(values, New Dictionary(Of String, String)))
        all(buttonId) = WebUtility.HtmlDecode(Regex.Match(Html, "name=""" & buttonId & """ value=""([^""]*)""").Groups(1).Value)
        Return Post(all)
    End Function

    ''' <summary>Raises a post-back event (link button, list with automatic post-back) with the given field values.</summary>
    Public Function Raise(ByVal target As String, Optional ByVal values As IDictionary(Of String, String) = Nothing) As String
        Dim all = New Dictionary(Of String, String)(If(values, New Dictionary(Of String, String)))
        all("__EVENTTARGET") = target
        Return Post(all)
    End Function

    ''' <summary>Attributes of the first tag with the given name.</summary>
    Public Function Tag(ByVal tagName As String) As Dictionary(Of String, String)
        Return Regex.Matches(Regex.Match(Html, "<" & tagName & "\b[^>]*>").Value, "(\w+)=""([^""]*)""").Cast(Of Match)().
            ToDictionary(Function(m) m.Groups(1).Value, Function(m) WebUtility.HtmlDecode(m.Groups(2).Value), StringComparer.OrdinalIgnoreCase)
    End Function

    ''' <summary>The options of a list, as its text.</summary>
    Public Function Options(ByVal listId As String) As String()
        Dim list = Regex.Match(Html, "<select name=""" & listId & """[^>]*>(.*?)</select>", RegexOptions.Singleline).Groups(1).Value
        Return Regex.Matches(list, "<option[^>]*>([^<]*)</option>").Cast(Of Match)().Select(Function(m) WebUtility.HtmlDecode(m.Groups(1).Value)).ToArray()
    End Function

    ''' <summary>The value of the option of a list that shows the given text.</summary>
    Public Function OptionValue(ByVal listId As String, ByVal text As String) As String
        Dim list = Regex.Match(Html, "<select name=""" & listId & """[^>]*>(.*?)</select>", RegexOptions.Singleline).Groups(1).Value
        Return Regex.Matches(list, "<option[^>]*value=""([^""]*)""[^>]*>([^<]*)</option>").Cast(Of Match)().
            Where(Function(m) WebUtility.HtmlDecode(m.Groups(2).Value) = text).Select(Function(m) WebUtility.HtmlDecode(m.Groups(1).Value)).Single()
    End Function

    ''' <summary>The page's visible text.</summary>
    Public ReadOnly Property Text As String
        Get
            Dim body = Regex.Replace(Html, "<script.*?</script>|<style.*?</style>", "", RegexOptions.Singleline)
            Return Regex.Replace(WebUtility.HtmlDecode(Regex.Replace(body, "<[^>]+>", " ")), "\s+", " ").Trim()
        End Get
    End Property

    Private Function Keep(ByVal response As HttpResponseMessage) As String
        Url = response.RequestMessage.RequestUri
        Html = response.Content.ReadAsStringAsync().Result
        Return Html
    End Function
End Class

''' <summary>The seeded users of the stand-in and their log-on through the site.</summary>
Public Module Station
    Public Const Verifier As String = "verifier"
    Public Const ProjectName As String = "Invoices"

    ''' <summary>The application server (stand-in) through the 011 SOAP proxy, as the given user (password = login).</summary>
    Public Function Server(Optional ByVal login As String = Verifier) As WelleLiaWebServiceApiVersion2
        Return New WelleLiaWebServiceApiVersion2() With {
            .Url = "http://127.0.0.1/WelleLia10/Server/WebServices.dll?Handler=Version2",
            .Credentials = New NetworkCredential(login, login), .PreAuthenticate = True}
    End Function

    ''' <summary>A batch of one one-page document, created by the scanning operator and sent to processing: it waits in data verification.</summary>
    Public Sub NewBatch()
        Dim scanner = Server("scanner")
        Dim sessionId = scanner.OpenSessionEx(1, 11)
        Dim batchId = scanner.AddNewBatchExt(sessionId, 1, New Batch() With {.Name = "DV test", .BatchTypeId = 1, .Description = "test"}, 0)
        scanner.AddNewDocumentEx(sessionId, batchId, New DocumentEx(), New File() With {.Name = "page.png",
            .Bytes = Convert.FromBase64String("iVBORw0KGgoAAAANSUhEUgAAAAEAAAABCAAAAAA6fptVAAAACklEQVR4nGNgAAAAAgABSK+kcQAAAABJRU5ErkJggg==")}, False)
        scanner.ProcessBatch(sessionId, batchId)
        scanner.CloseSession(sessionId)
    End Sub

    ''' <summary>Opens the station and logs on through the log-on page.</summary>
    Public Function LogOn(Optional ByVal login As String = Verifier, Optional ByVal password As String = Nothing) As Browser
        Dim b As New Browser()
        b.Get("")
        b.Click("LogOnButton", New Dictionary(Of String, String) From {{"LoginTextBox", login}, {"PasswordTextBox", If(password, login)}})
        Return b
    End Function
End Module
