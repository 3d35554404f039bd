' Lets a signed-in user pick a project and then sends them on to the task selection page.
' Page_Load first checks the user id, the available stations when customization is enabled, and
' the request token, and sends the user to the switch user page if any check fails. It then clears
' any project still open and either selects a project at once or renders a sorted list of link
' buttons. A project is chosen in one of two ways: by name or autoSelect in the query string, or
' by a button's Command event. Either way the project fields are written into UserProfile and the
' user is redirected, with a token, to the task page.
Imports System.Collections.Generic
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Web.HttpUtility
Imports Torlatix.WelleLia.WebStations.Verification
Imports Resources
Imports Resources.NonLocalizedResources
Imports System.Configuration
Imports System.IO

Namespace Verification
Partial Public Class SelectProjectPage
    Inherits Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Overrides Sub InitializeCulture()
        Tools.SetUserLanguage()
        MyBase.InitializeCulture()
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        Response.Cache.SetCacheability(HttpCacheability.[NoCache])  ' Disables caching
        AddHandler Page.Error, AddressOf Tools.Page_Error
        mainBody.Attributes("onload") = "pageLoaded()"
        ' NOTE Pass idle time out value to client-side script
        mainBody.Attributes("userIdleTimeout") = If(ConfigurationManager.AppSettings("UserIdleTimeout"), "0")
        ' Check user id (redirects to the switch user page if not authorized)
        If Not WebServiceWrapper.CheckUserId() Then
            ' Response.Redirect with no second argument ends the response, so the checks and code
            ' below do not run for a rejected user.
            Response.Redirect(NonLocalizedResources.SwitchUserPagePath)
        End If
        ' The setting must equal "True" ignoring case; a missing setting gives Nothing and leaves
        ' customization off.
        If String.Equals(ConfigurationManager.AppSettings("EnableCustomization"), True.ToString(), StringComparison.OrdinalIgnoreCase) _
        AndAlso String.IsNullOrEmpty(UserProfile.StationsAvailable) Then
            Response.Redirect(NonLocalizedResources.SwitchUserPagePath)
        End If
        'Проверяем токен
        If Not Tools.CheckToken(Me.Request, False) Then
            Response.Redirect(NonLocalizedResources.SwitchUserPagePath)
        End If
        ' A new token is issued on each load, and only after the incoming token has passed
        ' CheckToken.
        UserProfile.UserToken = Tools.GenerateUniqueUserToken()
        ' Reset current project if OnSelectProjectPage event occurs
        Dim curProj As ProjectProperties = UserProfile.GetCurrentProject()
        ' ForcedSelectProject is set here but reset to False further down in this same load,
        ' unless a redirect happens first.
        If curProj IsNot Nothing AndAlso UserProfile.CurrentProjectId > 0 Then
            ' Previous project was not closed. Reset current project.
            UserProfile.CurrentProjectId = 0
            UserProfile.ForcedSelectProject = True
        End If
        ' Set role and name
        RoleTitle.Text = Tools.GetRoleTitle(UserProfile.CurrentUserRole)
        operatorNameLabel.Text = UserProfile.UserFullName
        ' Show available projects
        Dim allProjects As List(Of ProjectProperties) = WebServiceWrapper.GetAvailableProjects(13)
        Dim projectName As String
        ' Check params
        projectName = Request.QueryString("selectProject")
        Dim prjNumber As Integer = -1
        ' The name must match exactly, and the first project with that name wins.
        If Not String.IsNullOrEmpty(projectName) Then
            projectName = UrlDecode(projectName)
            For i As Integer = 0 To allProjects.Count - 1
                If allProjects(i).Name = projectName Then
                    prjNumber = i
                    Exit For
                End If
            Next
        End If
        ' Example: with no selectProject, one available project and autoSelect=true, prjNumber is
        ' -1 and becomes 0, so that project opens. With two projects the list is shown instead.
        If prjNumber >= 0 OrElse (allProjects.Count = 1 AndAlso String.Equals(Request.QueryString("autoSelect"), True.ToString(), StringComparison.OrdinalIgnoreCase)) Then
            If prjNumber < 0 Then
                prjNumber = 0
            End If
            ' Only one project within the session
            UserProfile.CurrentProjectId = allProjects(prjNumber).Id
            UserProfile.CurrentProjectGuid = allProjects(prjNumber).Guid
            UserProfile.AddRecentProject(allProjects(prjNumber))
            ' Session and task ids are cleared so the task page starts fresh; openProject sets the
            ' same fields.
            UserProfile.CurrentSessionId = 0
            UserProfile.CurrentTaskId = 0
            UserProfile.CurrentProjectName = allProjects(prjNumber).Name
            ' Redirect to task selection page
            Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.GetTaskPagePath))
            Exit Sub
        End If
        ' No project selected
        promptLabel.Text = GetLocalResourceObject(If(allProjects.Count > 0, "HasProjectPrompt", "NoProjectsPrompt")).ToString()
        ' The refresh button only appears when the list is empty; its click handler does nothing,
        ' because the postback itself reruns this method and fetches the projects again.
        updateProjectsButton.Visible = (allProjects.Count = 0)
        ' Sorting happens before rendering, so the button IDs projectDiv0, projectDiv1 and so on
        ' follow name order.
        allProjects.Sort(AddressOf sortProjects)

        ' Focus goes to the current project's button, or else to the first project in name order.
        showAllProjects(allProjects, If(curProj Is Nothing, If(allProjects.Count > 0, allProjects(0).Guid, ""), curProj.Guid))

        ' NOTE: reset the flag to debug the page alone
        UserProfile.ForcedSelectProject = False
        ' The combos are filled only on the first load, so on a postback the posted choice is
        ' still there when LanguageChanged or PluginChanged reads it.
        If Not Page.IsPostBack Then
            languageCombo.SelectedValue = UserProfile.CurrentUserLanguage
            pluginCombo.SelectedValue = UserProfile.CurrentUserPlugins
            If Not String.Equals(System.Configuration.ConfigurationManager.AppSettings("ShowPluginModeSwitch"), True.ToString(), StringComparison.OrdinalIgnoreCase) Then
                PluginDiv.Visible = False
            End If
        End If
        If String.Equals(System.Configuration.ConfigurationManager.AppSettings("EnableCustomization"), True.ToString(), StringComparison.OrdinalIgnoreCase) Then
            ' Customization depends only on whether SelectProjectPage.js exists in the application
            ' base directory. If it does, the header and footer are hidden and a script tag for
            ' that file is appended to the body.
            Dim dirInfo = New DirectoryInfo(System.AppDomain.CurrentDomain.BaseDirectory)
            Dim fileCustom = dirInfo.GetFiles("SelectProjectPage.js")
            If fileCustom.Length > 0 Then
                'Hide FC header
                headerImage.Visible = False
                headerTable.Visible = False
                footerDiv.Visible = False
                'Add custom js
                Dim curduplicateJs As New HtmlGenericControl("script")
                curduplicateJs.Attributes.Add("type", "text/javascript")
                curduplicateJs.Attributes.Add("src", "SelectProjectPage.js")
                mainBody.Controls.Add(curduplicateJs)
            End If
        End If
    End Sub

    ''' <summary>
    ''' String.Compare orders a Nothing name before any other name.
    ''' </summary>
    Private Function sortProjects(ByVal x As ProjectProperties, ByVal y As ProjectProperties) As Integer
        Return String.Compare(x.Name, y.Name)
    End Function

    Protected Sub LanguageChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim lang As String = languageCombo.SelectedItem.Value
        If Not String.IsNullOrEmpty(lang) Then
            UserProfile.CurrentUserLanguage = lang
            ' Switch language forces page reloading. Need call "SelectProjectPage" again
            UserProfile.ForcedSelectProject = True
            ' Redirecting reloads the page, so InitializeCulture applies the new language.
            Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.SelectProjectPagePath))
        End If
    End Sub

    Protected Sub PluginChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim plgLang As String = pluginCombo.SelectedItem.Value
        If Not String.IsNullOrEmpty(plgLang) Then
            ' The plugin choice is stored without a reload.
            UserProfile.CurrentUserPlugins = plgLang
        End If
    End Sub

    Protected Sub switchUserButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Response.Redirect(NonLocalizedResources.SwitchUserPagePath)
    End Sub

    Private Sub projectButton_Command(ByVal sender As Object, ByVal e As CommandEventArgs)
        ' CommandName holds the project as written by ToString, and FromString rebuilds it here.
        ' This works because the buttons are recreated on every Page_Load, which runs before the
        ' postback event fires.
        openProject(ProjectProperties.FromString(e.CommandName))
    End Sub

    Protected Sub updateProjectsButton_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        ' Do nothing, page is already reloaded just because buttonClicked
    End Sub

    Private Sub showAllProjects(ByVal projects As List(Of ProjectProperties), ByVal prevGUID As String)
        ' The container is cleared first so that repeated calls do not add duplicate buttons.
        projectListDiv.Controls.Clear()
        For prjNumber As Integer = 0 To projects.Count - 1
            Dim project As ProjectProperties = projects(prjNumber)

            'Вложенные divы
            Dim divProjects As New HtmlControls.HtmlGenericControl("div")
            ' IDs depend on the position in the sorted list, so a button keeps the same ID across
            ' postbacks only while the project list stays unchanged.
            divProjects.ID = "projectDiv" & prjNumber
            divProjects.Attributes("class") = "selectProject_ProjectDivClass"


            Dim prjButton As New LinkButton()
            prjButton.Text = project.Name
            prjButton.CommandName = project.ToString()
            AddHandler prjButton.Command, AddressOf projectButton_Command
            prjButton.CssClass = "selectProject_ProjectLinkClass"

            divProjects.Controls.Add(prjButton)
            projectListDiv.Controls.Add(divProjects)

            ' Set focus to the last open
            If project.Guid = prevGUID Then
                prjButton.Focus()
            End If

        Next

    End Sub

    Private Sub openProject(ByVal project As ProjectProperties)
        ' These are the same assignments as the auto-select branch in Page_Load.
        UserProfile.CurrentProjectId = project.Id
        UserProfile.CurrentProjectGuid = project.Guid
        UserProfile.AddRecentProject(project)
        UserProfile.CurrentSessionId = 0
        UserProfile.CurrentTaskId = 0
        UserProfile.CurrentProjectName = project.Name
        ' Redirect to task selection page
        Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.GetTaskPagePath))
    End Sub

End Class
End Namespace
