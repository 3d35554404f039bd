Imports System.Configuration
Imports System.Web.UI.WebControls
Imports Torlatix.WelleLia.WebStations.Verification
Imports Resources

''' <summary>
''' Code-behind of the Capture station's EULA page (the page's code in the tree comes from another
''' code base and is left out of the build). The operator accepts the EULA version that the
''' EULAVersion setting names; the accepted version is kept as a server setting of the user.
''' </summary>
Partial Public Class EULAPage
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ' The page's body: the compiled page class sets it, the designer file lacks it.
    Protected WithEvents mainBody As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    Protected Overrides Sub InitializeCulture()
        Tools.SetUserLanguage()
        MyBase.InitializeCulture()
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        Response.Cache.SetCacheability(HttpCacheability.NoCache)
        AddHandler Page.Error, AddressOf Tools.Page_Error
        If Not WebServiceWrapper.CheckUserId() Then
            Response.Redirect(NonLocalizedResources.SwitchUserPagePath)
        End If
        If Not Tools.CheckToken(Me.Request, False) Then
            Response.Redirect(NonLocalizedResources.SwitchUserPagePath)
        End If
        UserProfile.UserToken = Tools.GenerateUniqueUserToken()

        RoleTitle.Text = Tools.GetRoleTitle(UserProfile.CurrentUserRole)
        operatorNameLabel.Text = UserProfile.UserFullName
        titleLiteral.Text = Convert.ToString(GetLocalResourceObject("EulaTitle"))
        eulaText.Text = Convert.ToString(GetLocalResourceObject("EulaText"))
        If Not Page.IsPostBack Then
            languageCombo.SelectedValue = UserProfile.CurrentUserLanguage
        End If
    End Sub

    ' accept button: the user confirms the EULA version the station requires
    Protected Sub okButton_Command(ByVal sender As Object, ByVal e As CommandEventArgs)
        Dim version As Integer = 0
        Integer.TryParse(ConfigurationManager.AppSettings("EULAVersion"), version)
        Try
            UserProfile.ConfirmedEULAVersion = version
        Catch ex As Exception
            ErrorLabel.Text = Convert.ToString(GetLocalResourceObject("EulaAcceptErrorKey"))
            Return
        End Try
        Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.HomePagePath))
    End Sub

    ' decline the EULA: the user leaves the station
    Protected Sub cancelButton_Command(ByVal sender As Object, ByVal e As CommandEventArgs)
        UserProfile.ClearUserData()
        Response.Redirect(NonLocalizedResources.SwitchUserPagePath)
    End Sub

    ' change the language that is applied to the page
    Protected Sub LanguageChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim lang As String = languageCombo.SelectedItem.Value
        If Not String.IsNullOrEmpty(lang) Then
            UserProfile.CurrentUserLanguage = lang
            Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.EULAPagePath))
        End If
    End Sub

    Protected Sub switchUserButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Response.Redirect(NonLocalizedResources.SwitchUserPagePath)
    End Sub
End Class
