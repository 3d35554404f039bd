''' <summary>Profile: name, e-mail and password changes, their refusals, and the forced password change.</summary>
Public Class ProfileTests
    ''' <summary>
    ''' Fills all five profile fields and presses SaveButton. Click updates b in place and returns
    ''' it, so callers can keep checking b.
    ''' </summary>
    Private Shared Function Save(ByVal b As Browser, ByVal name As String, ByVal mail As String, ByVal old As String, ByVal pass As String, ByVal repeat As String) As Browser
        Return b.Click("SaveButton", "NameTextBox", name, "MailTextBox", mail, "OldPasswordTextBox", old, "PasswordTextBox", pass, "RepeatPasswordTextBox", repeat)
    End Function

    <Fact>
    Public Sub EditProfileAndChangePassword()
        Dim login = NewLogin()
        Dim b = Register(login).Get("EditProfilePage.aspx")
        ' A wrong old password must leave the browser on the edit page with nothing saved.
        Save(b, "Jane Q. Doe", "jq@example.com", "wrong1", "secret2", "secret2")
        Assert.Equal("EditProfilePage.aspx", b.Page)
        Assert.Contains("Old password The password is incorrect.", b.Text)
        ' With the right old password the save succeeds and moves on to the personal page.
        Save(b, "Jane Q. Doe", "jq@example.com", Password, "secret2", "secret2")
        Assert.Equal("PersonalPage.aspx", b.Page)
        Assert.Contains("Jane Q. Doe " & login & ", jq@example.com", b.Text)
        ' Fresh log-ons confirm the stored password changed: the old one is now refused and the
        ' new one accepted.
        Assert.Equal("Login.aspx", LogOn(login, Password).Page)
        Assert.Equal("PersonalPage.aspx", LogOn(login, "secret2").Page)
    End Sub

    ''' <summary>
    ''' Each row breaks exactly one rule. The fifth row reuses the current password as the new one
    ''' and expects it to be refused.
    ''' </summary>
    <Theory>
    <InlineData("", "jane@example.com", "", "", "", "Full name This field is required.")>
    <InlineData("Jane", "jane", "", "", "", "E-mail The e-mail address is invalid.")>
    <InlineData("Jane", "jane@example.com", "", "secret2", "secret2", "Old password This field is required.")>
    <InlineData("Jane", "jane@example.com", Account.Password, "", "", "New password This field is required.")>
    <InlineData("Jane", "jane@example.com", Account.Password, Account.Password, Account.Password, "New password The password is incorrect.")>
    <InlineData("Jane", "jane@example.com", Account.Password, "secret2", "secret3", "Repeat new password The passwords do not match.")>
    Public Sub InvalidChangeIsRefused(ByVal name As String, ByVal mail As String, ByVal old As String, ByVal pass As String, ByVal repeat As String, ByVal message As String)
        Dim login = NewLogin()
        ' Every case starts from a newly registered user with the default name and mail.
        Dim b = Save(Register(login).Get("EditProfilePage.aspx"), name, mail, old, pass, repeat)
        Assert.Equal("EditProfilePage.aspx", b.Page)
        Assert.Contains(message, b.Text)
        ' Reloading the personal page shows that the refused save changed nothing.
        Assert.Contains("Jane Doe " & login & ", jane@example.com", b.Get("PersonalPage.aspx").Text)
    End Sub

    <Fact>
    Public Sub PasswordMustBeChangedFirstWhenTheServerSaysSo()
        Dim login = NewLogin()
        Register(login)
        ' Sets the flag in the database directly; ChangeStore fails unless exactly this one user
        ' was updated.
        ChangeStore("UPDATE Users SET NeedResetPassword=1 WHERE Name=@login", login)
        Dim b = LogOn(login, Password)
        ' With the flag set, the log-on lands on the edit page instead of the personal page.
        Assert.Equal("EditProfilePage.aspx", b.Page)
        Assert.Contains("You must change your password.", b.Text)
        ' While the flag stays set, the personal page keeps redirecting to the edit page.
        Assert.Equal("EditProfilePage.aspx", b.Get("PersonalPage.aspx").Page)
        Save(b, "Jane Doe", "jane@example.com", Password, "secret2", "secret2")
        Assert.Equal("PersonalPage.aspx", b.Page)
        ' After the forced change, the new password works for a fresh log-on.
        Assert.Equal("PersonalPage.aspx", LogOn(login, "secret2").Page)
    End Sub
End Class
