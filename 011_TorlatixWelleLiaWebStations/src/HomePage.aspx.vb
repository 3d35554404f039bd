' Code-behind for the home page: Page_Load applies a series of checks, each of which redirects
' away on failure, then issues a new user token, restores the selected language on first load and
' appends HomePage.js to the body. Response.Redirect with one argument ends the request, so a
' failed check stops every later step. InitializeCulture applies the user's language before the
' base culture logic, and LanguageChanged saves a new choice and reloads the page.
Imports System.Web
Imports Torlatix.WelleLia.WebStations.Verification
Imports Resources

Partial Public Class HomePage
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Runs from BuildControlTree after Culture and UICulture are set to auto, so the user's
    ''' language is applied before the base method resolves the culture.
    ''' </summary>
    Protected Overrides Sub InitializeCulture()
        Tools.SetUserLanguage()
        MyBase.InitializeCulture()
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' No caching, so each visit runs these checks again and gets a fresh token instead of a
        ' stored copy.
        Response.Cache.SetCacheability(HttpCacheability.NoCache)

        ' Tools.Page_Error is attached on each load, postbacks included.
        AddHandler Page.[Error], AddressOf Tools.Page_Error

        ' Only the text true in any case continues: "True" passes, while "yes" or a missing
        ' setting redirects.
        If Not String.Equals(System.Configuration.ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) Then
            Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.SelectProjectPagePath & "?autoSelect=true"))
        End If

        Dim currentDirectory = New System.IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        ' Matches only the exact name in the application's base directory, without subfolders.
        Dim companyJsFiles = currentDirectory.GetFiles("HomePage.js")

        If companyJsFiles.Length = 0 Then
            ' HomePage.js is required and must be in the app root
            Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.SelectProjectPagePath & "?autoSelect=true"))
        End If

        ' Hooking up JS event bindings for this page: onload
        mainBody.Attributes("onload") = "pageLoaded()"
        ' If with two arguments falls back to "0" when the setting is missing.
        mainBody.Attributes("userIdleTimeout") = If(System.Configuration.ConfigurationManager.AppSettings("UserIdleTimeout"), "0")

        ' OrElse skips reading StationsAvailable when CheckUserId fails, and an empty station list
        ' redirects just like a failed id check.
        If Not WebServiceWrapper.CheckUserId() OrElse String.IsNullOrEmpty(UserProfile.StationsAvailable) Then
            Response.Redirect(NonLocalizedResources.SwitchUserPagePath)
        End If

        If Not Tools.CheckToken(Request, False) Then
            ' We are not allowed to pass through by click on link
            Response.Redirect(NonLocalizedResources.SwitchUserPagePath)
        End If

        ' Session token change
        UserProfile.UserToken = Tools.GenerateUniqueUserToken()

        ' On postback the posted choice must survive until SelectedIndexChanged fires after Load,
        ' so the stored value is restored only on the first load.
        If Not Page.IsPostBack Then
            languageCombo.SelectedValue = UserProfile.CurrentUserLanguage
        End If

        'Adding company script
        Dim companyScriptTag As New System.Web.UI.HtmlControls.HtmlGenericControl("script")
        ' Added last to mainBody, so the script element renders after the form.
        companyScriptTag.Attributes.Add("type", "text/javascript")
        companyScriptTag.Attributes.Add("src", "HomePage.js")
        mainBody.Controls.Add(companyScriptTag)

    End Sub

    Protected Sub LanguageChanged(sender As Object, e As EventArgs)
        ' Every item has a non-empty Value, so the empty check only matters if an item without one
        ' is added.
        Dim selectedLanguage = languageCombo.SelectedItem.Value

        If Not String.IsNullOrEmpty(selectedLanguage) Then
            UserProfile.CurrentUserLanguage = selectedLanguage
            ' Redirecting reloads the page, so InitializeCulture applies the newly stored
            ' language.
            Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.HomePagePath))
        End If
    End Sub

End Class
