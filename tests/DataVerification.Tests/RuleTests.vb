''' <summary>Rules and error paths the jobs rest on.</summary>
Public Class RuleTests
    <Theory>
    <InlineData("", "", "Enter your login.")>
    <InlineData("verifier", "wrong", "Invalid login or password.")>
    Public Sub FailedLogOnStaysOnTheLogOnPageWithMessage(ByVal login As String, ByVal password As String, ByVal message As String)
        ' LogOn's If(password, login) replaces only Nothing, so the first case really posts an
        ' empty password.
        Dim b = Station.LogOn(login, password)
        Assert.Equal("Login.aspx", b.Page)
        Assert.Contains(message, b.Text)
    End Sub

    <Fact>
    Public Sub ProjectsWithoutAVerificationRoleAreNotOffered()
        ' The password defaults to the login.
        Dim b = Station.LogOn("scanner")                       ' scanning and front-office roles only
        Assert.Equal("SelectProject.aspx", b.Page)
        Assert.Empty(b.Options("ProjectComboBox"))
        Assert.Contains("No projects are available to you for data verification.", b.Text)
        ' The regex requires the disabled attribute within the same SelectButton tag.
        Assert.Matches("<input type=""submit"" name=""SelectButton""[^>]*disabled=""disabled""", b.Html)
    End Sub

    <Fact>
    Public Sub PagesOfTheStationSendAUserWhoIsNotLoggedOnToLogOn()
        For Each page In {"SelectProject.aspx", "GetTask.aspx", "Verification.aspx"}
            ' A new browser for each page means no cookie carries over from an earlier iteration.
            Dim b As New Browser()
            b.Get(page)
            Assert.Equal("Login.aspx", b.Page)
        Next
    End Sub

    <Fact>
    Public Sub VerificationHostPageWithoutAnOpenTaskSendsToTheTaskPage()
        Dim b = Station.LogOn()
        b.Get("Verification.aspx")
        Assert.Equal("GetTask.aspx", b.Page)
    End Sub

    <Fact>
    Public Sub ErrorPageWithoutAnErrorShowsUnknownError()
        Dim b As New Browser()
        ' Opened directly, the page has no error to show and must not print a stack trace.
        b.Get("ErrorPage.aspx")
        Assert.Contains("Unknown error.", b.Text)
        Assert.DoesNotContain("Stack trace:", b.Text)
    End Sub
End Class
