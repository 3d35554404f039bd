' Serves the verification page. On load it sends users who fail the id, station or token checks to
' the switch-user page, and records the requested batch and its task in UserProfile. It then
' writes the values the client script needs as attributes on the body element, and may add a
' customization script. The user's language is set before any resources are read.
' getApplicationServerUrl works out the application server's base URL from the configuration or
' from the request URL. mainBody has to be assigned by the tree-building subclass before Page_Load
' runs.
Imports System.IO
Imports Resources.NonLocalizedResources
Imports Torlatix.WelleLia.WebStations.Verification

Imports System.Configuration
Imports System.Web

Public Class Verification
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected mainForm As Global.System.Web.UI.HtmlControls.HtmlForm

    Protected mainBody As Global.System.Web.UI.HtmlControls.HtmlGenericControl

    Protected Overrides Sub InitializeCulture()
        ' The user's language goes in first, so the base call and the later resource lookups use
        ' it.
        Tools.SetUserLanguage()
        MyBase.InitializeCulture()
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        AddHandler Me.Page.Error, AddressOf Tools.Page_Error
        ' No-cache plus no-store means each visit runs the checks below, rather than showing a
        ' stored copy.
        Response.Cache.SetCacheability(HttpCacheability.NoCache)
        Response.Cache.SetNoStore()
        mainBody.Attributes.Item("onload") = "pageLoaded()"
        ' If() falls back to "0" only when the setting is absent, not when it is an empty string.
        mainBody.Attributes.Item("userIdleTimeout") = If(ConfigurationManager.AppSettings("UserIdleTimeout"), "0")

        If Not WebServiceWrapper.CheckUserId() Then
            ' Redirect with one argument ends the response, so the code below does not run after
            ' any of these redirects.
            Response.Redirect(SwitchUserPagePath)
            Exit Sub
        End If

        ' Both conditions must hold: customization is enabled (compared to "true" ignoring case)
        ' and the profile lists no stations.
        If String.Equals(ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) AndAlso String.IsNullOrEmpty(UserProfile.StationsAvailable) Then
            Response.Redirect(SwitchUserPagePath)
        End If

        If Not Tools.CheckToken(Request, False) Then
            Response.Redirect(SwitchUserPagePath)
        End If

        ' A fresh token is made on each load. fillAttributes writes it out when hashed page access
        ' is on.
        UserProfile.UserToken = Tools.GenerateUniqueUserToken()

        WebServiceWrapper.TryCloseLastOpenedSession()

        Dim batchIdString = Request.QueryString("batchId")
        ' Throws if batchId is missing or not a whole number. For example, "42" becomes 42.
        Dim batchId = Integer.Parse(batchIdString)
        UserProfile.CurrentBatchId = batchId.ToString

        Dim taskId = WebServiceWrapper.FindTaskId(batchId)
        ' A value of zero or less means no task was found, so the user goes back to the task page
        ' with their token.
        If taskId <= 0 Then
            Response.Redirect(Tools.AddTokenToUrl(GetTaskPagePath))
            Return
        End If

        UserProfile.CurrentTaskId = taskId

        ' Must come after CurrentTaskId is set, because fillAttributes reads it.
        fillAttributes(batchId)

        If String.Equals(ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) Then
            Dim dir As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)

            ' Looks only in the application's base directory. The script tag is appended after the
            ' form, at the end of the body.
            If dir.GetFiles("Verification.js").Length > 0 Then
                mainBody.Attributes(EnableCustomizationAttribute) = HttpUtility.HtmlEncode("true")

                Dim script As New System.Web.UI.HtmlControls.HtmlGenericControl("script")
                script.Attributes.Add("type", "text/javascript")
                script.Attributes.Add("src", "Verification.js")
                mainBody.Controls.Add(script)
            End If
        End If
    End Sub

    Private Sub fillAttributes(ByVal batchId As Integer)
        mainBody.Attributes.Item(SessionIdAttribute) = "0"
        mainBody.Attributes.Item(ProjectIdAttribute) = UserProfile.CurrentProjectId.ToString
        mainBody.Attributes.Item(ProjectGuidAttribute) = HttpUtility.HtmlEncode(UserProfile.CurrentProjectGuid)

        mainBody.Attributes.Item(BatchIdAttribute) = batchId.ToString
        mainBody.Attributes.Item(BatchTypeIdAttribute) = WebServiceWrapper.GetBatchTypeId().ToString
        mainBody.Attributes.Item(TaskIdAttribute) = UserProfile.CurrentTaskId.ToString
        mainBody.Attributes.Item(ApplicationServerUrlAttribute) = HttpUtility.HtmlEncode(getApplicationServerUrl())

        ' Custom authentication is on only when the user has an auth ticket or a password and the
        ' setting is "true". For example, an empty ticket, password "x" and setting "TRUE" give
        ' True.
        Dim useCustomAuth As Boolean = ((UserProfile.AuthTicket.Length > 0) OrElse (UserProfile.CurrentUserPass.Length > 0)) AndAlso _
                                       (Boolean.TrueString.Equals(ConfigurationManager.AppSettings(UseCustomAuthentication), StringComparison.OrdinalIgnoreCase))
        mainBody.Attributes.Item(UseCustomAuthenticationAttribute) = useCustomAuth.ToString()


        ' Falls back to "false" when the setting is absent.
        mainBody.Attributes.Item(UseCustomFormLayoutAttribute) = HttpUtility.HtmlEncode(If(ConfigurationManager.AppSettings(UseCustomFormLayout), "false"))

        mainBody.Attributes.Item(DatabaseGuidAttribute) = HttpUtility.HtmlEncode(UserProfile.ApplicationServerDatabaseGuid)
        mainBody.Attributes.Item(MachineNameAttribute) = HttpUtility.HtmlEncode(Request.UserHostName)
        mainBody.Attributes.Item(UserIdAttribute) = UserProfile.CurrentUserId.ToString()
        mainBody.Attributes.Item(ProjectNameAttribute) = HttpUtility.HtmlEncode(UserProfile.GetCurrentProject().Name)
        mainBody.Attributes.Item(LanguageAttribute) = UserProfile.CurrentUserLanguage

        mainBody.Attributes.Item(StageTypeAttribute) = WebServiceWrapper.GetTaskInformation(UserProfile.CurrentTaskId).StageType.ToString()

        ' With hashed access, the fresh token from Page_Load is used; otherwise
        ' Tools.UserTokenParameter is.
        mainBody.Attributes.Item(UserTokenAttribute) = If(Tools.UseHashedPageAccess(), UserProfile.UserToken, Tools.UserTokenParameter)

        Dim dvDocumentIds = Request.QueryString("dvDocumentIds")
        ' The attribute is written only when the query holds a non-empty value; otherwise it is
        ' left out.
        If Not String.IsNullOrEmpty(dvDocumentIds) Then
            mainBody.Attributes.Item(DvDocumentsIdsAttribute) = dvDocumentIds
        End If
    End Sub

    Private Function getApplicationServerUrl() As String
        ' The setting must be present, because calling Equals on Nothing throws
        ' NullReferenceException.
        Dim appServerHard = ConfigurationManager.AppSettings(ApplicationServerHost)
        If Not appServerHard.Equals("localhost", StringComparison.OrdinalIgnoreCase) Then
            Return Request.Url.Scheme & Uri.SchemeDelimiter & appServerHard
        End If
        Dim lastSlash = Request.Url.AbsoluteUri.LastIndexOf("/"c)
        Tools.ArgumentAssert(lastSlash > 0)

        Dim prevSlash = Request.Url.AbsoluteUri.LastIndexOf("/"c, lastSlash - 1)
        Tools.ArgumentAssert(prevSlash > 0)
        Dim subPath = Request.Url.AbsoluteUri.Substring(prevSlash + 1, lastSlash - prevSlash - 1)

        If subPath.Equals("verificationserver", StringComparison.OrdinalIgnoreCase) Then
            ' This checks the whole URI string, not just the host part.
            If Request.Url.AbsoluteUri.Contains("localhost") Then
                Return Request.Url.Scheme & Uri.SchemeDelimiter & "localhost"
            Else
                Return Request.Url.Scheme & Uri.SchemeDelimiter & Server.MachineName
            End If
        Else
            Dim SeparateServerAppSpecifiedUrl = Request.Url.AbsoluteUri.Substring(0, prevSlash)
            Return SeparateServerAppSpecifiedUrl.Substring(0, SeparateServerAppSpecifiedUrl.LastIndexOf("/"c))
        End If
    End Function

    Protected Shadows ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    ''' <summary>
    ''' The cast fails if the application instance is not Global_asax.
    ''' </summary>
    Protected Shadows ReadOnly Property ApplicationInstance() As ASP.Global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, ASP.Global_asax)
        End Get
    End Property
End Class
