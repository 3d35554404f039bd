''' <summary>Log-on and the personal page: refusals, the stations each user may use, and the station's redirect.</summary>
Public Class PersonalPageTests
    ''' <summary>
    ''' Covers a wrong password for an existing user and entirely empty fields; in both cases the
    ''' browser stays on the log-on page.
    ''' </summary>
    <Theory>
    <InlineData("scanner", "wrong", "The login or password is incorrect.")>
    <InlineData("", "", "Enter your login.")>
    Public Sub LogOnIsRefused(ByVal login As String, ByVal pass As String, ByVal message As String)
        Dim b = LogOn(login, pass)
        Assert.Equal("Login.aspx", b.Page)
        Assert.Contains(message, b.Text)
    End Sub

    <Theory>
    <InlineData("PersonalPage.aspx")>
    <InlineData("EditProfilePage.aspx")>
    <InlineData("CreateRequest.aspx")>
    <InlineData("ProcessedRequests.aspx")>
    Public Sub AccountPagesNeedLogOn(ByVal page As String)
        ' A fresh browser has no cookies. Page includes the query, so each page must redirect to a
        ' bare Login.aspx.
        Assert.Equal("Login.aspx", New Browser().Get(page).Page)
    End Sub

    ''' <summary>
    ''' links lists, in the order of the array below, the station links that must appear. stations
    ''' is the text that must come right before "Request permissions".
    ''' </summary>
    <Theory>
    <InlineData("scanner", "scanner", "Capture Station|Scanning Station (web)", "Scanning Station")>
    <InlineData("verifier", "verifier", "Data Verification Station (web)|Verification Station (web)", "Data Verification Station Verification Station")>
    <InlineData("Administrator", "admin", "Capture Station|Data Verification Station (web)|Verification Station (web)|Scanning Station (web)|Monitoring Console",
                "Scanning Station Data Verification Station Verification Station Processing Server Project Setup Station")>
    Public Sub PersonalPageOffersThePermittedStations(ByVal login As String, ByVal pass As String, ByVal links As String, ByVal stations As String)
        Dim b = LogOn(login, pass)
        Assert.Equal("PersonalPage.aspx", b.Page)
        Dim all = {"Capture Station", "Data Verification Station (web)", "Verification Station (web)", "Scanning Station (web)", "Monitoring Console"}
        ' Filtering the fixed list, rather than taking b.Links, keeps the expected order and
        ' ignores other links such as "Log off". For verifier, only the two web verification links
        ' remain.
        Assert.Equal(links.Split("|"c), all.Where(Function(station) b.Links.Contains(station)).ToArray())
        Assert.Contains(stations & " Request permissions", b.Text)              ' the stations without a web page, named
    End Sub

    <Theory>
    <InlineData("verifier", "verifier", "Data Verification Station (web)", "/DataVerification/GetTask.aspx", "Project: Invoices Operator: Verification Operator")>
    <InlineData("Administrator", "admin", "Monitoring Console", "/Monitoring/Summary.aspx", "Monitoring Reports Services Permissions")>
    Public Sub StationLinkSignsInAtTheStation(ByVal login As String, ByVal pass As String, ByVal station As String, ByVal path As String, ByVal shown As String)
        Dim b = LogOn(login, pass).ClickLink(station)          ' the station takes the log-on the account site left in its cookies
        ' AbsolutePath is compared instead of Page because the station lies outside /Login/, e.g.
        ' /DataVerification/GetTask.aspx.
        Assert.Equal(path, b.Url.AbsolutePath)
        Assert.Contains(shown, b.Text)
    End Sub

    <Fact>
    Public Sub StationRedirectSignsInAndSaysWhy()
        Dim b = LogOn("verifier", "verifier")
        b.Get("Login.aspx?redirect=capture")                ' a station sends the user back with his credentials
        ' The redirect query survives the move to the personal page, which then tells this user
        ' why capture is refused.
        Assert.Equal("PersonalPage.aspx?redirect=capture", b.Page)
        Assert.Contains("You have no permission to work at the Capture Station.", b.Text)
        b.ClickLink("Log off")
        ' Log off must return the browser to the log-on page.
        Assert.Equal("Login.aspx", b.Page)
        ' A later request for the personal page is refused as well, which shows the log-on was
        ' really dropped.
        Assert.Equal("Login.aspx", b.Get("PersonalPage.aspx").Page)
    End Sub
End Class
