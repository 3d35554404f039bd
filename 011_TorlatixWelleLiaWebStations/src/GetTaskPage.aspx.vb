Imports System.IO
Imports System.Threading
Imports System.Configuration
Imports System.Globalization
Imports System.Web

Imports Torlatix.WelleLia.WebStations.Verification
Imports Torlatix.WelleLia.WebStations.Verification.UserProfile

''' <summary>
'''   Represents the Get Task page.
''' </summary>
Partial Public Class GetTaskPage
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    '''   Re-defines CultureInfo, so that culture will be specified properly.
    ''' </summary>
    Protected Overrides Sub InitializeCulture()
        Dim cultureName As String = CurrentUserLanguage
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(cultureName)
        ' The UI culture keeps the neutral name for resource lookup. Only the formatting culture
        ' uses zh-CN instead.
        If cultureName = "zh-Hans" Then
            cultureName = "zh-CN"
        End If
        System.Threading.Thread.CurrentThread.CurrentCulture = CultureInfo.CreateSpecificCulture(cultureName)
        MyBase.InitializeCulture()
    End Sub

    ''' <summary>
    '''   Handles the Load event of the Page, provides processing of the page
    '''   each time it is requested.
    ''' </summary>
    ''' <param name="sender">
    '''   Standard event handler parameter. Identifies the sender of the Load
    '''   event.
    ''' </param>
    ''' <param name="e">
    '''   Standard event handler parameter. Contains the event data.
    ''' </param>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)

        ' No caching, so every visit goes through the user, token and session steps below.
        Response.Cache.SetCacheability(HttpCacheability.NoCache)
        AddHandler Page.Error, New EventHandler(AddressOf Tools.Page_Error)

        mainBody.Attributes.Item("onload") = "pageLoaded()"
        ' If the setting is absent, the browser gets "0".
        mainBody.Attributes.Item("userIdleTimeout") = If(ConfigurationManager.AppSettings("UserIdleTimeout"), "0")

        ' Response.Redirect with a single argument ends the request, so a failed check stops every
        ' later step. Of these three checks, the first one that fails decides the redirect.
        If Not WebServiceWrapper.CheckUserId() Then
            Response.Redirect(Resources.NonLocalizedResources.SwitchUserPagePath)
        End If

        If String.Equals(ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) AndAlso String.IsNullOrEmpty(UserProfile.StationsAvailable) Then
            Response.Redirect(Resources.NonLocalizedResources.SwitchUserPagePath)
        End If

        If Not Tools.CheckToken(Request, False) Then
            Response.Redirect(Resources.NonLocalizedResources.SwitchUserPagePath)
        End If

        ' Protects Verification server end-points from CSRF
        UserToken = Tools.GenerateUniqueUserToken()

        ' Close the last opened session, if any
        WebServiceWrapper.TryCloseLastOpenedSession()

        ' If batch parameters are set for creating new batch then go to Scanning Page   
        If (Not String.IsNullOrEmpty(UserProfile.CreateBatchParams)) Then
            ' Redirect to Scanning Page
            Response.Redirect(Resources.NonLocalizedResources.ScanningPath)
        End If

        ' Set current language
        mainBody.Attributes.Item(Resources.NonLocalizedResources.LanguageAttribute) = UserProfile.CurrentUserLanguage
        ' Set attribute with name of current project.
        mainBody.Attributes.Item(Resources.NonLocalizedResources.ProjectNameAttribute) = HttpUtility.HtmlEncode(GetCurrentProject.Name)
        ' Set attribute for url of the AppServer host
        mainBody.Attributes.Item(Resources.NonLocalizedResources.ApplicationServerUrlAttribute) = HttpUtility.HtmlEncode(getApplicationServerUrl())
        ' Determine whether Custom Authentication should be used
        Dim useCustomAuth As Boolean = (AuthTicket.Length > 0 OrElse CurrentUserPass.Length > 0) AndAlso Boolean.TrueString.Equals(ConfigurationManager.AppSettings(Resources.NonLocalizedResources.UseCustomAuthentication), StringComparison.OrdinalIgnoreCase)
        ' Set attribute with value of Use Custom Authentication setting
        mainBody.Attributes.Item(Resources.NonLocalizedResources.UseCustomAuthenticationAttribute) = useCustomAuth.ToString()
        ' Set attribute for id of the current project.
        mainBody.Attributes.Item(Resources.NonLocalizedResources.ProjectIdAttribute) = CurrentProjectId.ToString()
        ' Set attribute with Guid of the current project.
        mainBody.Attributes.Item(Resources.NonLocalizedResources.ProjectGuidAttribute) = HttpUtility.HtmlEncode(CurrentProjectGuid)
        ' Set attribute for Id of the current user
        mainBody.Attributes.Item(Resources.NonLocalizedResources.UserIdAttribute) = CurrentUserId.ToString()
        ' Set token for current user
        mainBody.Attributes.Item(Resources.NonLocalizedResources.UserTokenAttribute) = If(Tools.UseHashedPageAccess(), UserToken, Tools.UserTokenParameter)

        ' Expected form is "<batchId>_<stage>". For example, "57_200" records stage 2 for batch
        ' 57, and "57_800" records stage 3. Any other stage, a non-numeric part, or a different
        ' number of "_" parts is ignored without an error.
        Dim batchStageParameter As String = Request.QueryString("BatchStage")
        If Not String.IsNullOrEmpty(batchStageParameter) Then
            Dim splittedParameter As String() = batchStageParameter.Split("_"c)
            If splittedParameter.Length = 2 Then
                Dim parseBatchId As Integer = -1
                Dim stage As Integer = -1
                If Int32.TryParse(splittedParameter(0), parseBatchId) AndAlso
                   Int32.TryParse(splittedParameter(1), stage) Then

                    If stage = 200 OrElse stage = 800 Then
                        WebServiceWrapper.AddBatchStage(parseBatchId, If(stage = 200, 2, 3))
                    End If

                End If
            End If
        End If

        If String.Equals(System.Configuration.ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) Then
            Dim appDirectory As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)

            ' Check if some custom JS file (<GetTaskPage>.js) exists and has proper content. Do not add custom CSS file (<GetTaskPage>.css) to minimize possible interference with existing styles. 
            If (appDirectory.GetFiles("GetTaskPage.js").Length > 0) Then
                ' This attribute is set only when the custom script is present, so the browser
                ' page can tell the two cases apart.
                mainBody.Attributes(Resources.NonLocalizedResources.EnableCustomizationAttribute) = HttpUtility.HtmlEncode("true")

                ' Add custom JS file to enable the GetTaskPage customization.

                Dim customJsElement As New System.Web.UI.HtmlControls.HtmlGenericControl("script")
                customJsElement.Attributes.Add("type", "text/javascript")
                customJsElement.Attributes.Add("src", "GetTaskPage.js")

                mainBody.Controls.Add(customJsElement)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns url of the application server
    ''' </summary>
    ''' <returns>Url of the application server</returns>
    ''' <remarks>Workaround to can use Verification Server from a Standalone web server</remarks>
    Private Function getApplicationServerUrl() As String
        Dim ApplicationServerHost As String = ConfigurationManager.AppSettings(Resources.NonLocalizedResources.ApplicationServerHost)

        If Not ApplicationServerHost.Equals("localhost", System.StringComparison.OrdinalIgnoreCase) Then
            Return Request.Url.Scheme + Uri.SchemeDelimiter + ApplicationServerHost
        End If

        Dim slashIndex1 As Integer = Request.Url.AbsoluteUri.LastIndexOf("/"c)
        Tools.ArgumentAssert(slashIndex1 > 0)
        Dim slashIndex2 As Integer = Request.Url.AbsoluteUri.LastIndexOf("/"c, slashIndex1 - 1)
        Tools.ArgumentAssert(slashIndex2 > 0)
        Dim virtualDirectory As String = Request.Url.AbsoluteUri.Substring(slashIndex2 + 1, slashIndex1 - slashIndex2 - 1)

        If virtualDirectory.Equals("verificationserver", System.StringComparison.OrdinalIgnoreCase) Then

            ' A page served straight from the verificationserver directory points at the same
            ' machine. It uses "localhost" if the request used it, and the machine name otherwise.
            If Request.Url.AbsoluteUri.Contains("localhost") Then
                Return Request.Url.Scheme + Uri.SchemeDelimiter + "localhost"
            End If

            Return Request.Url.Scheme + Uri.SchemeDelimiter + Server.MachineName
        End If

        Dim tmpServerUrl As String = Request.Url.AbsoluteUri.Substring(0, slashIndex2)
        Dim slashIndex3 As Integer = tmpServerUrl.LastIndexOf("/"c)
        Return tmpServerUrl.Substring(0, slashIndex3)
    End Function

End Class
