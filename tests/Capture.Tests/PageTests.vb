''' <summary>The station's plain pages: errors, unknown pages, Silverlight install and restart, ticket renewal.</summary>
Public Class PageTests
    ''' <summary>
    ''' A fresh Browser has no log-on cookie, so the not-found page must answer without a session
    ''' and still echo the requested path under the site's root.
    ''' </summary>
    <Fact>
    Public Sub UnknownPageShowsNotFoundPageWithItsPath()
        Dim b As New Browser()
        b.Get("NoSuchPage.aspx")
        Assert.Contains("The page /Capture/NoSuchPage.aspx was not found.", b.Text)
    End Sub

    ''' <summary>
    ''' The exception's type name must appear in the page text, so the error page shows the
    ''' exception itself and not only the generic message.
    ''' </summary>
    <Fact>
    Public Sub ServerErrorShowsErrorPageWithTheException()
        Dim b = Station.OpenProject("Default")
        b.Get("VerifyData.aspx?batchId=none")                       ' not a number: the page fails
        Assert.Contains("An error occurred on the server.", b.Text)
        Assert.Contains("FormatException", b.Text)
    End Sub

    <Fact>
    Public Sub ErrorBeforeAnySessionShowsErrorPage()
        Dim b As New Browser()
        b.Get("Web.config")                                          ' a forbidden file: refused before the session is read
        Assert.Contains("An error occurred on the server.", b.Text)
        ' The ordinary error page must answer even though no session exists yet, without falling
        ' back to the "Critical error" text.
        Assert.DoesNotContain("Critical error", b.Text)
    End Sub

    <Theory>
    <InlineData("RestartBrowser.aspx", "Restart the browser.")>
    <InlineData("UpgradeSilverlight.aspx", "Microsoft Silverlight is required.")>
    Public Sub SilverlightPagesShowTheirMessage(ByVal page As String, ByVal message As String)
        Dim b As New Browser()
        b.Get(page)
        ' Comparing the final page with the requested one checks that neither page redirects an
        ' anonymous browser elsewhere, for example to log-on.
        Assert.Equal(page, b.Page)
        Assert.Contains(message, b.Text)
    End Sub

    <Fact>
    Public Sub AuthTicketRenewalAnswers()
        Dim b = Station.LogOn()
        ' The handler shares the logged-on browser's cookie container, so the request carries its
        ' authentication cookie; only the OK status is checked.
        Using client As New Net.Http.HttpClient(New Net.Http.HttpClientHandler() With {.CookieContainer = b.Cookies})
            Dim response = client.GetAsync(Browser.SiteUrl & "UpdateAuthTicket.ashx").Result
            Assert.Equal(Net.HttpStatusCode.OK, response.StatusCode)
        End Using
    End Sub
End Class
