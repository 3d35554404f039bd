' Runs a user registration page. On load it checks the database through the web service wrapper
' and sends the visitor back to the switch-user page if the check fails or raises a SOAP fault;
' otherwise it clears old error text and may swap in a custom script. The register button runs
' five field validators through one shared helper. Only when all pass does registerUser create the
' account, store the login as a ticket cookie or as profile credentials, and redirect. Validators
' return resource keys, which the page resolves to localized messages.
Imports System
Imports System.Configuration
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Torlatix.WelleLia.WebStations.Verification


Partial Public Class RegistrationPage
  Inherits System.Web.UI.Page
  Implements System.Web.SessionState.IRequiresSessionState


#Region " Web Form Designer Generated Code "
  ''' <summary>
  ''' The user language is applied before the base call, so localized resources for this request use
  ''' that culture.
  ''' </summary>
  Protected Overrides Sub InitializeCulture()
    Tools.SetUserLanguage()
    MyBase.InitializeCulture()
  End Sub
#End Region

  Protected Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Response.Cache.SetCacheability(HttpCacheability.NoCache)
    AddHandler Page.Error, AddressOf Tools.Page_Error

    Dim isDatabaseConnected As Boolean = False
    Try
      ' A SOAP fault is handled exactly like a disconnected database: the visitor is redirected
      ' away instead of seeing the form.
      isDatabaseConnected = WebServiceWrapper.IsDatabaseConnected() ' Check fbnc database connection
    Catch ex As System.Web.Services.Protocols.SoapException
      Response.Redirect(Resources.NonLocalizedResources.SwitchUserPagePath)
      Exit Sub
    End Try
    If Not (isDatabaseConnected) Then
      Response.Redirect(Resources.NonLocalizedResources.SwitchUserPagePath)
      Exit Sub
    End If
    ' Literals keep their text across postbacks, so they are cleared here and only errors from the
    ' current click are shown.
    ErrorMessageLiteral.Text = String.Empty
    ErrorNameMessageLiteral.Text = String.Empty
    ErrorLoginMessageLiteral.Text = String.Empty
    ErrorMailMessageLiteral.Text = String.Empty
    ErrorPasswordMessageLiteral.Text = String.Empty
    ErrorRepeatMessageLiteral.Text = String.Empty

    NameTextBox.Focus()

    ' Customization needs the setting to equal "True", in any letter case; a missing setting
    ' leaves the default layout.
    If String.Equals(ConfigurationManager.AppSettings("EnableCustomization"), System.Boolean.TrueString, System.StringComparison.OrdinalIgnoreCase) Then
      Dim baseDirectory = New System.IO.DirectoryInfo(System.AppDomain.CurrentDomain.BaseDirectory)
      ' The script is looked for in the application's base directory and referenced by a relative
      ' src, so it must sit beside the page.
      If baseDirectory.GetFiles("RegistrationPage.js").Length > 0 Then
        headerImage.Visible = False
        footerDiv.Visible = False

        Dim scriptReference = New HtmlControls.HtmlGenericControl("script")
        scriptReference.Attributes.Add("type", "text/javascript")
        scriptReference.Attributes.Add("src", "RegistrationPage.js")
        mainBody.Controls.Add(scriptReference)
      End If
    End If
  End Sub


#Region "Event handler"

  Protected Sub RegistrationButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs)
    If (validateUserInput()) Then
      registerUser()
    End If
  End Sub

  Protected Sub CancelButtonClicked(ByVal sender As Object, ByVal e As System.EventArgs)
    Response.Redirect(Resources.NonLocalizedResources.SwitchUserPagePath)
  End Sub

#End Region

