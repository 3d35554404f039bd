' Lets a logged-in operator pick a project, a verification role and a batch type, then sends them
' to the task page. On first load it fetches the available projects and tries to skip the choice
' at each level when there is only one option or when the choice saved in UserProfile is still
' offered. Otherwise it fills three dependent combo boxes (project, then roles, then batch types),
' and each refill tries to keep the current selection. Postback handlers clear the profile state
' below the level that changed before refilling. openProject writes the final choice into
' UserProfile and redirects.
Imports System.Web
Imports Torlatix.WelleLia.WebStations.DataVerification

Partial Public Class SelectProject
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' The UI culture uses the stored language as it is, while the formatting culture maps
    ''' "zh-Hans" to "zh-CN" before CreateSpecificCulture. This runs before controls load, so the
    ''' profile language decides which resources the page renders with.
    ''' </summary>
    Protected Overrides Sub InitializeCulture()
        Dim lang As String = UserProfile.UserLanguage
        Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(lang)
        If (lang = "zh-Hans") Then
            lang = "zh-CN"
        End If
        Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture(lang)
        MyBase.InitializeCulture()
    End Sub

    ''' <summary>
    ''' An empty value is ignored. Otherwise the new language is stored and the page is requested
    ''' again with the token, so InitializeCulture runs with the new language.
    ''' </summary>
    Protected Sub languageCombo_IndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim newValue As String = languageCombo.SelectedItem.Value
        If Not String.IsNullOrEmpty(newValue) Then
            UserProfile.UserLanguage = newValue
            Response.Redirect(Tools.AddTokenToUrl(Resources.NonLocalizedResources.SelectProjectPathWithoutRedirect))
        End If
    End Sub

    ''' <summary>
    ''' Only the web service session is closed here; logOffButton_Clicked also closes the project.
    ''' </summary>
    Protected Sub Page_Unload(ByVal sender As Object, ByVal e As EventArgs)
        WebServiceWrapper.CloseSession()
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        AddHandler Page.Error, AddressOf Tools.Page_Error
        Response.Cache.SetCacheability(HttpCacheability.NoCache)

        ' Response.Redirect(url) ends the response, so none of the checks or setup below run for a
        ' user who fails this check.
        If Not WebServiceWrapper.CheckUserId Then
            Response.Redirect(Resources.NonLocalizedResources.LoginPath)
            Exit Sub
        End If

        ' When customization is enabled, a user with no StationsAvailable value is sent back to
        ' login.
        If System.String.Equals(System.Configuration.ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString, System.StringComparison.OrdinalIgnoreCase) AndAlso String.IsNullOrEmpty(UserProfile.StationsAvailable) Then
            Response.Redirect(Resources.NonLocalizedResources.LoginPath)
        End If
        If Not Tools.CheckToken(Request) Then
            Response.Redirect(Resources.NonLocalizedResources.LoginPath)
        End If

        ' A new user token is issued on every load, but only after the incoming request's token
        ' has passed CheckToken.
        Torlatix.WelleLia.WebStations.DataVerification.UserProfile.UserToken = Torlatix.WelleLia.WebStations.DataVerification.Tools.GenerateUniqueUserToken()


        ' The client script reads the idle timeout from this attribute; "0" is written when the
        ' setting is missing.
        mainBody.Attributes("userIdleTimeout") = If(System.Configuration.ConfigurationManager.AppSettings("UserIdleTimeout"), "0")

        mainBody.Attributes("onload") = "pageLoaded()"
        mainBody.Attributes("onbeforeunload") = "showWaitCursor();"
        mainBody.Attributes("onunload") = "showWaitCursor();"

        ' Profile-driven setup and the auto-redirect attempt run only on the first request.
        ' Postbacks keep their combo state through the event handlers below.
        If Not Page.IsPostBack Then
            languageCombo.SelectedValue = UserProfile.UserLanguage
            operatorLabel.Text = String.Format(Resources.GlobalResources.OperatorPrompt, UserProfile.FullName)

            ' When batch type selection is off, the combo is hidden but still filled. Setting
            ' BatchTypeId to -1 means no batch type is remembered, so fillBatchTypeCombo falls
            ' back to the previous combo text or to the first sorted entry.
            If Not System.String.Equals(System.Configuration.ConfigurationManager.AppSettings("SelectBatchType"), Boolean.TrueString, System.StringComparison.OrdinalIgnoreCase) Then
                BatchTypeLabel.Visible = False
                BatchTypeComboBox.Visible = False
                UserProfile.BatchTypeId = -1
            End If

            Dim projects As ProjectProperties() = WebServiceWrapper.GetAvailableProjects
            If tryRedirect(projects) Then
                Exit Sub
            End If
            updateProjects(projects)
        End If

        ' This runs on every load, postbacks included. If SelectProject.js exists in the
        ' application base directory, the header and footer are hidden and a script element for it
        ' is added to the body.
        If String.Equals(System.Configuration.ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString, System.StringComparison.OrdinalIgnoreCase) Then
            Dim dInfo = New System.IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            If dInfo.GetFiles("SelectProject.js").Length > 0 Then
                headerDiv.Visible = False
                headerUnderline.Visible = False
                footerDiv.Visible = False
                Dim scriptLink As New System.Web.UI.HtmlControls.HtmlGenericControl("script")
                scriptLink.Attributes.Add("type", "text/javascript")
                scriptLink.Attributes.Add("src", "SelectProject.js")
                mainBody.Controls.Add(scriptLink)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Auto-selection is skipped when the query has noRedirect=true (case-insensitive). A single
    ''' project is tried directly; otherwise only the project whose Id equals the saved one is
    ''' tried. Example: projects 3 and 7 with saved Id 7 tries project 7, while with saved Id 0
    ''' nothing matches unless a project has Id 0.
    ''' </summary>
    Private Function tryRedirect(projects As ProjectProperties()) As Boolean
        Dim doNotRedirect As Boolean = Tools.AreNoCaseEqual(Request.QueryString("noRedirect"), Boolean.TrueString)
        If doNotRedirect Then Return False

        If projects.Length = 1 Then
            Return tryRedirectToProject(projects(0))
        Else
            For Each prj As ProjectProperties In projects
                If prj.Id = UserProfile.ProjectProperties.Id Then
                    Return tryRedirectToProject(prj)
                End If
            Next
        End If
        Return False
    End Function

    ''' <summary>
    ''' A single role is used whatever the profile holds. With zero or several roles, a saved role
    ''' is needed and is matched by both Type and Name. The profile then takes the server's instance
    ''' of that role.
    ''' </summary>
    Private Function tryRedirectToProject(project As ProjectProperties) As Boolean
        Dim roles As RoleProperties() = WebServiceWrapper.GetUserVerificationRolesForProject(project.Id)

        If roles.Length = 1 Then
            Return tryRedirectToProjectWithRole(project, roles(0))
        ElseIf UserProfile.UserRole Is Nothing Then
            Return False
        End If

        For Each role As RoleProperties In roles
            If role.Type = UserProfile.UserRole.Type AndAlso role.Name = UserProfile.UserRole.Name Then
                UserProfile.UserRole = role
                Return tryRedirectToProjectWithRole(project, UserProfile.UserRole)
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' A single batch type opens the project at once. Otherwise the saved BatchTypeId must match; a
    ''' reset value of -1 matches only a batch type whose Id is -1.
    ''' </summary>
    Private Function tryRedirectToProjectWithRole(project As ProjectProperties, role As RoleProperties) As Boolean
        Dim batchTypes As List(Of ApplicationServerApi.BatchType) = WebServiceWrapper.GetAvailableBatchTypes(project.Id, role.Type)

        If batchTypes.Count = 1 Then
            openProject(project, role, batchTypes(0))
            Return True
        End If

        For Each type As ApplicationServerApi.BatchType In batchTypes
            If type.Id = UserProfile.BatchTypeId Then
                openProject(project, role, type)
                Return True
            End If
        Next

        Return False
    End Function

    Protected Sub logOffButton_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        WebServiceWrapper.CloseSessionAndProject()
        Response.Redirect(Resources.NonLocalizedResources.LoginPath)
    End Sub

    ''' <summary>
    ''' The saved role and batch type are cleared so fillRoleCombo cannot restore them from the
    ''' profile. It can still keep a role with the same name through the combo's current text.
    ''' </summary>
    Protected Sub ProjectChanged(ByVal sender As Object, ByVal e As EventArgs)
        UserProfile.UserRole = Nothing
        UserProfile.BatchTypeId = -1

        fillRoleCombo(System.Int32.Parse(ProjectComboBox.SelectedValue))
        updateControlsState()
    End Sub


    ''' <summary>
    ''' Role items carry a serialized RoleProperties as their value, so Deserialize recovers the
    ''' role's Type.
    ''' </summary>
    Protected Sub RoleChanged(ByVal sender As Object, ByVal e As EventArgs)
        UserProfile.BatchTypeId = -1
        fillBatchTypeCombo(Int32.Parse(ProjectComboBox.SelectedValue), RoleProperties.Deserialize(RoleComboBox.SelectedValue).Type)
        updateControlsState()
    End Sub

    ''' <summary>
    ''' The posted choice is checked against fresh server lists: the project by Id, the role by Type
    ''' and Name, and the batch type by Id. Only a full match opens the project. If any part is no
    ''' longer offered, the combos are rebuilt from the fresh project list.
    ''' </summary>
    Protected Sub SelectButtonClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim projId As Integer = Integer.Parse(ProjectComboBox.SelectedValue)
        Dim role As RoleProperties = RoleProperties.Deserialize(RoleComboBox.SelectedValue)
        Dim type As Integer = Integer.Parse(BatchTypeComboBox.SelectedValue)
        Dim projects As ProjectProperties() = WebServiceWrapper.GetAvailableProjects()
        Dim prj As ProjectProperties, r As RoleProperties
        For Each prj In projects
            If prj.Id = projId Then
                Dim roles As RoleProperties() = WebServiceWrapper.GetUserVerificationRolesForProject(projId)
                For Each r In roles
                    If r.Type = role.Type AndAlso r.Name = role.Name Then
                        Dim types As List(Of ApplicationServerApi.BatchType) = WebServiceWrapper.GetAvailableBatchTypes(prj.Id, r.Type)
                        Dim t As ApplicationServerApi.BatchType
                        For Each t In types
                            If t.Id = type Then
                                openProject(prj, r, t)
                                Exit Sub
                            End If
                        Next
                    End If
                Next
            End If
        Next
        updateProjects(projects)
    End Sub

    Protected Sub RefreshButtonClicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim projects As ProjectProperties() = WebServiceWrapper.GetAvailableProjects
        updateProjects(projects)
    End Sub

    ''' <summary>
    ''' Every part of the choice is stored in UserProfile before the redirect, so the task page
    ''' reads it from the profile rather than from the URL, which carries only the token.
    ''' </summary>
    Private Sub openProject(project As ProjectProperties, role As RoleProperties, selectedBatchType As ApplicationServerApi.BatchType)
        UserProfile.ProjectProperties = project
        UserProfile.CurrentProjectName = project.Name
        UserProfile.UserRole = role
        UserProfile.BatchTypeId = selectedBatchType.Id
        UserProfile.CurrentBatchTypeName = selectedBatchType.Name
        Response.Redirect(Tools.AddTokenToUrl(Resources.NonLocalizedResources.GetTaskPath))
    End Sub

    ''' <summary>
    ''' Projects are sorted by name, and the saved project is selected if still present, else the
    ''' first one. The selection then cascades into the role and batch type combos.
    ''' </summary>
    Private Sub updateProjects(projects As ProjectProperties())
        Dim projectList As New List(Of ProjectProperties)(projects)
        projectList.Sort(AddressOf sortProjects)
        fillProjectCombo(projectList)

        If projectList.Count > 0 Then
            Dim projectIndex As Integer = 0
            ' An Id above zero is treated as a saved project.
            If UserProfile.ProjectProperties.Id > 0 Then
                Dim i As Integer
                For i = 0 To projectList.Count - 1
                    If projectList(i).Id = UserProfile.ProjectProperties.Id Then
                        projectIndex = i
                        Exit For
                    End If
                Next
                ' A VB For loop that finishes without Exit For leaves i equal to Count. Example:
                ' with three projects and no match, i is 3, so the saved project and role are
                ' cleared and index 0 stays selected.
                If i = projectList.Count Then
                    UserProfile.ProjectProperties = ProjectProperties.Empty
                    UserProfile.UserRole = Nothing
                End If
            End If

            ProjectComboBox.SelectedIndex = projectIndex
            fillRoleCombo(projectList(projectIndex).Id)
        Else
            ' With no projects, the dependent combos are emptied and updateControlsState shows the
            ' error literal.
            RoleComboBox.Items.Clear()
            BatchTypeComboBox.Items.Clear()
        End If
        updateControlsState()
    End Sub

    ''' <summary>
    ''' String.Compare uses the current culture, which InitializeCulture set from the profile
    ''' language.
    ''' </summary>
    Private Function sortProjects(x As ProjectProperties, y As ProjectProperties) As Integer
        Return String.Compare(x.Name, y.Name)
    End Function

    Private Sub fillProjectCombo(projects As List(Of ProjectProperties))
        ProjectComboBox.Items.Clear()

        Dim prj As ProjectProperties
        For Each prj In projects
            Dim prjName As String = prj.Name
            Dim prjId As Integer = prj.Id
            Dim item As New System.Web.UI.WebControls.ListItem(prjName, prjId.ToString())
            ProjectComboBox.Items.Add(item)
        Next
    End Sub

    ''' <summary>
    ''' The saved role is kept if this project still offers a role with its name. If not, the
    ''' profile role and batch type are cleared. Failing that, the previously selected text is
    ''' reused, and then index 0. The batch type combo is then refilled for the selected role's
    ''' Type.
    ''' </summary>
    Private Sub fillRoleCombo(projectId As Integer)
        Dim roles As RoleProperties() = WebServiceWrapper.GetUserVerificationRolesForProject(projectId)
        Dim currentRoleName As String = ""

        If Not UserProfile.UserRole Is Nothing Then
            Dim rp As RoleProperties
            For Each rp In roles
                ' Matching here is by Name only, unlike tryRedirectToProject, which also compares
                ' Type. With duplicate names, the last match wins, here and in the selection loop
                ' below.
                If rp.Name = UserProfile.UserRole.Name Then
                    currentRoleName = rp.Name
                End If
            Next

            If currentRoleName.Length = 0 Then
                UserProfile.UserRole = Nothing
                UserProfile.BatchTypeId = -1
            End If
        End If

        ' This fallback lets a role name carry over when the project changes, because
        ' ProjectChanged clears only the profile.
        If currentRoleName.Length = 0 AndAlso RoleComboBox.SelectedIndex >= 0 Then
            currentRoleName = RoleComboBox.SelectedItem.Text
        End If

        RoleComboBox.Items.Clear()
        Dim newIndex As Integer = 0
        Dim rpIndex As Integer = 0
        For Each rp As RoleProperties In roles
            Dim item As New System.Web.UI.WebControls.ListItem(rp.Name, rp.Serialize)
            RoleComboBox.Items.Add(item)
            If rp.Name = currentRoleName Then
                newIndex = rpIndex
            End If
            rpIndex += 1
        Next

        If roles.Length > 0 Then
            RoleComboBox.SelectedIndex = newIndex
            fillBatchTypeCombo(projectId, roles(newIndex).Type)
        Else
            BatchTypeComboBox.Items.Clear()
        End If
    End Sub

    ''' <summary>
    ''' This follows the same pattern as fillRoleCombo. The saved batch type is found by Id, while
    ''' the fallback to the previous selection matches by display name.
    ''' </summary>
    Private Sub fillBatchTypeCombo(projectId As Integer, roleType As Integer)
        Dim batchTypes As List(Of ApplicationServerApi.BatchType) = WebServiceWrapper.GetAvailableBatchTypes(projectId, roleType)
        batchTypes.Sort(AddressOf sortBatchTypes)
        Dim currentBatchTypeName As String = ""

        If UserProfile.BatchTypeId >= 0 Then
            Dim rp As ApplicationServerApi.BatchType
            For Each rp In batchTypes
                If rp.Id = UserProfile.BatchTypeId Then
                    currentBatchTypeName = rp.Name
                End If
            Next

            If currentBatchTypeName.Length = 0 Then
                UserProfile.BatchTypeId = -1
            End If
        End If

        If currentBatchTypeName.Length = 0 AndAlso BatchTypeComboBox.SelectedIndex >= 0 Then
            currentBatchTypeName = BatchTypeComboBox.SelectedItem.Text
        End If

        BatchTypeComboBox.Items.Clear()
        Dim newIndex As Integer = 0
        Dim rpIndex As Integer = 0
        For Each rp As ApplicationServerApi.BatchType In batchTypes
            Dim rpName As String = rp.Name
            Dim rpId As Integer = rp.Id
            Dim item As New System.Web.UI.WebControls.ListItem(rpName, rpId.ToString)
            BatchTypeComboBox.Items.Add(item)
            If rp.Name = currentBatchTypeName Then
                newIndex = rpIndex
            End If
            rpIndex += 1
        Next

        ' With no batch types, the cleared combo has no selection, so updateControlsState disables
        ' SelectButton.
        If batchTypes.Count > 0 Then
            BatchTypeComboBox.SelectedIndex = newIndex
        End If
    End Sub

    ''' <summary>
    ''' Selecting is allowed only when all three combos have a selection. An empty combo is
    ''' disabled.
    ''' </summary>
    Private Sub updateControlsState()
        SelectButton.Enabled = (ProjectComboBox.SelectedIndex >= 0 AndAlso BatchTypeComboBox.SelectedIndex >= 0 AndAlso RoleComboBox.SelectedIndex >= 0)
        ProjectComboBox.Enabled = Not (ProjectComboBox.Items.Count = 0)
        BatchTypeComboBox.Enabled = Not (BatchTypeComboBox.Items.Count = 0)
        RoleComboBox.Enabled = Not (RoleComboBox.Items.Count = 0)
        ErrorMessageLiteral.Visible = ProjectComboBox.Items.Count = 0
    End Sub

    ''' <summary>
    ''' Id -1 sorts first, Id 0 next, and the rest by name. Example: {5 "Alpha", 0 "Zeta", -1
    ''' "Beta"} sorts to -1, 0, 5 regardless of names.
    ''' </summary>
    Private Function sortBatchTypes(x As ApplicationServerApi.BatchType, y As ApplicationServerApi.BatchType) As Integer
        If x.Id = -1 Then
            If y.Id = -1 Then
                Return 0
            Else
                Return -1
            End If
        ElseIf y.Id = -1 Then
            Return 1
        ElseIf x.Id = 0 Then
            If y.Id = 0 Then
                Return 0
            Else
                Return -1
            End If
        ElseIf y.Id = 0 Then
            Return 1
        End If

        Return String.Compare(x.Name, y.Name)
    End Function
End Class
