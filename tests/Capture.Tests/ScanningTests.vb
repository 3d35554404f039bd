''' <summary>Scanning with and without the scanning plug-in, and the pages that host the verification applications.</summary>
Public Class ScanningTests
    ''' <summary>
    ''' Bytes posted as the content of every uploaded image; the tests only count uploads and read
    ''' their names, never the image data.
    ''' </summary>
    Private Shared ReadOnly PageImage As Byte() = Convert.FromBase64String(
        "iVBORw0KGgoAAAANSUhEUgAAAAgAAAAIAQMAAAD+wSzIAAAABlBMVEX///+/v7+jQ3Y5AAAADklEQVQI12P4AxJMDCAAAC4yAxH2KbMSAAAAAElFTkSuQmCC")

    ''' <summary>Opens the batch page without the plug-in, with no batch in creation yet.</summary>
    Private Shared Function BatchPage() As Browser
        Dim b = Station.OpenProject("WithoutScanning")
        Dim server = Station.Server()
        ' the operator's list of batches in creation (a server setting the page keeps): none
        server.SetSettingValue(server.AddUserIfNotExist(), 1, 0, "WebFOCreatingBatchDescs", "")
        ' The setting is cleared before this request so the page starts with no batch in creation
        ' and offers the batch type list, not a batch left by an earlier test.
        b.Get("Scanning.aspx")
        ' Asserting the final page confirms that the WithoutScanning mode sends Scanning.aspx to
        ' the page that works without the plug-in.
        Assert.Equal("ScanningWithoutPlugin.aspx", b.Page)
        Return b
    End Function

    Private Shared Function CreateBatch(ByVal b As Browser) As Integer
        ' The list's value is posted first, and the same value is sent again with CreateButton so
        ' the click carries the chosen batch type.
        b.Post(New Dictionary(Of String, String) From {{"batchTypeList", "1"}}, "batchTypeList")
        b.Click("CreateButton", New Dictionary(Of String, String) From {{"batchTypeList", "1"}})
        ' Reads the digits inside the BatchIdLabel element, e.g. id="BatchIdLabel">42< gives 42;
        ' if the label is missing the group is empty and Integer.Parse throws, failing the test
        ' here.
        Return Integer.Parse(Regex.Match(b.Html, "id=""BatchIdLabel""[^>]*>(\d+)<").Groups(1).Value)
    End Function

    Private Shared Function ParameterCount(ByVal b As Browser) As Integer
        ' Parses the count from the heading, e.g. "Registration Parameters (3)" gives 3; a missing
        ' heading makes Integer.Parse throw.
        Return Integer.Parse(Regex.Match(b.Text, "Registration Parameters \((\d+)\)").Groups(1).Value)
    End Function

    <Fact>
    Public Sub ScanningPageHostsTheScanningApplication()
        Dim b = Station.OpenProject("Default")
        b.Get("Scanning.aspx")
        Assert.Equal("Scanning.aspx", b.Page)
        ' The body tag's attributes carry the values the hosted application reads; the project
        ' GUID is only checked to start with a brace.
        Dim body = b.Tag("body")
        Assert.Equal("True", body("scanning"))
        Assert.Equal("http://127.0.0.1", body("applicationServer"))
        Assert.Equal(Station.ProjectName, body("projectName"))
        Assert.StartsWith("{", body("scanningProjectGUID"))
        Assert.Contains("<param name=""source"" value=""Scanning.xap"" />", b.Html)
    End Sub

    <Fact>
    Public Sub BatchWithoutPluginIsCreatedFilledAndSentToProcessing()
        Dim b = BatchPage()
        Dim batchId = CreateBatch(b)
        Assert.Contains("Supplier invoices", b.Text)

        b.Upload("ImageUploadButton", "ImageUploader", "page1.png", PageImage)
        Assert.Contains("Images (1)", b.Text)
        Assert.Contains("page1.png", b.Text)

        ' Comparing against the count before the add keeps the check independent of how many
        ' parameters the batch type already has.
        Dim before = ParameterCount(b)
        ' The new parameter's name is posted under the field name that b.Name gives for the text
        ' box id.
        b.Click("NewRegParameterAddButton", New Dictionary(Of String, String) From {{b.Name("RegParameterNameTextBox"), "Order number"}})
        Assert.Equal(before + 1, ParameterCount(b))
        ' The HTML is cut into table rows non-greedily, and the first row containing "Order
        ' number" is taken; its isParameterCheckedBox is then posted as "on", so only that
        ' parameter is marked for deletion.
        Dim row = Regex.Matches(b.Html, "<tr.*?</tr>", RegexOptions.Singleline).Cast(Of Match)().First(Function(r) r.Value.Contains("Order number")).Value
        Dim box = Regex.Match(row, "name=""([^""]*isParameterCheckedBox)""").Groups(1).Value
        b.Click("RegParameterDeleteButton", New Dictionary(Of String, String) From {{box, "on"}})
        Assert.Equal(before, ParameterCount(b))
        Assert.DoesNotContain("Order number", b.Text)

        b.Click("SendButton", New Dictionary(Of String, String) From {{"BatchNameTextBox", "Web batch"}})
        Assert.Contains("Field 'Supplier' is required", b.Text)      ' a required parameter is empty: not sent

        ' Every quoted token ending in regParameterValue is treated as a field name and given
        ' "ACME Ltd"; Distinct is needed because ToDictionary throws on a repeated key, and a name
        ' can occur more than once in the HTML.
        Dim values = b.Html.Split(""""c).Where(Function(s) s.EndsWith("regParameterValue")).Distinct().ToDictionary(Function(n) n, Function(n) "ACME Ltd")
        ' Apply stores the values without sending; reading the batch back from the server proves
        ' Supplier was saved.
        b.Click("ApplyButton", values)
        Assert.Equal("ACME Ltd", Station.Server().GetDetailedBatch(batchId).Properties.First(Function(p) p.Name = "Supplier").Value)

        b.Click("SendButton", values)
        ' With every required value filled, sending leaves the batch page for the task page.
        Assert.Equal("GetTaskPage.aspx", b.Page)
        Dim sent = Station.Server().GetDetailedBatch(batchId)
        Assert.Equal("Web batch", sent.Name)
        Assert.NotEqual(100, sent.StageExternalId)                   ' left the import stage for processing
    End Sub

    <Fact>
    Public Sub BatchInCreationCanBeDeleted()
        Dim b = BatchPage()
        Dim batchId = CreateBatch(b)
        b.Click("DeleteButton")
        Assert.Contains("batchTypeList", b.Html)                     ' back to creating a new batch
        ' ThrowsAny passes only if the server can no longer return the deleted batch.
        Assert.ThrowsAny(Of Exception)(Function() Station.Server().GetDetailedBatch(batchId))
    End Sub

    <Fact>
    Public Sub ImageDeletedAfterAnotherLeftTheBatchIsTheCheckedOne()
        Dim b = BatchPage()
        Dim batchId = CreateBatch(b)
        b.Upload("ImageUploadButton", "ImageUploader", "page1.png", PageImage)
        b.Upload("ImageUploadButton", "ImageUploader", "page2.png", PageImage)
        Dim server = Station.Server()
        ' The document is removed through a separate server session, so the page still holds its
        ' own view of the batch.
        Dim session = server.OpenSessionEx(13, 11)
        ' Min picks the lowest document id among the two uploads.
        server.DeleteDocument(session, batchId, server.GetDocuments(batchId).Min(Function(d) d.Id))   ' page1.png is removed elsewhere
        server.CloseSession(session)
        ' After the reload the page lists the one remaining image; its checkbox is the only
        ' isImageCheckedBox found, and posting it must leave the batch empty, so the page deletes
        ' the image that is checked.
        b.Get("ScanningWithoutPlugin.aspx")
        Assert.Contains("Images (1)", b.Text)
        Dim box = Regex.Match(b.Html, "name=""([^""]*isImageCheckedBox)""").Groups(1).Value
        b.Click("ImageDeleteButton", New Dictionary(Of String, String) From {{box, "on"}})
        Assert.Empty(server.GetDocuments(batchId))
    End Sub

    <Theory>
    <InlineData("Verification.aspx")>
    <InlineData("VerifyData.aspx")>
    Public Sub VerificationHostWithoutTaskOfTheBatchReturnsToTaskList(ByVal page As String)
        Dim b = BatchPage()
        Dim batchId = CreateBatch(b)
        b.Click("DeleteButton")
        ' The batch was deleted first, so no task exists for this id and each host page must fall
        ' back to the task page.
        b.Get(page & "?batchId=" & batchId)
        Assert.Equal("GetTaskPage.aspx", b.Page)
    End Sub

    <Theory>
    <InlineData("Verification.aspx", "CheckRulesForDocument", "FinishRuleCheck")>
    <InlineData("VerifyData.aspx", "CheckErrorsForBatch", "FinishBatchErrorCheck")>
    Public Sub VerificationHostOpensTheTaskOfTheSentBatchAndChecksItsRules(ByVal page As String, ByVal check As String, ByVal finish As String)
        Dim b = BatchPage()
        Dim batchId = CreateBatch(b)
        b.Upload("ImageUploadButton", "ImageUploader", "page1.png", PageImage)
        ' Filling every parameter value lets the send succeed, so the batch reaches processing and
        ' gets a task the host pages can open.
        Dim values = b.Html.Split(""""c).Where(Function(s) s.EndsWith("regParameterValue")).Distinct().ToDictionary(Function(n) n, Function(n) "ACME Ltd")
        b.Click("SendButton", values)
        b.Get(page & "?batchId=" & batchId)
        Assert.Equal(page, b.Page)
        Dim body = b.Tag("body")
        Assert.Equal(batchId.ToString(), body("batchId"))
        Dim server = Station.Server()
        ' The taskId in the body must belong to the batch that was just sent.
        Assert.Equal(batchId, server.GetTaskInfo(Integer.Parse(body("taskId"))).BatchId)

        Dim session = server.OpenSessionEx(13, 11)                  ' the hosted application's session
        ' The session id is the only argument; the returned form tag carries requestId and
        ' requestStatus attributes.
        Dim form = ServerAction(b, check, session.ToString())
        Dim requestId = Integer.Parse(Regex.Match(form, "requestId=""(\d+)""").Groups(1).Value)
        Assert.True(requestId > 0)
        Assert.Contains("requestStatus=""2""", form)                  ' CheckRulesRequestStatus.Completed
        ' The finish argument is the session and the request id separated by a space; afterwards
        ' the server no longer knows the request.
        ServerAction(b, finish, session & " " & requestId)
        Assert.ThrowsAny(Of Exception)(Function() server.GetRequestStatus(requestId))   ' the request is deleted
        server.CloseSession(session)
    End Sub

    <Theory>
    <InlineData("CheckRulesForDocument")>
    <InlineData("CheckErrorsForBatch")>
    Public Sub RuleCheckWithoutCurrentTaskReportsFailure(ByVal action As String)
        Dim b = Station.OpenProject("Default")
        ' With no task opened on this browser, the check answers requestId 0.
        Dim form = ServerAction(b, action, "1")
        Assert.Contains("requestId=""0""", form)
        Assert.Contains("requestStatus=""3""", form)                  ' CheckRulesRequestStatus.Failed
        ' Finishing with "0 0" returns a form tag without any requestId attribute.
        Assert.DoesNotContain("requestId", ServerAction(b, If(action = "CheckRulesForDocument", "FinishRuleCheck", "FinishBatchErrorCheck"), "0 0"))
    End Sub

    Private Shared Function ServerAction(ByVal b As Browser, ByVal action As String, ByVal argument As String) As String
        Using client As New Net.Http.HttpClient(New Net.Http.HttpClientHandler() With {.CookieContainer = b.Cookies})
            ' The body is sent as a plain string, not as form-encoded content; only the first form
            ' opening tag is returned, or an empty string if there is none.
            Dim html = client.PostAsync(Browser.SiteUrl & "ServerAction.aspx", New Net.Http.StringContent("type=" & action & "&argument=" & argument)).Result.Content.ReadAsStringAsync().Result
            Return Regex.Match(html, "<form[^>]*>").Value
        End Using
    End Function
End Class
