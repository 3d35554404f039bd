Imports System.Threading
Imports System.Configuration
Imports Torlatix.WelleLia.WebStations.Verification
Imports Resources
Imports System.Globalization
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.IO
Imports System.Web.UI.HtmlControls

''' <summary>
''' Server half of the scanning station page. Page_Load runs the access checks, then writes the
''' settings the client script needs as attributes on the body element. Only then does the browser's
''' pageLoaded() handler start.
''' </summary>
Public Class Scanning
    Inherits System.Web.UI.Page
    Implements IRequiresSessionState


    ''' <summary>
    ''' Names of the HTML attributes on the body element. Page_Load uses some of these keys to hand
    ''' session and configuration values to the client script.
    ''' </summary>
    Public Const ApplicationServerAttribute As String = "applicationServer"
    Public Const UseCustomAuthenticationAttribute As String = "useCustomAuthentication"
    Public Const UserNameAttribute As String = "userName"
    Public Const SessionIdAttribute As String = "sessionId"
    Public Const ProjectGuidAttribute As String = "projectGuid"
    Public Const ProjectIdAttribute As String = "projectId"
    Public Const ProjectNameAttribute As String = "projectName"
    Public Const TaskIdAttribute As String = "taskId"
    Public Const TaskCommentAttribute As String = "taskComment"
    Public Const BatchIdAttribute As String = "batchId"
    Public Const UserMachineAttribute As String = "userMachine"
    Public Const UserIdAttribute As String = "userId"
    Public Const LanguageAttribute As String = "curLanguage"
    Public Const ScanningAttribute As String = "scanning"
    Public Const TagAttribute As String = "scanTag"
    Public Const VerificationAvailableAttribute As String = "verificationAvailable"
    Public Const ScanningProjectGUIDAttribute As String = "scanningProjectGUID"
    Public Const ScanningBatchTypeAttribute As String = "scanningBatchType"
    Public Const UserTitleAttribute As String = "userTitle"
    Public Const CreateBatchParamsAttribute As String = "createBatchParams"

    ''' <summary>
    ''' Protected fields are bound by ASP.NET to the markup controls whose IDs match, so each name
    ''' must stay equal to its control ID.
    ''' </summary>
    Protected mainForm As HtmlForm
    Protected mainBody As HtmlGenericControl

    ''' <summary>
    ''' Runs before the controls load. The UI culture takes the stored language as is, but
    ''' CurrentCulture needs a specific culture for number and date formatting. The neutral
    ''' "zh-Hans" is therefore mapped to "zh-CN" first, giving UI culture zh-Hans and formatting
    ''' culture zh-CN. The base call stays last so it sees both cultures already set.
    ''' </summary>
    Protected Overrides Sub InitializeCulture()
        Dim curCulture As String = UserProfile.CurrentUserLanguage

        Thread.CurrentThread.CurrentUICulture = New CultureInfo(curCulture)

        If curCulture = "zh-Hans" Then
            curCulture = "zh-CN"
        End If

        Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture(curCulture)

        MyBase.InitializeCulture()
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        ' No caching, so each visit runs the checks below again and gets a fresh user token.
        Response.Cache.SetCacheability(HttpCacheability.NoCache)

        AddHandler Page.Error, AddressOf Tools.Page_Error

        ' The user's plugin setting wins unless it is "Default", which defers to the
        ' application-wide PluginMode setting. For example, user "Default" with config
        ' "WithoutScanning" leads to the redirect below.
        Dim plugins = UserProfile.CurrentUserPlugins

        If String.Equals(plugins, "Default", StringComparison.OrdinalIgnoreCase) Then
            plugins = ConfigurationManager.AppSettings("PluginMode")
        End If

        If Not String.IsNullOrEmpty(plugins) AndAlso String.Equals(plugins, "WithoutScanning", StringComparison.OrdinalIgnoreCase) Then
            ' Response.Redirect with a single argument ends the request, so none of the later code
            ' runs after any of the redirects in this method.
            Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.ScanningWithoutPluginPath))
        End If

        mainBody.Attributes("onload") = "pageLoaded()"
        ' A missing UserIdleTimeout setting is sent to the client as "0".
        mainBody.Attributes("userIdleTimeout") = If(ConfigurationManager.AppSettings("UserIdleTimeout"), "0")

        ' Three guards in order: a valid user id, at least one available station when
        ' customization is on, and a valid token. Failing any of them sends the user to the
        ' switch-user page.
        If Not WebServiceWrapper.CheckUserId() Then
            Response.Redirect(NonLocalizedResources.SwitchUserPagePath)
        End If

        If String.Equals(ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) AndAlso String.IsNullOrEmpty(UserProfile.StationsAvailable) Then
            Response.Redirect(NonLocalizedResources.SwitchUserPagePath)
        End If

        If Not Tools.CheckToken(Request, True) Then
            Response.Redirect(NonLocalizedResources.SwitchUserPagePath)
        End If

        ' A new token is issued only after the old one passed CheckToken. It is written into the
        ' page below when hashed page access is on.
        UserProfile.UserToken = Tools.GenerateUniqueUserToken()


        mainBody.Attributes(LanguageAttribute) = UserProfile.CurrentUserLanguage
        mainBody.Attributes(ScanningAttribute) = True.ToString()
        mainBody.Attributes(ApplicationServerAttribute) = HttpUtility.HtmlEncode(getApplicationServerUrl())
        mainBody.Attributes(ProjectNameAttribute) = HttpUtility.HtmlEncode(UserProfile.GetCurrentProject().Name)

        ' Custom authentication is used only when the user has a non-empty auth ticket or password
        ' and the UseCustomAuthentication setting reads "True" in any letter case.
        Dim useCustomAuthentication As Boolean = (UserProfile.AuthTicket.Length > 0 OrElse UserProfile.CurrentUserPass.Length > 0) AndAlso Boolean.TrueString.Equals(ConfigurationManager.AppSettings(NonLocalizedResources.UseCustomAuthentication), StringComparison.OrdinalIgnoreCase)
        mainBody.Attributes(UseCustomAuthenticationAttribute) = useCustomAuthentication.ToString()

        ' This page always tells the client that verification is not available.
        mainBody.Attributes(VerificationAvailableAttribute) = HttpUtility.HtmlEncode("false")
        mainBody.Attributes(ScanningProjectGUIDAttribute) = HttpUtility.HtmlEncode(UserProfile.CurrentProjectGuid)
        ' With hashed page access, the token attribute stays empty until a previous token exists,
        ' and then carries the new one. Otherwise it carries Tools.UserTokenParameter.
        mainBody.Attributes(NonLocalizedResources.UserTokenAttribute) = If(Tools.UseHashedPageAccess(), If(String.IsNullOrEmpty(UserProfile.PrevUserToken), "", UserProfile.UserToken), Tools.UserTokenParameter)

        ' CreateBatchParams is handed over once: it is copied into the page, then cleared so a
        ' reload does not replay it.
        If Not String.IsNullOrEmpty(UserProfile.CreateBatchParams) Then
            mainBody.Attributes(CreateBatchParamsAttribute) = UserProfile.CreateBatchParams
            UserProfile.CreateBatchParams = ""
        End If

        ' With customization on, a Scanning.js file in the application base directory turns on the
        ' customization flag. A script element for it is appended after the body's existing
        ' children, so it loads after the markup scripts.
        If String.Equals(ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) Then
            Dim dirInfo As DirectoryInfo = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            Dim files As FileInfo() = dirInfo.GetFiles("Scanning.js")
            If files.Length > 0 Then
                mainBody.Attributes(NonLocalizedResources.EnableCustomizationAttribute) = HttpUtility.HtmlEncode("true")
                Dim fileLink As HtmlGenericControl = New HtmlGenericControl("script")
                fileLink.Attributes.Add("type", "text/javascript")
                fileLink.Attributes.Add("src", "Scanning.js")
                mainBody.Controls.Add(fileLink)
            End If
        End If
    End Sub

    Private Function getApplicationServerUrl() As String
        Dim applicationServer = ConfigurationManager.AppSettings(NonLocalizedResources.ApplicationServerHost)
        If Not applicationServer.Equals("localhost", StringComparison.OrdinalIgnoreCase) Then
            Return Request.Url.Scheme & "://" & applicationServer
        End If

        Dim lastSlashIndx = Request.Url.AbsoluteUri.LastIndexOf("/"c)
        ' The request URL must hold a slash after position 0 for the folder extraction below.
        Tools.ArgumentAssert(lastSlashIndx > 0)

        ' The backward search starts just before the last slash, so it finds the slash in front of
        ' the page's folder.
        Dim secondLastSlashIndx = Request.Url.AbsoluteUri.LastIndexOf("/"c, lastSlashIndx - 1)
        Tools.ArgumentAssert(secondLastSlashIndx > 0)

        Dim appFolder = Request.Url.AbsoluteUri.Substring(secondLastSlashIndx + 1, lastSlashIndx - secondLastSlashIndx - 1)
        ' Under a "verificationserver" folder, the request path and port are dropped. The host
        ' becomes "localhost" if the URL contains that word anywhere, and otherwise the server's
        ' machine name.
        If appFolder.Equals("verificationserver", StringComparison.OrdinalIgnoreCase) Then
            If Request.Url.AbsoluteUri.Contains("localhost") Then
                Return Request.Url.Scheme & "://localhost"
            Else
                Return Request.Url.Scheme & "://" & Server.MachineName
            End If
        End If

        Dim webstationsUrl = Request.Url.AbsoluteUri.Substring(0, secondLastSlashIndx)
        Return webstationsUrl.Substring(0, webstationsUrl.LastIndexOf("/"c))
    End Function
End Class

'''<summary>
'''This page is for performing custom server actions.
'''</summary>
Public Class ServerAction
    Inherits System.Web.UI.Page
    Implements IRequiresSessionState

    Protected mainForm As HtmlForm

    ''' <summary>
    ''' Reads the whole raw request body and splits it on the separator characters from the
    ''' resources. Piece 1 names the action and piece 3 is its argument; pieces 0 and 2 are ignored.
    ''' For pieces "", "CheckRulesForDocument", "", "42", checkRules("42") runs. A short body, an
    ''' unknown name or a bad number throws and is logged by the Catch.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Response.Cache.SetCacheability(HttpCacheability.NoCache)

            Dim body As String = Nothing
            Using requestStream As Stream = Request.InputStream
                Using reader As StreamReader = New StreamReader(requestStream)
                    body = reader.ReadToEnd()
                End Using
            End Using

            Dim parts As String() = body.Split(NonLocalizedResources.ServerActionBodySeparators.ToCharArray())

            ' Enum.Parse is case-sensitive for names but also accepts numeric strings. Numbers can
            ' produce values that doAction's Case Else has to handle.
            Dim actionType = DirectCast([Enum].Parse(GetType(ServerActionType), parts(1)), ServerActionType)
            Dim actionArgument = parts(3)

            doAction(actionType, actionArgument)

            ' Cookies are cleared on both the success and the failure path, so this response never
            ' sets cookies.
            HttpContext.Current.Response.Cookies.Clear()
        Catch ex As Exception
            WebServiceWrapper.AddExceptionToEventLog(ex)
            HttpContext.Current.Response.Cookies.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Sends each known action to its handler. Any other enum value goes to
    ''' Tools.ArgumentAssert(False).
    ''' </summary>
    Private Sub doAction(ByVal actionType As ServerActionType, ByVal argument As String)
        Select Case actionType
            Case ServerActionType.CheckRulesForDocument
                checkRules(argument)
            Case ServerActionType.FinishRuleCheck
                finishRuleCheck(argument)
            Case ServerActionType.CheckErrorsForBatch
                checkErrorsForBatch(argument)
            Case ServerActionType.FinishBatchErrorCheck
                finishBatchErrorCheck(argument)
            Case Else
                Tools.ArgumentAssert(False)
        End Select
    End Sub

    ''' <summary>
    ''' Parses the document id and starts a rule check. The service returns the request id through a
    ''' ByRef argument. The id and the integer status are written as mainForm attributes, so the
    ''' client reads them from the rendered form.
    ''' </summary>
    Private Sub checkRules(ByVal argument As String)
        Dim documentId = Int32.Parse(argument)

        Dim outRequestId As Integer
        Dim requestStatus = WebServiceWrapper.CheckRules(documentId, outRequestId)

        mainForm.Attributes(NonLocalizedResources.RequestIdParameter) = outRequestId.ToString()
        mainForm.Attributes(NonLocalizedResources.RequestStatusParameter) = (CInt(requestStatus)).ToString()
    End Sub

    ''' <summary>
    ''' Expects "requestId errorsCount" separated by a single space. For example, "17 3" calls
    ''' FinishRuleChecking(17, 3). Parse and service failures are swallowed here and never reach the
    ''' Page_Load log, unlike failures in checkRules.
    ''' </summary>
    Private Sub finishRuleCheck(ByVal argument As String)
        Try
            Dim args = argument.Split(" "c)

            Dim requestId = Int32.Parse(args(0))
            Dim errorsCount = Int32.Parse(args(1))

            WebServiceWrapper.FinishRuleChecking(requestId, errorsCount)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Passes the batch id to the same WebServiceWrapper.CheckRules call that checkRules uses. It
    ''' reports the request id and status through the same mainForm attributes.
    ''' </summary>
    Private Sub checkErrorsForBatch(ByVal argument As String)
        Dim batchId = Int32.Parse(argument)

        Dim outRequestId As Integer
        Dim requestStatus = WebServiceWrapper.CheckRules(batchId, outRequestId)

        mainForm.Attributes(NonLocalizedResources.RequestIdParameter) = outRequestId.ToString()
        mainForm.Attributes(NonLocalizedResources.RequestStatusParameter) = (CInt(requestStatus)).ToString()
    End Sub

    ''' <summary>
    ''' Parses the same "requestId errorsCount" form as finishRuleCheck and calls the same
    ''' FinishRuleChecking, also swallowing any failure.
    ''' </summary>
    Private Sub finishBatchErrorCheck(ByVal argument As String)
        Try
            Dim args = argument.Split(" "c)

            Dim requestId = Int32.Parse(args(0))
            Dim errorsCount = Int32.Parse(args(1))

            WebServiceWrapper.FinishRuleChecking(requestId, errorsCount)
        Catch
        End Try
    End Sub

End Class

''' <summary>
''' This page is for installing Silverlight
''' </summary>
Public Class UpgradeSilverlight
    Inherits System.Web.UI.Page
    Implements IRequiresSessionState

    ''' <summary>
    ''' Header table rows that Page_Load hides when a customization script is present.
    ''' </summary>
    Protected headerImage As HtmlTableRow
    Protected headerSubimage As HtmlTableRow
    Protected headerUnderline As HtmlTableRow
    Protected mainForm As HtmlForm
    Protected mainBody As HtmlGenericControl

    ''' <summary>
    ''' The user's language is applied through Tools.SetUserLanguage before the base culture step.
    ''' </summary>
    Protected Overrides Sub InitializeCulture()
        Tools.SetUserLanguage()

        MyBase.InitializeCulture()
    End Sub

    ''' <summary>
    ''' This page runs no user or token checks. With customization on, finding UpgradeSilverlight.js
    ''' in the base directory hides the three header rows and appends the script to the body.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        Response.Cache.SetCacheability(HttpCacheability.NoCache)

        AddHandler Page.Error, AddressOf Tools.Page_Error

        If String.Equals(ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) Then
            Dim dirInfo As DirectoryInfo = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            Dim files As FileInfo() = dirInfo.GetFiles("UpgradeSilverlight.js")
            If files.Length > 0 Then
                headerImage.Visible = False
                headerSubimage.Visible = False
                headerUnderline.Visible = False
                Dim fileLink As HtmlGenericControl = New HtmlGenericControl("script")
                fileLink.Attributes.Add("type", "text/javascript")
                fileLink.Attributes.Add("src", "UpgradeSilverlight.js")
                mainBody.Controls.Add(fileLink)
            End If
        End If
    End Sub
End Class

''' <summary>
''' Server half of the data verification page. It checks access, resolves the task for the requested
''' batch, and writes service URLs and session values onto the body for the client script.
''' </summary>
Public Class VerifyData
    Inherits System.Web.UI.Page
    Implements IRequiresSessionState

    Protected mainForm As HtmlForm
    Protected mainBody As HtmlGenericControl

    Protected Overrides Sub InitializeCulture()
        Tools.SetUserLanguage()

        MyBase.InitializeCulture()
    End Sub

    ''' <summary>
    ''' Same guard order as the scanning page, but each redirect is followed by Return, and
    ''' CheckToken is called with False instead of True.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        AddHandler Page.Error, AddressOf Tools.Page_Error

        Response.Cache.SetCacheability(HttpCacheability.NoCache)
        ' SetNoStore is added on top of NoCache, so the page is not kept in browser storage.
        Response.Cache.SetNoStore()

        mainBody.Attributes("onload") = "pageLoaded()"
        mainBody.Attributes("userIdleTimeout") = If(ConfigurationManager.AppSettings("UserIdleTimeout"), "0")

        If Not WebServiceWrapper.CheckUserId() Then
            Response.Redirect(NonLocalizedResources.SwitchUserPagePath)
            Return
        End If
        If String.Equals(ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) AndAlso String.IsNullOrEmpty(UserProfile.StationsAvailable) Then
            Response.Redirect(NonLocalizedResources.SwitchUserPagePath)
            Return
        End If
        If Not Tools.CheckToken(Request, False) Then
            Response.Redirect(NonLocalizedResources.SwitchUserPagePath)
            Return
        End If

        UserProfile.UserToken = Tools.GenerateUniqueUserToken()

        ' The batchId query value is required. A missing or non-numeric value makes Int32.Parse
        ' throw, and that reaches the Page.Error handler added above.
        Dim sBatchId As String = Request.QueryString("batchId")
        Dim batchId As Integer = Int32.Parse(sBatchId)
        UserProfile.CurrentBatchId = batchId.ToString()
        Dim taskId As Integer = WebServiceWrapper.FindTaskId(batchId)
        ' A task id of zero or less means no task was found for the batch, so the user is sent to
        ' the get-task page with the token attached.
        If taskId <= 0 Then
            Response.Redirect(Tools.AddTokenToUrl(NonLocalizedResources.GetTaskPagePath))
            Return
        End If
        ' CurrentTaskId must be set before fillAttributes, which reads it back into the TaskId
        ' attribute.
        UserProfile.CurrentTaskId = taskId
        fillAttributes(batchId)

        If String.Equals(ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) Then
            Dim dirInfo As DirectoryInfo = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            Dim files As FileInfo() = dirInfo.GetFiles("VerifyData.js")
            If files.Length > 0 Then
                mainBody.Attributes(NonLocalizedResources.EnableCustomizationAttribute) = HttpUtility.HtmlEncode("true")
                Dim fileLink As HtmlGenericControl = New HtmlGenericControl("script")
                fileLink.Attributes.Add("type", "text/javascript")
                fileLink.Attributes.Add("src", "VerifyData.js")
                mainBody.Controls.Add(fileLink)
            End If
        End If
    End Sub


    Private Sub fillAttributes(ByVal batchId As Integer)
        Dim userId As Integer = UserProfile.CurrentUserId
        mainBody.Attributes(NonLocalizedResources.UserIdAttribute) = userId.ToString()
        mainBody.Attributes(NonLocalizedResources.LanguageAttribute) = UserProfile.CurrentUserLanguage
        mainBody.Attributes(NonLocalizedResources.MachineNameAttribute) = HttpUtility.HtmlEncode(Request.UserHostName)

        Dim useCustomAuthentication As Boolean = (UserProfile.AuthTicket.Length > 0 OrElse UserProfile.CurrentUserPass.Length > 0) AndAlso Boolean.TrueString.Equals(ConfigurationManager.AppSettings(NonLocalizedResources.UseCustomAuthentication), StringComparison.OrdinalIgnoreCase)
        mainBody.Attributes(NonLocalizedResources.UseCustomAuthenticationAttribute) = useCustomAuthentication.ToString()

        Dim webServiceUrl As String = getApplicationServerUrl()
        webServiceUrl &= If(useCustomAuthentication, NonLocalizedResources.ExternalWebServiceUrl, NonLocalizedResources.WebServiceUrl)

        Dim fileServiceUrl As String = getApplicationServerUrl()
        fileServiceUrl &= If(useCustomAuthentication, NonLocalizedResources.FileServiceExternalHandlerSuffix, NonLocalizedResources.FileServiceHandlerSuffix)

        mainBody.Attributes(NonLocalizedResources.FileServiceUrlAttribute) = HttpUtility.HtmlEncode(fileServiceUrl)
        mainBody.Attributes(NonLocalizedResources.WebServiceUrlAttribute) = HttpUtility.HtmlEncode(webServiceUrl)
        mainBody.Attributes(NonLocalizedResources.ProjectIdAttribute) = UserProfile.CurrentProjectId.ToString()
        mainBody.Attributes(NonLocalizedResources.ProjectGuidAttribute) = HttpUtility.HtmlEncode(UserProfile.CurrentProjectGuid)
        mainBody.Attributes(NonLocalizedResources.ProjectNameAttribute) = HttpUtility.HtmlEncode(UserProfile.GetCurrentProject().Name)

        ' Unlike the scanning page, the new token is sent whenever hashed page access is on, even
        ' if there is no previous token.
        mainBody.Attributes(NonLocalizedResources.UserTokenAttribute) = If(Tools.UseHashedPageAccess(), UserProfile.UserToken, Tools.UserTokenParameter)

        mainBody.Attributes(NonLocalizedResources.BatchIdAttribute) = batchId.ToString()
        mainBody.Attributes(NonLocalizedResources.TaskIdAttribute) = UserProfile.CurrentTaskId.ToString()

        ' The document id list from the query string is copied only when it is present and
        ' non-empty.
        Dim dvDocumentsIds As String = Request.QueryString("dvDocumentIds")

        If Not String.IsNullOrEmpty(dvDocumentsIds) Then
            mainBody.Attributes(NonLocalizedResources.DvDocumentsIdsAttribute) = dvDocumentsIds
        End If
    End Sub

    ''' <summary>
    ''' Same derivation as Scanning.getApplicationServerUrl, written with Uri.SchemeDelimiter
    ''' ("://"). fillAttributes calls it once for each service URL.
    ''' </summary>
    Private Function getApplicationServerUrl() As String
        Dim applicationServer = ConfigurationManager.AppSettings(NonLocalizedResources.ApplicationServerHost)
        If Not applicationServer.Equals("localhost", StringComparison.OrdinalIgnoreCase) Then
            Return Request.Url.Scheme & Uri.SchemeDelimiter & applicationServer
        End If

        Dim lastSlashIndx = Request.Url.AbsoluteUri.LastIndexOf("/"c)
        Tools.ArgumentAssert(lastSlashIndx > 0)

        Dim secondLastSlashIndx = Request.Url.AbsoluteUri.LastIndexOf("/"c, lastSlashIndx - 1)
        Tools.ArgumentAssert(secondLastSlashIndx > 0)

        Dim appFolder = Request.Url.AbsoluteUri.Substring(secondLastSlashIndx + 1, lastSlashIndx - secondLastSlashIndx - 1)
        If appFolder.Equals("verificationserver", StringComparison.OrdinalIgnoreCase) Then
            If Request.Url.AbsoluteUri.Contains("localhost") Then
                Return Request.Url.Scheme & Uri.SchemeDelimiter & "localhost"
            Else
                Return Request.Url.Scheme & Uri.SchemeDelimiter & Server.MachineName
            End If
        End If

        Dim webstationsUrl = Request.Url.AbsoluteUri.Substring(0, secondLastSlashIndx)
        Return webstationsUrl.Substring(0, webstationsUrl.LastIndexOf("/"c))
    End Function
End Class
