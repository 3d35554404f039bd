Imports System.Configuration
Imports System.IO
Imports System.Web.UI.HtmlControls
Imports Torlatix.WelleLia.WebStations.DataVerification

''' <summary>
''' Host page of the data verification application (part 009, DataVerification.xap next to Login.aspx), the page
''' behind VerificationPath: GetTask sends here once a task is open. The application reads its parameters from the
''' body attributes (gsGetAttribute): the station's own task attributes (Constants) and those the application asks
''' for (user, language, service URLs, token). While it runs, the page renews the work ticket (UpdateTicket.aspx).
''' </summary>
Public Class Verification
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    ''' Fields for the markup controls of the same id. mainBody is the element whose attributes the
    ''' hosted application reads, so every value this page passes on goes through it.
    ''' </summary>
    Protected mainForm As HtmlForm
    Protected mainBody As HtmlGenericControl

    ''' <summary>
    ''' Sets both cultures before the controls load. The UI culture takes the stored language as it
    ''' is. The formatting culture must be a specific culture, so the neutral zh-Hans is swapped for
    ''' zh-CN in that step only. For example, zh-Hans gives UI culture zh-Hans and formatting
    ''' culture zh-CN, while de-DE gives de-DE for both.
    ''' </summary>
    Protected Overrides Sub InitializeCulture()
        Dim language As String = UserProfile.UserLanguage
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(language)
        If language = "zh-Hans" Then
            language = "zh-CN"
        End If
        System.Threading.Thread.CurrentThread.CurrentCulture = System.Globalization.CultureInfo.CreateSpecificCulture(language)
        MyBase.InitializeCulture()
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        AddHandler Page.Error, AddressOf Tools.Page_Error
        Response.Cache.SetCacheability(HttpCacheability.NoCache)

        ' OrElse stops at the first failure, so the token is checked only for a known user. Either
        ' failure sends the user to the log-on page before any task data is read.
        If Not WebServiceWrapper.CheckUserId() OrElse Not Tools.CheckToken(Request) Then
            Response.Redirect(Resources.NonLocalizedResources.LoginPath)
            Return
        End If
        ' The token is renewed on each accepted load, after the check above. The user token
        ' attribute below passes this renewed value to the application when hashed page access is
        ' on.
        UserProfile.UserToken = Tools.GenerateUniqueUserToken()
        ' These checks come before fillAttributes because it reads the project properties and
        ' UserRole.Type. Without an open project, a role, or a task the server still offers, the
        ' user goes back to GetTask for a new one.
        If UserProfile.ProjectProperties.IsEmpty OrElse UserProfile.UserRole Is Nothing OrElse Not WebServiceWrapper.IsTaskAvailable(UserProfile.TaskId) Then
            Response.Redirect(Tools.AddTokenToUrl(Resources.NonLocalizedResources.GetTaskPath))
            Return
        End If

        mainBody.Attributes("onload") = "pageLoaded()"
        ' A missing UserIdleTimeout setting yields "0". An empty setting stays empty.
        mainBody.Attributes("userIdleTimeout") = If(ConfigurationManager.AppSettings("UserIdleTimeout"), "0")
        fillAttributes()

        ' Customization needs both the setting (True in any letter case) and a Verification.js
        ' file in the application's base folder. The script tag is then added as the body's last
        ' child, after the attributes it may read.
        If Tools.AreNoCaseEqual(ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString) AndAlso
            New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory).GetFiles("Verification.js").Length > 0 Then
            mainBody.Attributes("enableCustomization") = "true"
            Dim script As New HtmlGenericControl("script")
            script.Attributes.Add("type", "text/javascript")
            script.Attributes.Add("src", "Verification.js")
            mainBody.Controls.Add(script)
        End If
    End Sub

    Private Sub fillAttributes()
        Dim project As ProjectProperties = UserProfile.ProjectProperties
        Dim serverName As String = ConfigurationManager.AppSettings(Global.Torlatix.WelleLia.WebStations.DataVerification.Resources.NonLocalizedResources.ApplicationServerKey)
        Dim scheme As String = Request.Url.Scheme
        Dim useCustomAuthentication As Boolean = (UserProfile.AuthTicket.Length > 0 OrElse UserProfile.Password.Length > 0) AndAlso
            Tools.AreNoCaseEqual(ConfigurationManager.AppSettings("UseCustomAuthentication"), Boolean.TrueString)

        ' the station's task attributes
        setAttribute(ProjectNameAttribute, project.Name)
        setAttribute(ProjectIdAttribute, project.Id.ToString())
        setAttribute(ProjectGuidAttribute, project.Guid)
        setAttribute(UserNameAttribute, UserProfile.FullName)
        setAttribute(SessionIdAttribute, UserProfile.SessionId.ToString())
        setAttribute(TaskIdAttribute, UserProfile.TaskId.ToString())
        setAttribute(BatchIdAttribute, UserProfile.BatchId.ToString())
        setAttribute(TaskCommentAttribute, UserProfile.TaskComment)
        setAttribute(ApplicationServerUrlAttribute, scheme & Uri.SchemeDelimiter & serverName)

        ' the attributes the data verification application reads
        setAttribute(Resources.NonLocalizedResources.UserIdAttribute, UserProfile.UserId.ToString())
        setAttribute(Resources.NonLocalizedResources.FullUserNameAttribute, UserProfile.FullName)
        setAttribute(Resources.NonLocalizedResources.UserRoleAttribute, UserProfile.UserRole.Type.ToString())
        setAttribute(Resources.NonLocalizedResources.LanguageAttribute, UserProfile.UserLanguage)
        setAttribute(Resources.NonLocalizedResources.MachineNameAttribute, Request.UserHostName)
        setAttribute(Resources.NonLocalizedResources.UseCustomAuthenticationAttribute, useCustomAuthentication.ToString())
        ' Both service URLs use the same scheme and server and differ only in the last argument to
        ' CreateServiceUrl.
        setAttribute(Resources.NonLocalizedResources.WebServiceUrlAttribute, WebServiceWrapper.CreateServiceUrl(scheme, serverName, False))
        setAttribute(Resources.NonLocalizedResources.FileServiceUrlAttribute, WebServiceWrapper.CreateServiceUrl(scheme, serverName, True))
        ' With hashed page access, the application gets the token renewed in Page_Load. Otherwise
        ' it gets Tools.UserTokenParameter.
        setAttribute(Resources.NonLocalizedResources.UserTokenAttribute, If(Tools.UseHashedPageAccess(), UserProfile.UserToken, Tools.UserTokenParameter))
    End Sub

    ''' <summary>
    ''' A Nothing value becomes an empty string, so every attribute is written and the application
    ''' finds each name present.
    ''' </summary>
    Private Sub setAttribute(name As String, value As String)
        mainBody.Attributes(name) = If(value, String.Empty)
    End Sub
End Class
