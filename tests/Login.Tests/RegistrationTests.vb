''' <summary>Registration: the good one signs the new user in; each rule of the form refuses its field.</summary>
Public Class RegistrationTests
    <Fact>
    Public Sub RegisteredUserIsSignedInOnThePersonalPage()
        Dim login = NewLogin()
        Dim b = Register(login)
        ' Page includes the query, so this also checks the regSuccess=true flag set on the
        ' redirect.
        Assert.Equal("PersonalPage.aspx?regSuccess=true", b.Page)
        Assert.Contains("Jane Doe, you have been registered. " & login & ", jane@example.com", b.Text)
        Assert.Contains("No station is available to you yet.", b.Text)
        ' A separate log-on with the default password confirms that the user was stored.
        Assert.Equal("PersonalPage.aspx", LogOn(login, Password).Page)
    End Sub

    <Theory>
    <InlineData("name", "", "Enter your full name.")>
    <InlineData("name", "Jane$", "The name may contain letters")>
    <InlineData("login", "", "Enter a login.")>
    <InlineData("login", "1ab", "The login must be at least 3 characters long")>
    <InlineData("login", "scanner", "This login is already taken.")>
    <InlineData("mail", "", "Enter your e-mail address.")>
    <InlineData("mail", "jane@", "The e-mail address is invalid.")>
    <InlineData("password", "", "Enter a password.")>
    <InlineData("password", "bad password", "The password must be shorter than 30 characters")>
    <InlineData("repeat", "other1", "The passwords do not match.")>
    Public Sub InvalidFieldIsRefused(ByVal field As String, ByVal value As String, ByVal message As String)
        ' Only the named field gets the bad value. For example, field "mail" with "jane@" keeps a
        ' new login, the default name and matching passwords.
        Dim login = If(field = "login", value, NewLogin())
        ' For "password", both boxes get the value, so only the password rule fails and not the
        ' match rule. For "repeat", only the second box differs.
        Dim b = Register(login, If(field = "name", value, "Jane Doe"), If(field = "mail", value, "jane@example.com"),
                         If(field = "password", value, Password), If(field = "password" OrElse field = "repeat", value, Password))
        Assert.Equal("RegistrationPage.aspx", b.Page)
        Assert.Contains(message, b.Text)
        ' Login cases are skipped: "scanner" already exists, and the invalid logins would say
        ' nothing about user creation.
        If field <> "login" Then Assert.Equal("Login.aspx", LogOn(login, Password).Page)    ' no user was made
    End Sub
End Class
