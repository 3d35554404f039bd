''' <summary>Permission requests: sent, waiting on the personal page, and listed once processed.</summary>
Public Class RequestTests
    <Fact>
    Public Sub RequestWaitsUntilProcessed()
        Dim login = NewLogin()
        Dim b = Register(login)
        ' A newly registered user has sent no requests yet.
        Assert.Contains("You have sent no requests.", b.Get("ProcessedRequests.aspx").Text)

        b.Get("CreateRequest.aspx").Click("SendButton", "RequestTextBox", "Please let me scan invoices")
        Assert.Equal("PersonalPage.aspx", b.Page)
        Assert.Contains("Your requests waiting for processing: Please let me scan invoices (", b.Text)
        ' The processed-requests link stays hidden while the only request is still waiting.
        Assert.DoesNotContain("View processed requests", b.Links)

        ' Marks this user's requests as processed directly in the store. ChangeStore requires
        ' exactly one row, so the user must have sent exactly one request.
        ChangeStore("UPDATE PermissionRequests SET IsProcessed=1, ProcessedDate=CreationDate+1 WHERE UserId=(SELECT Id FROM Users WHERE Name=@login)", login)
        ' b still holds the earlier page, so it is reloaded to see the change.
        b.Get("PersonalPage.aspx")
        Assert.DoesNotContain("waiting for processing", b.Text)
        Assert.Contains("View processed requests", b.Links)
        Assert.Contains("Processed requests: Please let me scan invoices (", b.Get("ProcessedRequests.aspx").Text)
    End Sub

    <Fact>
    Public Sub CancelSendsNothing()
        Dim b = Register(NewLogin())
        ' Click matches either a button's name or its caption, so "Cancel" finds the button by the
        ' text it shows.
        b.Get("CreateRequest.aspx").Click("Cancel", "RequestTextBox", "Not this one")
        Assert.Equal("PersonalPage.aspx", b.Page)
        Assert.DoesNotContain("Not this one", b.Text)
    End Sub
End Class
