Imports System.Text.RegularExpressions
Imports VerificationStation.Tests
Imports Xunit

''' <summary>
''' What 003's compiled pages add to 002's code: the literal HTML they carry in place of the lost string resource,
''' and the toolkit tabs of the properties dialogs.
''' </summary>
Public Class PageTests

    <Fact>
    Public Sub HostPagesCarryTheSilverlightObjectOfTheirApplication()
        ' A GUID fragment gives each batch a unique name, so repeated runs don't collide.
        Dim batchId = Server.NewBatch("Host " & Guid.NewGuid().ToString("N").Substring(0, 8), 1)
        ' The verify page is opened for the task of the batch's first document.
        Dim taskId = Server.Api("verifier").GetDocuments2(batchId).First().TaskId
        Dim b = New Browser().LogOn("verifier", "Data Verifier")
        b.Get("Verify.aspx?taskId=" & taskId)
        ' The raw Html is checked, not Text, because Text strips tags and attributes.
        Assert.Matches("<object [^>]*type=""application/x-silverlight-2""", b.Html)
        Assert.Contains("<param name=""source"" value=""SilverlightVerification.xap""/>", b.Html)
        Assert.Contains("src=""GlobalScripts.js""", b.Html)
    End Sub

    <Fact>
    Public Sub ListAndDialogPagesIncludeTheSiteScripts()
        Dim batchId = Server.NewBatch("Scripts " & Guid.NewGuid().ToString("N").Substring(0, 8), 1)
        Dim b = New Browser().LogOn("verifier", "Verifier")
        ' Both the list page and the two dialog pages, each opened for the new batch, must
        ' reference both script files.
        For Each page In {"ChangePriority.aspx?type=batch&ids=" & batchId, "SendToStage.aspx?type=batch&ids=" & batchId, "QueueList.aspx"}
            b.Get(page)
            Assert.Contains("src=""Scripts/jquery-1.7.2.min.js""", b.Html)
            Assert.Contains("src=""GlobalScripts.js""", b.Html)
        Next
    End Sub

    <Fact>
    Public Sub PropertiesDialogShowsEveryTabWithItsCount()
        Dim batchId = Server.NewBatch("Tabs " & Guid.NewGuid().ToString("N").Substring(0, 8), 1)
        Dim b = New Browser().LogOn("verifier", "Verifier")
        b.Get("BatchPropertiesPage.aspx?batchId=" & batchId)
        ' Counts the tab headers by their class prefix, so a tab counts whether or not it is the
        ' selected one.
        Dim headers = Regex.Matches(b.Html, "<span class=""ajax__tab_tab[^""]*""").Count
        Assert.Equal(4, headers)
        ' A new batch has no registration parameters and no attachments, so both tabs show a count
        ' of zero.
        Assert.Contains("Registration parameters (0)", b.Text)
        Assert.Contains("Attachments (0)", b.Text)
    End Sub
End Class