#Region "Validation"

  Public Delegate Function ValidateTextFieldDelegate(ByVal text As String, ByRef errorMessage As String) As Boolean

  Private Function validateUserInput() As Boolean
    ' The non-short-circuit And runs every validator, so each failing field gets its own message.
    ' Name is checked last, so when several fields fail, its Focus call is the last one made.
    Return _
    validateTextField(RepeatPasswordTextBox, ErrorRepeatMessageLiteral, AddressOf validatePasswordReenter) And _
    validateTextField(PasswordTextBox, ErrorPasswordMessageLiteral, AddressOf validatePassword) And _
    validateTextField(MailTextBox, ErrorMailMessageLiteral, AddressOf validateEmail) And _
    validateTextField(LoginTextBox, ErrorLoginMessageLiteral, AddressOf validateLogin) And _
    validateTextField(NameTextBox, ErrorNameMessageLiteral, AddressOf validateName)
  End Function

  ''' <summary>
  ''' The delegate fills errorMessage with a resource key, not display text; this helper turns the
  ''' key into text and focuses the field.
  ''' </summary>
  Private Function validateTextField(ByVal [field] As TextBox, ByVal errorField As Literal, ByVal validateField As ValidateTextFieldDelegate) As Boolean
    Dim errorMessage As String = Nothing
    If Not (validateField([field].Text, errorMessage)) Then
      errorField.Text = getLocalString(errorMessage)
      [field].Focus()
      Return False
    End If
    Return True
  End Function

  Private Function getLocalString(ByVal key As String) As String
    ' Every key a validator returns must exist in the page's local resources, because ToString is
    ' called on the looked-up object.
    Return Me.GetLocalResourceObject(key).ToString()
  End Function

  Private Function validateName(ByVal name As String, ByRef errorMessage As String) As Boolean
    If (String.IsNullOrEmpty(name)) Then
      errorMessage = "NameIsEmpty"
      Return False
    End If

    For Each ch As Char In name
      ' Letters, digits, punctuation and spaces pass. For example, "Anna-Maria O." is accepted,
      ' but "a+b" is rejected because '+' is a math symbol, not punctuation.
      If Not (Char.IsLetterOrDigit(ch) Or Char.IsPunctuation(ch) Or ch = " "c) Then
        errorMessage = "InvalidName"
        Return False
      End If
    Next

    errorMessage = String.Empty
    Return True
  End Function

  Private Function validateLogin(ByVal login As String, ByRef errorMessage As String) As Boolean
    If (String.IsNullOrEmpty(login)) Then
      errorMessage = "LoginIsEmpty"
      Return False
    End If
    ' A login needs at least three characters, must start with a letter and end with a letter or
    ' digit; "a_b" passes, while "ab" and "a_" fail.
    If (login.Length < 3 OrElse Not System.Text.RegularExpressions.Regex.IsMatch(login, "^[a-zA-Z]([a-zA-Z0-9_\.\-]*[a-zA-Z0-9])?$")) Then
      errorMessage = "LoginRestrictions"
      Return False
    End If
    ' The availability lookup runs last, so the web service is only queried for well-formed
    ' logins.
    If (Not isLoginFree(login)) Then
      errorMessage = "LoginAlreadyExists"
      Return False
    End If
    errorMessage = String.Empty
    Return True
  End Function

  Private Function validateEmail(ByVal email As String, ByRef errorMessage As String) As Boolean
    If (String.IsNullOrEmpty(email)) Then
      errorMessage = "EmailIsEmpty"
      Return False
    End If
    If (Not System.Text.RegularExpressions.Regex.IsMatch(email, "^[a-zA-Z0-9]([a-zA-Z0-9_\.\-]*[a-zA-Z0-9])?@[a-zA-Z0-9][a-zA-Z0-9_\.\-]*[a-zA-Z]$")) Then
      errorMessage = "InvalidEmail"
      Return False
    End If
    errorMessage = String.Empty
    Return True
  End Function

  Private Function validatePassword(ByVal password As String, ByRef errorMessage As String) As Boolean
    If (String.IsNullOrEmpty(password)) Then
      errorMessage = "PasswordIsEmpty"
      Return False
    End If
    ' Passwords shorter than 30 characters pass if they use only the listed characters and differ,
    ' case-sensitively, from the login box text; "&" or spaces are rejected.
    If (password.Length >= 30 OrElse password.Equals(LoginTextBox.Text, System.StringComparison.Ordinal) OrElse Not System.Text.RegularExpressions.Regex.IsMatch(password, "^[a-zA-Z0-9!@#\$%\^\*\(\)_\-\+:;,\.]*$")) Then
      errorMessage = "InvalidPassword"
      Return False
    End If
    errorMessage = String.Empty
    Return True
  End Function

  Private Function validatePasswordReenter(ByVal password As String, ByRef errorMessage As String) As Boolean
    ' An empty repeat gets the same message as a mismatch.
    If (String.IsNullOrEmpty(password) OrElse Not password.Equals(PasswordTextBox.Text, System.StringComparison.Ordinal)) Then
      errorMessage = "InvalidPasswordReenter"
      Return False
    End If
    errorMessage = String.Empty
    Return True
  End Function

  Private Function isLoginFree(ByVal login As String) As Boolean
    If (String.IsNullOrEmpty(login)) Then
      Return False
    End If
    Try
      ' A result of zero or less counts as free; if the lookup throws, the login is also treated
      ' as free, leaving the final check to CreateUser.
      Return (WebServiceWrapper.FindUser(login) <= 0)
    Catch
      Return True
    End Try
  End Function

#End Region

  Private Sub registerUser()
    Try
      Dim userID As Integer = WebServiceWrapper.CreateUser(LoginTextBox.Text, _
                                                           NameTextBox.Text, _
                                                           PasswordTextBox.Text, _
                                                           MailTextBox.Text)
      Tools.ArgumentAssert(userID > 0)
      If (Boolean.TrueString.Equals(System.Configuration.ConfigurationManager.AppSettings("UseAuthenticationTicket"), System.StringComparison.OrdinalIgnoreCase)) Then
        Tools.SaveTicketToCookie(LoginTextBox.Text)
      Else
        UserProfile.SetUserAuthData(LoginTextBox.Text, PasswordTextBox.Text)
      End If
      UserProfile.CurrentUserId = userID
      Response.Redirect(Resources.NonLocalizedResources.PersonalPagePath + "?regSuccess=true")
    Catch
      ' Any exception from creation, ArgumentAssert, or storing credentials ends here with one
      ' generic message, and the form stays on screen.
      ErrorMessageLiteral.Text = getLocalString("UserCreationFailed")
    End Try
  End Sub


#Region "Properties"

  ''' <summary>
  ''' Shadows gives a typed view of the context profile; DirectCast throws if the runtime type
  ''' differs.
  ''' </summary>
  Protected Shadows ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
    Get
      Return DirectCast(Me.Context.Profile, System.Web.Profile.DefaultProfile)
    End Get
  End Property

  Protected Shadows ReadOnly Property ApplicationInstance() As ASP.global_asax
    Get
      Return DirectCast(Me.Context.ApplicationInstance, ASP.global_asax)
    End Get
  End Property

#End Region

End Class
