''' <summary>Log-on page: the error paths, the good log-on with the EULA step, the language switch and log-off.</summary>
Public Class LogOnTests
    ''' <summary>
    ''' Opens the log-on page in a fresh browser, so no cookie of an earlier test is carried over,
    ''' and submits both text boxes through the log-on button. The returned browser shows wherever
    ''' the post and its redirects ended.
    ''' </summary>
    Private Shared Function TryLogOn(ByVal login As String, ByVal password As String) As Browser
        Dim b As New Browser()
        b.Get("Login.aspx")
        b.Click("LogOnButton", New Dictionary(Of String, String) From {{"LoginTextBox", login}, {"PasswordTextBox", password}})
        Return b
    End Function

    ''' <summary>
    ''' Each case must leave the browser on Login.aspx with the message in the page text. A login of
    ''' Nothing is replaced below by a freshly created user.
    ''' </summary>
    <Theory>
    <InlineData("", "", "Enter the login.")>
    <InlineData("scanner", "wrong", "Invalid login or password.")>
    <InlineData(Nothing, "secret", "No projects are available to you.")>
    Public Sub FailedLogOnStaysOnLoginPageWithMessage(ByVal login As String, ByVal password As String, ByVal message As String)
        If login Is Nothing Then                                                 ' a new user without any role
            ' Eight hex digits of a new GUID make the login unique per run (for example
            ' nobody3f2a9c01), so CreateUser never meets an existing name.
            login = "nobody" & Guid.NewGuid().ToString("N").Substring(0, 8)
            Using accounts As New Torlatix.WelleLia.WebStations.AuthServiceApi.WelleLiaAuthService() With {
                    .Url = "http://127.0.0.1/WelleLia10/Server/AuthService.dll?Handler=AuthService"}
                ' The service must answer with an id above zero.
                Assert.True(accounts.CreateUser(login, "Nobody", password, "nobody@localhost") > 0)
            End Using
        End If
        Dim b = TryLogOn(login, password)
        ' Page is the last URL segment, so the final address after redirects is compared by file
        ' name only.
        Assert.Equal("Login.aspx", b.Page)
        Assert.Contains(message, b.Text)
    End Sub

    <Fact>
    Public Sub LogOnWithTicketOfTheApplicationServer()
        Dim server = Station.Server()
        ' A new container makes the ticket cookie set by the next call the only one there to read.
        server.CookieContainer = New Net.CookieContainer()
        server.AddUserIfNotExist()                                               ' the server answers with a log-on ticket
        ' The cookie indexer gives Nothing when the server set no cookie of that name, and .Value
        ' then throws.
        Dim ticket = server.CookieContainer.GetCookies(New Uri(server.Url))("WelleLiaTmpPrn").Value

        Dim b As New Browser()
        ' A valid ticket in the query string must carry the browser past Login.aspx without any
        ' form post.
        b.Get("Login.aspx?customAuthTicket=" & ticket)
        Assert.NotEqual("Login.aspx", b.Page)

        b = New Browser()
        ' A random GUID is a ticket the server never issued.
        b.Get("Login.aspx?customAuthTicket=" & Guid.NewGuid().ToString("N"))
        Assert.Equal("Login.aspx", b.Page)
        Assert.Contains("Invalid login or password.", b.Text)
    End Sub

    <Fact>
    Public Sub SixtyFourBitBrowserCannotLogOn()
        ' The user agent carries the Win64 and x64 tokens. The page must show the refusal and
        ' leave the log-on button out of its HTML.
        Dim b As New Browser("Mozilla/5.0 (Windows NT 10.0; Win64; x64; Trident/7.0; rv:11.0) like Gecko")
        b.Get("Login.aspx")
        Assert.Contains("The 64-bit browser is not supported.", b.Text)
        Assert.DoesNotContain("LogOnButton", b.Html)
    End Sub

    <Theory>
    <InlineData(Nothing, "Login.aspx")>                                         ' a client that sends no user agent
    <InlineData("Mozilla/5.0 (X11; Linux x86_64) Chrome/120.0", "Login.aspx?error=NoSuchMessage")>   ' an error the page has no text for
    Public Sub LogOnPageOpensForAnyClientAndErrorKey(ByVal userAgent As String, ByVal page As String)
        ' Nothing makes Browser send no User-Agent header at all.
        Dim b As New Browser(userAgent)
        b.Get(page)
        Assert.Equal("Login.aspx", b.Page)
        Assert.Contains("LogOnButton", b.Html)
    End Sub

    <Fact>
    Public Sub BatchToCreateKeepsNamesWithAmpersandAndEqualsSign()
        ' Values are percent-escaped so that & and = inside them arrive as data; for example,
        ' R&D=1 travels as R%26D%3D1.
        Dim b = Station.LogOn("Login.aspx?createBatch=true&batchName=" & Uri.EscapeDataString("R&D=1") & "&param1Name=" & Uri.EscapeDataString("Cost & tax") & "&param1Value=" & Uri.EscapeDataString("a=b"))
        ' The body tag's createBatchParams attribute is Base64 of a query string.
        Dim query = Text.Encoding.UTF8.GetString(Convert.FromBase64String(b.Tag("body")("createBatchParams")))
        ' Splitting on & and = only works if the page escaped those characters inside each value.
        ' An unescaped = would leave p(1) holding just the first piece.
        Dim pairs = query.Split("&"c).Select(Function(p) p.Split("="c)).ToDictionary(Function(p) p(0), Function(p) Web.HttpUtility.UrlDecode(p(1)))
        Assert.Equal("R&D=1", pairs("batchName"))
        Assert.Equal("Cost & tax", pairs("param1Name"))
        Assert.Equal("a=b", pairs("param1Value"))
    End Sub

    <Fact>
    Public Sub OldBrowserIsWarned()
        Dim b As New Browser("Mozilla/5.0 (X11; Linux i686; rv:10.0) Gecko/20100101 Firefox/10.0")
        b.Get("Login.aspx")
        ' The page must both write the warning as script and still reference jQuery.
        Assert.Contains("window.alert('Your browser version is out of date.", b.Html)
        Assert.Contains("src=""Scripts/jquery.min.js""", b.Html)
    End Sub

    <Fact>
    Public Sub EulaMustBeAcceptedOnceAfterLogOn()
        Dim server = Station.Server()
        ' The result of AddUserIfNotExist is used as the user id whose EULA setting is cleared.
        server.SetSettingValue(server.AddUserIfNotExist(), 0, 0, Station.EulaSetting, "0")   ' the operator has accepted no EULA yet
        Dim b = TryLogOn(Station.Login, Station.Password)
        Assert.Equal("EULAPage.aspx", b.Page)
        b.Click("CancelButton")                                                  ' declining leaves the station
        Assert.Equal("Login.aspx", b.Page)

        ' Declining must not record acceptance, so the second log-on lands on the EULA page again.
        b = TryLogOn(Station.Login, Station.Password)
        Assert.Equal("EULAPage.aspx", b.Page)
        Assert.Contains("End User License Agreement", b.Text)
        b.ClickText("Accept the EULA")                                                        ' Accept the EULA
        Assert.NotEqual("EULAPage.aspx", b.Page)
        ' The accept click must store 1 in the same server setting.
        Assert.Equal("1", server.GetSettingValue(server.AddUserIfNotExist(), 0, 0, Station.EulaSetting))

        ' Once accepted, a later log-on skips the EULA page.
        Assert.NotEqual("EULAPage.aspx", TryLogOn(Station.Login, Station.Password).Page)
    End Sub

    <Fact>
    Public Sub LogOnLeadsToTaskPageThatHostsTheBatchListApplication()
        Dim b = Station.LogOn()
        Assert.Equal("GetTaskPage.aspx", b.Page)
        Dim body = b.Tag("body")
        Assert.Equal(Station.ProjectName, body("projectName"))
        ' The page passes its parameters to the hosted application as body attributes, which Tag
        ' reads case-insensitively.
        Assert.Equal("http://127.0.0.1", body("applicationServerUrl"))
        Assert.Equal(Station.Server().AddUserIfNotExist().ToString(), body("userId"))
        Assert.Equal("en-US", body("curLanguage"))
        Assert.Contains("<param name=""source"" value=""GetTask.xap"" />", b.Html)
    End Sub

    <Fact>
    Public Sub TaskPageRecordsTheBatchStageItIsSentBackWith()
        Dim b = Station.LogOn()
        Dim server = Station.Server()
        Dim userId = server.AddUserIfNotExist()
        ' Clearing the setting first makes the expected value depend only on the three visits
        ' below.
        server.SetSettingValue(userId, 1, 0, "FrontOfficeBatchStages", "")
        b.Get("GetTaskPage.aspx?BatchStage=57_200")
        b.Get("GetTaskPage.aspx?BatchStage=58_800")
        b.Get("GetTaskPage.aspx?BatchStage=59_500")                              ' no stage the station records
        ' The expected value pairs each recorded stage number with a code, in visit order and
        ' separated by semicolons: 57 with 2, then 58 with 3. Stage 59 leaves no entry.
        Assert.Equal("57;2;58;3", server.GetSettingValue(userId, 1, 0, "FrontOfficeBatchStages"))
    End Sub

    <Fact>
    Public Sub LanguageSwitchReloadsLogOnPageInTheChosenLanguage()
        Dim b As New Browser()
        b.Get("Login.aspx")
        ' Posts back with languageCombo as the event target, as the drop-down's automatic
        ' post-back would.
        b.Post(New Dictionary(Of String, String) From {{"languageCombo", "de"}}, "languageCombo")
        Assert.Equal("Login.aspx", b.Page)
        Assert.Matches("<option selected=""selected"" value=""de"">", b.Html)
        ' The chosen language must persist in the FCUserLang cookie of the site.
        Assert.Equal("de", b.Cookies.GetCookies(New Uri(Browser.SiteUrl)).Cast(Of Net.Cookie)().First(Function(c) c.Name = "FCUserLang").Value)
    End Sub

    <Fact>
    Public Sub LogOffEndsTheSession()
        Dim b = Station.LogOn()
        b.Get("SelectProjectPage.aspx")
        ' An empty value set still posts every hidden field, view state included, with
        ' switchUserButton as the event target.
        b.Post(New Dictionary(Of String, String), "switchUserButton")
        Assert.Equal("Login.aspx", b.Page)
        b.Get("GetTaskPage.aspx")
        Assert.Equal("Login.aspx", b.Page)                                       ' pages check the session and send the user back
    End Sub
End Class
