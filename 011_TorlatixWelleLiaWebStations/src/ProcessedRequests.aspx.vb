' Shows the current user's profile summary and the list of their permission requests that have
' already been processed. Page_Load runs three guards in order: a session user id, a user name the
' service can find, and no pending password reset. Each guard redirects and stops before any data
' is fetched. Only after all three pass do fillUserInfo and fillUserRequests read the user and the
' requests from the web service wrapper and write them into labels. Like the request form, the
' page hands the idle timeout to the page body and can swap the header and footer for a site-level
' script when customization is enabled.
Imports System.Configuration
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI.HtmlControls
Imports Torlatix.WelleLia.WebStations.AuthServiceApi
Imports Torlatix.WelleLia.WebStations.Verification

''' <summary>
''' 'Processed Requests' Web Form.
''' </summary>
''' <remarks>
''' Lists the current user's requests which have been processed.
''' </remarks>
Public Partial Class ProcessedRequests
    Inherits System.Web.UI.Page
    Implements IRequiresSessionState

#Region "Page event handlers"
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Overrides the base language, forcing the UI language to that stored in the
    '''     user's database profile.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Protected Overrides Sub InitializeCulture()
        Tools.SetUserLanguage()
        MyBase.InitializeCulture()
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''     Invoked when the page is loaded.
    ''' </summary>
    ''' <remarks>
    '''     This event handler takes care of general page initialization tasks.
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        Response.Cache.SetCacheability(HttpCacheability.NoCache)

        AddHandler Page.Error, AddressOf Tools.Page_Error
        If UserProfile.CurrentUserId <= 0 Then
            Response.Redirect(Resources.NonLocalizedResources.SwitchUserPagePath)
            Exit Sub
        End If

        Dim currentUserName As String = Tools.GetCurrentUserName()
        If String.IsNullOrEmpty(currentUserName) OrElse
            WebServiceWrapper.FindUser(currentUserName) <= 0 Then
            Response.Redirect(Resources.NonLocalizedResources.SwitchUserPagePath)
            Exit Sub
        End If

        ' A user who must reset the password goes to the profile editor instead of the list, and
        ' this check relies on the two guards above having confirmed the user exists.
        If (UserProfile.NeedToResetPassword) Then
            Response.Redirect(Resources.NonLocalizedResources.EditProfilePagePath)
            Exit Sub
        End If

        fillUserInfo()
        fillUserRequests()

        'Set all attributes of MainBody element 
        Me.mainBody.Attributes("userIdleTimeout") = If(ConfigurationManager.AppSettings("UserIdleTimeout"), "0")
        ' Makes the browser call the client-side pageLoaded function once the body has finished
        ' loading.
        Me.mainBody.Attributes("onload") = "pageLoaded()"

        ' Any casing of True enables customization; the script must sit directly in the site's
        ' base folder, since GetFiles searches only that folder.
        If (String.Equals(ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase)) Then
            Dim siteDir As New System.IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            If (siteDir.GetFiles("ProcessedRequests.js").Length > 0) Then
                Me.headerTable.Visible = False
                Me.footerTable.Visible = False
                Dim script As New HtmlGenericControl("script")
                script.Attributes.Add("type", "text/javascript")
                script.Attributes.Add("src", "ProcessedRequests.js")
                Me.mainBody.Controls.Add(script)
            End If
        End If

    End Sub

    Protected Sub SwitchUserButtonClicked(ByVal sender As Object, ByVal e As EventArgs)
        Response.Redirect(Resources.NonLocalizedResources.SwitchUserPagePath)
    End Sub

#End Region

#Region "Functions"

    Private Function getLocalString(ByVal key As String) As String
        Return GetLocalResourceObject(key).ToString()
    End Function

    Private Sub fillUserInfo()
        Dim currentUser As UserInfo = WebServiceWrapper.GetUser(Tools.GetCurrentUserName())

        operatorNameLabel.Text = HttpUtility.HtmlEncode(If(String.IsNullOrEmpty(currentUser.FullName), currentUser.Name, currentUser.FullName))

        ' Any non-empty regSuccess value switches the greeting to the RegSuccessFormat resource,
        ' with the display name as its {0} argument, and the whole formatted text is encoded
        ' afterwards.
        If (Not String.IsNullOrEmpty(Request.QueryString("regSuccess"))) Then
            NameLabel.Text = HttpUtility.HtmlEncode(String.Format(GetLocalResourceObject("RegSuccessFormat").ToString, If(String.IsNullOrEmpty(currentUser.FullName), currentUser.Name, currentUser.FullName)))
        Else
            NameLabel.Text = HttpUtility.HtmlEncode(If(String.IsNullOrEmpty(currentUser.FullName), currentUser.Name, currentUser.FullName))
        End If
        ' The login label shows the user name, followed by a comma and the e-mail only when an
        ' address is stored.
        LoginLabel.Text = HttpUtility.HtmlEncode(currentUser.Name)
        If (Not String.IsNullOrEmpty(currentUser.Email)) Then
            LoginLabel.Text += ", " & HttpUtility.HtmlEncode(currentUser.Email)
        End If
    End Sub

    Private Sub fillUserRequests()
        Dim requests As PermissionRequestInfo() = WebServiceWrapper.GetUserRequests(Tools.GetCurrentUserName())

        ' Null and empty arrays both show the NoRequests text, whereas a non-empty array holding
        ' no processed requests leaves the label empty.
        If (requests Is Nothing OrElse requests.Length = 0) Then
            RequestLabel.Text = GetLocalResourceObject("NoRequests").ToString()
        Else
            RequestLabel.Text = String.Empty
            ' Each processed request becomes one div built as raw markup, so only the request text
            ' is encoded, and unprocessed requests add nothing.
            For Each req As PermissionRequestInfo In requests
                If (req.IsProcessed) Then
                    RequestLabel.Text += "<div class='"
                    RequestLabel.Text += If(req.IsProcessed, "personal_ProcessedRequestClass", "personal_UnprocessedRequestClass")
                    RequestLabel.Text += "'>" & HttpUtility.HtmlEncode(req.Text) & " ("
                    ' CreationDate is read as a Windows file time, counted in 100-nanosecond ticks
                    ' since 1601 UTC, which FromFileTime turns into local time and ToString
                    ' formats in the current culture.
                    RequestLabel.Text += Date.FromFileTime(req.CreationDate).ToString()
                    RequestLabel.Text += ")</div>"
                End If
            Next
        End If
    End Sub

#End Region

End Class
