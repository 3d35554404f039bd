' This ASP.NET page shows an operator how many verification tasks are waiting and offers one
' button that either refreshes that count or opens a task for verification. Page_Load checks the
' request: user id, stations when customization is on, token, project and role. It then issues a
' new token and opens a web service session, which Page_Unload closes unless a task was opened. On
' the first load openProject opens the project and stores the page title in view state, and
' postbacks restore that title. showTaskInfo sets the button's command, and getTaskButton_Command
' acts on it.
Imports System.Configuration
Imports System.IO
Imports System.Web
Imports System.Web.SessionState
Imports Torlatix.WelleLia.WebStations.ApplicationServerApi
Imports Torlatix.WelleLia.WebStations.DataVerification

Partial Class GetTask
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState
    ''' <summary>
    ''' These command names are also resource keys for the button caption in showTaskInfo, so
    ''' renaming them needs matching resource entries.
    ''' </summary>
    Public Const StartVerificationCommand As String = "StartVerification"
    Public Const UpdateCommand As String = "Update"

    ' ReSharper disable once MemberCanBePrivate.Global
    Protected ReadOnly Property Profile As System.Web.Profile.DefaultProfile
        Get
            Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    ' ReSharper disable once UnusedMember.Global
    Protected ReadOnly Property ApplicationInstance As ASP.global_asax
        Get
            Return CType(Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property

    ''' <summary>
    ''' The UI culture keeps the profile's name as it is. Only the formatting culture maps zh-Hans
    ''' to zh-CN before building a specific culture.
    ''' </summary>
    Protected Overrides Sub InitializeCulture()
        Dim language = UserProfile.UserLanguage
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(language)
        If language = "zh-Hans" Then
            language = "zh-CN"
        End If
        System.Threading.Thread.CurrentThread.CurrentCulture =
            System.Globalization.CultureInfo.CreateSpecificCulture(language)
        MyBase.InitializeCulture()
    End Sub

    ''' <summary>
    ''' After saving the language, the page redirects to itself so the next request's
    ''' InitializeCulture applies it. An empty selection changes nothing.
    ''' </summary>
    Protected Sub languageCombo_IndexChanged(sender As Object, e As EventArgs)
        Dim selectedLanguage As String = languageCombo.SelectedItem.Value
        If Not String.IsNullOrEmpty(selectedLanguage) Then
            UserProfile.UserLanguage = selectedLanguage
            Response.Redirect(Tools.AddTokenToUrl(Resources.NonLocalizedResources.GetTaskPath))
        End If
    End Sub

    ''' <summary>
    ''' Runs after every request and closes the session opened in Page_Load, unless a successful
    ''' StartVerification cleared the flag.
    ''' </summary>
    Protected Sub Page_Unload(sender As Object, e As EventArgs)
        If _shouldCloseSession Then
            WebServiceWrapper.CloseSession()
        End If
    End Sub

    Protected Sub Page_Load(sender As Object, e As EventArgs)
        AddHandler Page.Error, AddressOf Tools.Page_Error

        If Not WebServiceWrapper.CheckUserId() Then
            Response.Redirect(Resources.NonLocalizedResources.LoginPath)
            Return
        End If

        ' With customization on, a user with no available stations goes back to login.
        If String.Equals(ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString,
            StringComparison.OrdinalIgnoreCase) Then
            If String.IsNullOrEmpty(UserProfile.StationsAvailable) Then
                Response.Redirect(Resources.NonLocalizedResources.LoginPath)
            End If
        End If

        If Not Tools.CheckToken(Request) Then
            Response.Redirect(Resources.NonLocalizedResources.LoginPath)
        End If

        ' A new token is generated on every request that passes the checks above.
        UserProfile.UserToken = Tools.GenerateUniqueUserToken()

        ' A missing project, a missing role or a role the service rejects sends the user to
        ' project selection.
        If UserProfile.ProjectProperties.IsEmpty OrElse UserProfile.UserRole Is Nothing OrElse Not WebServiceWrapper.CheckUserRole() Then
            Response.Redirect(Tools.AddTokenToUrl(Resources.NonLocalizedResources.SelectProjectPathWithoutRedirect))
            Return
        End If

        ' Any previously opened session is closed before a new one is opened, with a half-second
        ' pause between.
        WebServiceWrapper.TryCloseLastOpenedSession()
        ' If the setting is missing, the client script receives "0".
        mainBody.Attributes("userIdleTimeout") = If(ConfigurationManager.AppSettings("UserIdleTimeout"), "0")
        mainBody.Attributes("onbeforeunload") = "showWaitCursor();"
        mainBody.Attributes("onunload") = "showWaitCursor();"
        Response.Cache.SetCacheability(HttpCacheability.NoCache)
        System.Threading.Thread.Sleep(500)
        WebServiceWrapper.OpenSession()

        ' openProject runs only on the first load. A postback takes its title from view state and
        ' must still have a valid session, or it is redirected with InvalidSession.
        If Not Page.IsPostBack Then
            languageCombo.SelectedValue = UserProfile.UserLanguage
            openProject()
        Else
            Me.Title = ViewState("ProjectPageTitle").ToString()
            If Not WebServiceWrapper.IsCurrentSessionValid() Then
                Tools.CurrentErrorType = ErrorType.InvalidSession
                Response.Redirect(Tools.AddTokenToUrl(Resources.NonLocalizedResources.SelectProjectPathWithoutRedirect))
                Return
            End If
        End If
        ' A CannotEndTask error is shown once as an alert and then reset, so later loads do not
        ' repeat it.
        If Tools.CurrentErrorType = ErrorType.CannotEndTask Then
            mainBody.Attributes("onload") = "pageLoaded(); window.alert('" + Me.GetLocalResourceObject("CannotEndTask").ToString + "');"
            Tools.CurrentErrorType = ErrorType.NoError
        Else
            mainBody.Attributes("onload") = "pageLoaded();"
        End If

        getTaskButton.Focus()
        operatorLabel.Text = String.Format(Resources.GlobalResources.OperatorPrompt, UserProfile.FullName)
        projectLabel.Text = String.Format(Resources.GlobalResources.ProjectPrompt, UserProfile.ProjectProperties.Name)

        ' If GetTask.js exists in the application base directory, the standard header and footer
        ' are hidden and that script is appended to the body.
        If String.Equals(ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString,
            StringComparison.OrdinalIgnoreCase) Then
            Dim directoryInfo As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            If directoryInfo.GetFiles("GetTask.js").Length > 0 Then
                headerDiv.Visible = False
                headerUnderline.Visible = False
                footerDiv.Visible = False
                Dim script As New System.Web.UI.HtmlControls.HtmlGenericControl("script")
                script.Attributes.Add("type", "text/javascript")
                script.Attributes.Add("src", "GetTask.js")
                mainBody.Controls.Add(script)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The session and project are closed only when a project is set.
    ''' </summary>
    Protected Sub logOffButton_Clicked(sender As Object, e As EventArgs)
        If Not UserProfile.ProjectProperties.IsEmpty Then
            WebServiceWrapper.CloseSessionAndProject()
        End If
        Response.Redirect(Resources.NonLocalizedResources.LoginPath)
    End Sub

    Protected Sub selectProjectButton_Clicked(sender As Object, e As EventArgs)
        WebServiceWrapper.CloseSessionAndProject()
        Tools.CurrentErrorType = ErrorType.ForcedSelectProject
        Response.Redirect(Tools.AddTokenToUrl(Resources.NonLocalizedResources.SelectProjectPathWithoutRedirect))
    End Sub

    ''' <summary>
    ''' CommandName comes from showTaskInfo. On success, StartVerification keeps the session open
    ''' for the verification page. On failure it shows an encoded alert, using the NoActiveTasks
    ''' text when the service gave no message, and then refreshes the count.
    ''' </summary>
    Protected Sub getTaskButton_Command(sender As Object, e As System.Web.UI.WebControls.CommandEventArgs)
        Select Case e.CommandName
            Case UpdateCommand
                showTaskInfo()
            Case StartVerificationCommand
                Dim errorString = ""
                Dim result = WebServiceWrapper.TryOpenTask(errorString)
                If result Then
                    _shouldCloseSession = False
                    Response.Redirect(Tools.AddTokenToUrl(Resources.NonLocalizedResources.VerificationPath))
                Else
                    If String.IsNullOrEmpty(errorString) Then
                        errorString = Me.GetLocalResourceObject("NoActiveTasks").ToString
                    End If
                    mainBody.Attributes("onload") = "pageLoaded(); window.alert('" + HttpUtility.JavaScriptStringEncode(errorString) + "');"
                    showTaskInfo()
                End If
            Case Else
                ' Any other command fails the argument assertion.
                Assertions.ArgumentValid(False)
        End Select
    End Sub

    ''' <summary>
    ''' True by default, so each request closes its session unless a task was opened.
    ''' </summary>
    Private _shouldCloseSession As Boolean = True

    ''' <summary>
    ''' If the project cannot be opened, the project name is kept in Session for the selection page,
    ''' SessionId is reset to 0 and the user is redirected.
    ''' </summary>
    Private Sub openProject()
        If UserProfile.ProjectProperties.IsEmpty Then
            Response.Redirect(Tools.AddTokenToUrl(Resources.NonLocalizedResources.SelectProjectPathWithoutRedirect))
            Return
        End If
        If Not WebServiceWrapper.TryOpenSessionAndProject() Then
            Tools.CurrentErrorType = ErrorType.CannotOpenProject
            Session("InvalidProjectName") = UserProfile.ProjectProperties.Name
            UserProfile.SessionId = 0
            Response.Redirect(Tools.AddTokenToUrl(Resources.NonLocalizedResources.SelectProjectPathWithoutRedirect))
            Return
        End If

        Title = String.Format(Me.GetLocalResourceObject("PageTitle").ToString(), UserProfile.ProjectProperties.Name)
        ' Stored so postbacks, which skip openProject, can restore the title.
        ViewState("ProjectPageTitle") = Title
        showTaskInfo()
    End Sub

    ''' <summary>
    ''' A count of zero or less is treated as 1 when the user's current task is at the verification
    ''' stage, so that task can still be resumed. For example, count 0 with a verification task
    ''' gives the StartVerification caption and HasTasks with 1. A count of 3 gives HasTasks with 3,
    ''' and no task gives Update and NoTasks.
    ''' </summary>
    Private Sub showTaskInfo()
        Dim tasksCount = WebServiceWrapper.GetTaskCount()
        If tasksCount <= 0 Then
            Dim currentTask = WebServiceWrapper.GetTaskInfo(UserProfile.TaskId)
            If currentTask IsNot Nothing AndAlso currentTask.StageType = StageTypeWeb.StageTypeWebRemoting.StageTypeVerification Then
                tasksCount = 1
            End If
        End If
        getTaskButton.Text = Me.GetLocalResourceObject(If(tasksCount > 0, StartVerificationCommand, UpdateCommand)).
            ToString
        getTaskButton.CommandName = If(tasksCount > 0, StartVerificationCommand, UpdateCommand)
        If tasksCount > 0 Then
            taskInfoLiteral.Text = [String].Format(Me.GetLocalResourceObject("HasTasks").ToString(), tasksCount)
        Else
            taskInfoLiteral.Text = Me.GetLocalResourceObject("NoTasks").ToString()
        End If
    End Sub

End Class
