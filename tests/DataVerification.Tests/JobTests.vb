Imports Torlatix.WelleLia.WebStations.ApplicationServerApi

''' <summary>The jobs of the DataVerification station, one test each, as a data verifier does them.</summary>
Public Class JobTests
    ''' <summary>
    ''' The whole onload handler is compared, so this text must match the page's alert exactly.
    ''' </summary>
    Private Const ProtectionMessage As String = "Cannot start verification: no licence is available for the Data Verification station."

    ''' <summary>Tasks waiting in the data verification stages of the project, as the server counts them for the verifier.</summary>
    Private Shared Function WaitingTasks() As Integer
        Dim server = Station.Server()
        ' The session is closed in Finally, so a failing server call does not leave it open.
        Dim sessionId = server.OpenSessionEx(2, 3)
        Try
            Dim stageIds = server.GetProcessingStages(1, -1, 400, Nothing).Select(Function(s) s.Id).ToArray()
            ' Stage ids from GetProcessingStages are passed as one array, and only tasks whose
            ' Status is 1 are counted.
            Return server.GetAvailableTasksByStageId(sessionId, 1, stageIds).Tasks.Count(Function(t) t.Status = 1UI)
        Finally
            server.CloseSession(sessionId)
        End Try
    End Function

    <Fact>
    Public Sub DefaultPageSendsToLogOn()
        Dim b As New Browser()
        b.Get("Default.aspx")
        Assert.Equal("Login.aspx", b.Page)
        ' An empty page resolves to the site root itself, and the final URL after redirects must
        ' still end in Login.aspx.
        b.Get("")
        Assert.Equal("Login.aspx", b.Page)
    End Sub

    <Fact>
    Public Sub LogOnOpensTheOnlyProjectRoleAndBatchTypeAndShowsTheTaskCount()
        ' NewBatch guarantees at least one waiting task before the counts are taken.
        Station.NewBatch()
        Dim before = WaitingTasks()
        Dim b = Station.LogOn()
        Dim after = WaitingTasks()                                ' other users may work on the server meanwhile
        Assert.Equal("GetTask.aspx", b.Page)
        Assert.Contains("Project: Invoices", b.Text)
        Assert.Contains("Operator: Verification Operator", b.Text)
        Dim shown = Integer.Parse(Regex.Match(b.Text, "Tasks waiting for verification: (\d+)").Groups(1).Value)
        ' The shown count is bracketed by the two reads, e.g. before 5 and after 3 allow 3 to 5;
        ' the lower bound is at least 1 because of the new batch.
        Assert.InRange(shown, Math.Max(1, Math.Min(before, after)), Math.Max(before, after))
        Assert.Contains("value=""Start Verification""", b.Html)
    End Sub

    <Fact>
    Public Sub WithMoreThanOneRoleTheUserChoosesOnTheSelectionPage()
        Dim b = Station.LogOn("Administrator", "admin")        ' the administrator holds every verification role
        If b.Page = "GetTask.aspx" Then b.Raise("selectProjectButton") ' a role he chose before opens the task page at once
        Assert.Equal("SelectProject.aspx", b.Page)
        ' Options returns the options' text in page order, so the arrays must match in order as
        ' well as content.
        Assert.Equal({Station.ProjectName}, b.Options("ProjectComboBox"))
        Assert.Equal({"Data Verifier", "Senior Verifier"}, b.Options("RoleComboBox"))
    End Sub

    <Fact>
    Public Sub TheAdministratorChoosesARoleAndBatchTypeAndSeesTheTaskCount()
        Station.NewBatch()
        Dim b = Station.LogOn("Administrator", "admin")
        If b.Page = "GetTask.aspx" Then b.Raise("selectProjectButton")
        ' Raise posts the list as the event target with the option value found by its text, as an
        ' automatic post-back would; the batch type list then offers "<Any batch type>" first.
        b.Raise("RoleComboBox", New Dictionary(Of String, String) From {{"RoleComboBox", b.OptionValue("RoleComboBox", "Data Verifier")}})
        Assert.Equal({"<Any batch type>", "Contracts", "Supplier invoices"}, b.Options("BatchTypeComboBox"))
        b.Click("SelectButton", New Dictionary(Of String, String) From {{"BatchTypeComboBox", b.OptionValue("BatchTypeComboBox", "Supplier invoices")}})
        Assert.Equal("GetTask.aspx", b.Page)
        Assert.Contains("Operator: Administrator", b.Text)
        ' Only a positive count is required, since other tasks may be waiting too.
        Assert.InRange(Integer.Parse(Regex.Match(b.Text, "Tasks waiting for verification: (\d+)").Groups(1).Value), 1, Integer.MaxValue)
    End Sub

    <Fact>
    Public Sub StartVerificationAsksForATicketAndShowsTheProtectionMessage()
        Station.NewBatch()
        Dim b = Station.LogOn()
        b.Click("getTaskButton")
        Assert.Equal("GetTask.aspx", b.Page)
        ' The page stays on GetTask.aspx, and the alert is appended to the body's onload after
        ' pageLoaded().
        Assert.Equal("pageLoaded(); window.alert('" & ProtectionMessage & " Contact your administrator.');", b.Tag("body")("onload"))
        Assert.Contains("value=""Start Verification""", b.Html)             ' no task was taken: the tasks still wait
    End Sub

    <Fact>
    Public Sub TaskPageChangesProjectAndLogsOff()
        Dim b = Station.LogOn()
        b.Raise("selectProjectButton")
        Assert.Equal("SelectProject.aspx", b.Page)
        Assert.Equal("?noRedirect=true", b.Url.Query)
        Assert.Equal({Station.ProjectName}, b.Options("ProjectComboBox"))
        Assert.Equal({"Data Verifier"}, b.Options("RoleComboBox"))
        ' No values are passed, so Post sends the marked options or, failing that, each list's
        ' first option, which here is the only project and role.
        b.Click("SelectButton")
        Assert.Equal("GetTask.aspx", b.Page)
        b.Raise("logOffButton")
        Assert.Equal("Login.aspx", b.Page)
    End Sub

    <Fact>
    Public Sub AfterLogOffThePagesOfTheStationSendToLogOn()
        Dim b = Station.LogOn()
        b.Raise("logOffButton")
        ' The same browser, with its cookies kept, is sent to log-on by each page after log-off.
        For Each page In {"GetTask.aspx", "SelectProject.aspx"}
            b.Get(page)
            Assert.Equal("Login.aspx", b.Page)
        Next
    End Sub

    <Theory>
    <InlineData("CancelTask.aspx")>
    <InlineData("CloseTask.aspx")>
    <InlineData("UpdateTicket.aspx")>
    <InlineData("TaskAction.aspx")>
    Public Sub CallBackPagesAnswerWithAnEmptyForm(ByVal page As String)
        Dim b = Station.LogOn()
        b.Get(page)
        Assert.Equal(page, b.Page)
        ' Text is empty when the page has no visible text once scripts, styles and tags are
        ' stripped.
        Assert.Equal("", b.Text)
    End Sub

    <Fact>
    Public Sub VerificationAbortedReleasesTheTaskAndLinksBackToTheTaskPage()
        Dim b = Station.LogOn()
        b.Get("VerificationAborted.aspx")
        Assert.Contains("Verification has been aborted.", b.Text)
        Assert.Contains("href=""GetTask.aspx""", b.Html)
    End Sub

    <Fact>
    Public Sub SendTaskToExceptionsWithoutAnOpenSessionSendsToLogOn()
        Dim b = Station.LogOn()
        ' The query carries a comment and a Postprocess value, yet without an open session the
        ' page must redirect to log-on.
        b.Get("SendTaskToExceptions.aspx?Comment=Unreadable%20page&Postprocess=1")
        Assert.Equal("Login.aspx", b.Page)
    End Sub

    <Theory>
    <InlineData("day", -1, 0)>
    <InlineData("week", -7, 0)>
    <InlineData("month", 0, -1)>
    Public Sub StatisticsPageShowsThePeriodStart(ByVal period As String, ByVal days As Integer, ByVal months As Integer)
        Dim b = Station.LogOn()
        b.Get("StatisticsPage.aspx")
        ' Day needs no post-back; the other periods raise the drop-down's post-back with the
        ' chosen value.
        If period <> "day" Then b.Raise("periodDropDown", New Dictionary(Of String, String) From {{"periodDropDown", period}})
        Assert.Contains("Project: Invoices", b.Text)
        ' The expected start is now moved back by the period in invariant MM/dd/yyyy form, e.g.
        ' week gives now.AddDays(-7).
        Dim start = DateTime.Now.AddDays(days).AddMonths(months).ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)
        Assert.Matches("id=""periodStartLabel""[^>]*>since " & start, b.Html)
    End Sub

    <Fact>
    Public Sub AFailingPageShowsItsErrorOnTheErrorPage()
        Dim b = Station.LogOn()
        b.Html = ""                                            ' a post-back that carries no view state of the task page
        b.Raise("languageCombo")
        Assert.Contains("An error occurred on the server.", b.Text)
        ' The error page must show both the exception message and the GetTask.Page_Load stack
        ' frame.
        Assert.Contains("Object reference not set to an instance of an object", b.Text)
        Assert.Contains("at GetTask.Page_Load", b.Text)
    End Sub
End Class
