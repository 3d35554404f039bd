' Handles the EULA page's events. Accepting asks LoggedUser.ConfirmEula for a status code and
' either redirects onward or shows a localized error in ErrorLabel. Declining clears the
' authentication state. Changing the language stores the choice and reloads the current URL.
Imports System.Web.UI.WebControls

Imports BI.VerificationServer.Server

Partial Public Class EULAPage
    Inherits EULAPageBase

#Region "Members"

#End Region

#Region "Properties"

#End Region

#Region "Initialization"

    '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    ' accept button for taking confirmation for the EULA
    Protected Sub okButton_Command(ByVal sender As Object, ByVal e As CommandEventArgs)
        Try
            ' Without a logged-in user there is no one to confirm the EULA, so the request goes
            ' back to the site root.
            If LoggedUser Is Nothing Then
                Response.RedirectToRoot()
                Return
            End If

            Dim redirectUrl As String = String.Empty
            Dim transition As TransitionType = TransitionType.Description
            ' The target is chosen before confirming. A user with a project name returns to that
            ' project's configuration through a ConfigName transition. A user without one goes to
            ' the project page through a Login transition.
            If Not String.IsNullOrEmpty(LoggedUser.ProjectName) Then
                redirectUrl = BuildConfigNameRedirectURL(LoggedUser.ConfigName, LoggedUser.ProjectName, Request.Url.ToString())
                transition = TransitionType.ConfigName
            Else
                redirectUrl = BIWeb.PROJECT_PAGE_PATH
                transition = TransitionType.Login
            End If


            ' ConfirmEula returns an integer status code. Only BIWeb.SUCCESS_MESSAGE leads on.
            ' Each other known code maps to its own error resource, and any unknown code, like an
            ' exception, shows the generic EulaAcceptErrorKey text.
            Dim message As Integer = LoggedUser.ConfirmEula()
            Select Case message
                Case BIWeb.SUCCESS_MESSAGE
                    Dim qsFields As New OrderedListDictionary()
                    ' EulaAccepted is set before the redirect, with an empty query-string
                    ' dictionary that carries only the transition type.
                    EulaAccepted = True
                    Response.Redirect(AddQueryStringAndEncryptToUrl(redirectUrl, qsFields, transition))

                Case BIWeb.INVALID_LICENSE_HARDLOCK_MESSAGE
                    ErrorLabel.Text = BIWeb.GetResourceString("LicenseNoHardlockErrorKey")

                Case BIWeb.LICENSE_EXPIRED_MESSAGE
                    ErrorLabel.Text = BIWeb.GetResourceString("BIExpiredKey")

                Case BIWeb.DATABASE_UNAVAILABLE_MESSAGE
                    ErrorLabel.Text = BIWeb.GetResourceString("DatabaseUnaiavilableErrorKey")

                Case Else
                    ErrorLabel.Text = BIWeb.GetResourceString("EulaAcceptErrorKey")
            End Select
        Catch ex As Exception
            ' in case of exception, show the user that an error in the EULA confirmation occured
            ErrorLabel.Text = BIWeb.GetResourceString("EulaAcceptErrorKey")
        End Try
    End Sub

    '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    ' decline the EULA
    Protected Sub cancelButton_Command(ByVal sender As Object, ByVal e As CommandEventArgs)
        ' Declining only clears the authentication state through BIWeb. EulaAccepted is left
        ' untouched.
        BIWeb.CleanAuthenticationState()
    End Sub

    '/////////////////////////////////////////////////////////////////////////////////////////////////////////////////////////
    ' change the language that is applied to the page
    Protected Sub LanguageChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' The selected value is a culture name from the drop-down, such as "pt-BR" or "de".
        SetLanguage(languageCombo.SelectedItem.Value)
        ' the culture is read from the query string; if exists, use it, and go back to the current URL with a new language
        Response.Redirect(AddQueryStringAndEncryptToUrl(Request.Url.ToString(), Nothing, TransitionType.LanguageChanging))
    End Sub

#End Region

#Region "Methods"

#End Region

#Region "C++ Communication Methods"

#End Region
End Class
