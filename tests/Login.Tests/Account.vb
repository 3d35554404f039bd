Imports System.IO
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Users of the account site: registration and log-on through its pages, and the stand-in's store.</summary>
Public Module Account
    ''' <summary>
    ''' Register uses this as the default for both password fields, and tests log on with it
    ''' afterwards to check whether a password change took effect.
    ''' </summary>
    Public Const Password As String = "secret1"

    ''' <summary>A login that no user has yet.</summary>
    Public Function NewLogin() As String
        ' "u" followed by the first 12 hex digits of a GUID without hyphens gives a 13-character
        ' login that starts with a letter and is almost surely new on each call.
        Return "u" & Guid.NewGuid().ToString("N").Substring(0, 12)
    End Function

    ''' <summary>
    ''' Each argument can be overridden on its own, so a test can break one field and keep the rest
    ''' valid; pass and repeat share a default, so they match unless changed.
    ''' </summary>
    Public Function Register(ByVal login As String, Optional ByVal name As String = "Jane Doe", Optional ByVal mail As String = "jane@example.com",
                             Optional ByVal pass As String = Password, Optional ByVal repeat As String = Password) As Browser
        ' The form is fetched first so that Click can post back its hidden fields; on success the
        ' returned browser keeps the new user's cookies.
        Return New Browser().Get("RegistrationPage.aspx").Click("RegistrationButton", "NameTextBox", name, "LoginTextBox", login,
                                                                "MailTextBox", mail, "PasswordTextBox", pass, "RepeatPasswordTextBox", repeat)
    End Function

    Public Function LogOn(ByVal login As String, ByVal pass As String) As Browser
        ' A new Browser starts without cookies, so no earlier session carries over into this
        ' log-on.
        Return New Browser().Get("Login.aspx").Click("LogOnButton", "LoginTextBox", login, "PasswordTextBox", pass)
    End Function

    ''' <summary>Changes the stand-in's store (.run/data/WelleLia.db of ./start.sh) as the monitoring console would.</summary>
    Public Sub ChangeStore(ByVal sql As String, ByVal login As String)
        Dim dir = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        ' Walks up from the test binaries' folder to the first ancestor that holds sites.txt, and
        ' the default store path is built from that folder.
        While Not File.Exists(Path.Combine(dir.FullName, "sites.txt"))
            dir = dir.Parent
        End While
        ' When the environment variable is set, its path is used instead of the one under
        ' .run/data.
        Dim db = If(Environment.GetEnvironmentVariable("WELLELIA_STORE"), Path.Combine(dir.FullName, ".run", "data", "WelleLia.db"))
        Using connection As New SqliteConnection("Data Source=" & db), command = connection.CreateCommand()
            connection.Open()
            command.CommandText = sql
            ' The SQL must refer to @login, which is bound as a parameter rather than spliced into
            ' the text.
            command.Parameters.AddWithValue("@login", login)
            ' Fails the test unless exactly one row changed; a login that was never registered
            ' changes none.
            Assert.Equal(1, command.ExecuteNonQuery())
        End Using
    End Sub
End Module
