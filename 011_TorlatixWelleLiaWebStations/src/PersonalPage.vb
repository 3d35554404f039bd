' Serves the signed-in user's personal start page. It first checks that the user exists and needs
' no password reset. It then shows profile details, pending permission requests and reachable
' stations from the auth service, and offers links that redirect to each station. Page_Load runs
' the guards, then fillUserInfo, fillUserRequests and fillUserStations, then handles the redirect
' query value, the idle timeout attribute and an optional customization script.
' createStationPermissions folds the user's role codes into a StationPermissions object that
' decides which station links appear. Every link click goes through navigateToStation, which
' builds its target on the root from getServerUrl.
Imports Torlatix.WelleLia.WebStations.AuthServiceApi
Imports Torlatix.WelleLia.WebStations.Authentication
Imports Torlatix.WelleLia.WebStations.Verification
Imports System.Configuration
Imports System.IO
Imports System.Text
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI.HtmlControls

Public Class PersonalPage
   Inherits System.Web.UI.Page
   Implements System.Web.SessionState.IRequiresSessionState

   Protected RoleTitle As System.Web.UI.WebControls.Label
   Protected operatorNameLabel As System.Web.UI.WebControls.Label

   Protected switchUserButton As System.Web.UI.WebControls.LinkButton
   Protected headerTable As System.Web.UI.HtmlControls.HtmlTable
   Protected RedirectLabel As System.Web.UI.WebControls.Label
   Protected NameLabel As System.Web.UI.WebControls.Label
   Protected LoginLabel As System.Web.UI.WebControls.Label
   Protected EditProfile As System.Web.UI.WebControls.LinkButton
   Protected FrontOfficeLink As System.Web.UI.WebControls.LinkButton
   Protected DataVerificationLink As System.Web.UI.WebControls.LinkButton
   Protected VerificationLink As System.Web.UI.WebControls.LinkButton
   Protected ScanStationLink As System.Web.UI.WebControls.LinkButton
   Protected MonitoringLink As System.Web.UI.WebControls.LinkButton
   Protected StationLabel As System.Web.UI.WebControls.Label
   Protected RequestPrompt As System.Web.UI.WebControls.Label
   Protected RequestLabel As System.Web.UI.WebControls.Label
   Protected ViewProcessedLink As System.Web.UI.WebControls.HyperLink
   Protected footerTable As System.Web.UI.HtmlControls.HtmlTable
   Protected mainForm As System.Web.UI.HtmlControls.HtmlForm
   Protected mainBody As System.Web.UI.HtmlControls.HtmlGenericControl

#Region "page event handlers"

   ''' <summary>
   ''' Sets the user's language before the base call, so this request's culture, and with it
   ''' getLocalString lookups and date formatting, follows that setting.
   ''' </summary>
   Protected Overrides Sub InitializeCulture()
      Tools.SetUserLanguage()
      MyBase.InitializeCulture()
   End Sub


   Protected Sub Page_Load( _
      ByVal sender As System.Object, _
      ByVal e As System.EventArgs _
      )

      ' Disables caching, so the browser fetches the page anew each time instead of showing stale
      ' user data.
      Response.Cache.SetCacheability(HttpCacheability.NoCache)

      ' Routes unhandled page errors to the shared handler in Tools.
      AddHandler Page.Error, AddressOf Tools.Page_Error

      ' Guard chain: no valid user id, a login unknown to the service, or a pending password reset
      ' each redirects before any service data is loaded. Exit Sub keeps the rest of the load from
      ' running.
      If 0 >= UserProfile.CurrentUserId Then
         Response.Redirect(Resources.NonLocalizedResources.SwitchUserPagePath)
         Exit Sub
      End If

      Dim login = Tools.GetCurrentUserName()
      ' FindUser must return a positive id; zero or less counts as an unknown login.
      If String.IsNullOrEmpty(login) OrElse 0 >= WebServiceWrapper.FindUser(login) Then
         Response.Redirect(Resources.NonLocalizedResources.SwitchUserPagePath)
         Exit Sub
      End If

      If UserProfile.NeedToResetPassword Then
         Response.Redirect(Resources.NonLocalizedResources.EditProfilePagePath)
         Exit Sub
      End If


      ' Each fill step queries the service again by the current login, which the guards above have
      ' confirmed.
      fillUserInfo()
      fillUserRequests()
      fillUserStations()

      ' Matches the redirect value case-insensitively against known stations. For example,
      ' redirect=Scanning shows the RedirectedFromScanning text. An unrecognised value leaves the
      ' label exactly as the markup defines it.
      Dim redirect = Request.QueryString("redirect")
      If String.IsNullOrEmpty(redirect) Then
         RedirectLabel.Visible = False
         RedirectLabel.Text = String.Empty
      ElseIf redirect.Equals("custom", StringComparison.OrdinalIgnoreCase) Then
         ' The custom case sends the user straight on to the configured URL; without one, the
         ' label is only hidden.
         Dim customUrl = Tools.GetCustomRedirectUrl()
         If Not String.IsNullOrEmpty(customUrl) Then
            Response.Redirect(customUrl)
         Else
            RedirectLabel.Visible = False
            RedirectLabel.Text = String.Empty
         End If
      ElseIf redirect.Equals("capture", StringComparison.OrdinalIgnoreCase) Then
         RedirectLabel.Visible = True
         RedirectLabel.Text = getLocalString("RedirectedFromCapture")
      ElseIf redirect.Equals("dataverification", StringComparison.OrdinalIgnoreCase) Then
         RedirectLabel.Visible = True
         RedirectLabel.Text = getLocalString("RedirectedFromDataVerification")
      ElseIf redirect.Equals("verification", StringComparison.OrdinalIgnoreCase) Then
         RedirectLabel.Visible = True
         RedirectLabel.Text = getLocalString("RedirectedFromVerification")
      ElseIf redirect.Equals("scanning", StringComparison.OrdinalIgnoreCase) Then
         RedirectLabel.Visible = True
         RedirectLabel.Text = getLocalString("RedirectedFromScanning")
      ElseIf redirect.Equals("monitoring", StringComparison.OrdinalIgnoreCase) Then
         RedirectLabel.Visible = True
         RedirectLabel.Text = getLocalString("RedirectedFromMonitoring")
      End If

      ' Exposes the idle timeout to the client side; a missing setting is written as 0.
      mainBody.Attributes("userIdleTimeout") = If(ConfigurationManager.AppSettings.Item("UserIdleTimeout"), "0")
      mainBody.Attributes("onload") = "pageLoaded()"

      ' Applies only when EnableCustomization equals True in any letter case and PersonalPage.js
      ' exists in the application base directory. Then the standard header and footer are hidden
      ' and a script tag loading that file is appended to the body.
      If String.Equals(System.Configuration.ConfigurationManager.AppSettings.Item("EnableCustomization"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) Then
         Dim dirInfo As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
         If dirInfo.GetFiles("PersonalPage.js").Length > 0 Then
            headerTable.Visible = False
            footerTable.Visible = False

            Dim script = New HtmlGenericControl("script")
            script.Attributes.Add("type", "text/javascript")
            script.Attributes.Add("src", "PersonalPage.js")
            mainBody.Controls.Add(script)
         End If
      End If

   End Sub


#End Region

#Region "my event handlers"

   ''' <summary>
   ''' Both buttons just redirect; the target paths come from non-localized resources.
   ''' </summary>
   Protected Sub SwitchUserButtonClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
      Response.Redirect(Resources.NonLocalizedResources.SwitchUserPagePath)
   End Sub
   Protected Sub EditProfileButtonClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
      Response.Redirect(Resources.NonLocalizedResources.EditProfilePagePath)
   End Sub

   ''' <summary>
   ''' Each station link appends its own path to the root from getServerUrl; login paths carry
   ''' redirect=true.
   ''' </summary>
   Protected Sub FrontOfficeClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
      navigateToStation("/Capture/Login.aspx?redirect=true")
   End Sub

   Protected Sub DataVerificationClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
      navigateToStation("/DataVerification/Login.aspx?redirect=true")
   End Sub

   Protected Sub VerificationClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
      navigateToStation("/Verification/Login.aspx?redirect=true")
   End Sub

   Protected Sub ScanStationClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
      navigateToStation("/Scanning/Login.aspx?redirect=true")
   End Sub

   Protected Sub MonitoringClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
      navigateToStation("/Monitoring/Summary.aspx")
   End Sub

#End Region

#Region "private methods"

   ''' <summary>
   ''' Reads text from this page's local resources in the culture set by InitializeCulture.
   ''' </summary>
   Private Function getLocalString(ByVal key As String) As String
      Return GetLocalResourceObject(key).ToString()
   End Function

   Private Sub fillUserInfo()
      ' The display name prefers FullName and falls back to Name when FullName is empty. Every
      ' value is HTML-encoded before it goes into label text.
      Dim currentUser = WebServiceWrapper.GetUser(Tools.GetCurrentUserName())
      operatorNameLabel.Text = HttpUtility.HtmlEncode(If(String.IsNullOrEmpty(currentUser.FullName), currentUser.Name, currentUser.FullName))
      ' Any non-empty regSuccess value formats the name into RegSuccessFormat, and the whole
      ' message is then encoded.
      If Not String.IsNullOrEmpty(Request.QueryString("regSuccess")) Then
         NameLabel.Text = HttpUtility.HtmlEncode(String.Format(GetLocalResourceObject("RegSuccessFormat").ToString(), If(String.IsNullOrEmpty(currentUser.FullName), currentUser.Name, currentUser.FullName)))
      Else
         NameLabel.Text = HttpUtility.HtmlEncode(If(String.IsNullOrEmpty(currentUser.FullName), currentUser.Name, currentUser.FullName))
      End If
      ' Shows Name alone, or Name followed by a comma and Email when an email exists.
      LoginLabel.Text = HttpUtility.HtmlEncode(currentUser.Name)
      If Not String.IsNullOrEmpty(currentUser.Email) Then
         LoginLabel.Text &= ", " & HttpUtility.HtmlEncode(currentUser.Email)
      End If
   End Sub
   Private Sub fillUserRequests()
      ' Pending requests become HTML divs in RequestLabel; processed ones only make
      ' ViewProcessedLink visible. Example: one processed and one pending request give a visible
      ' link, a visible prompt and one div holding the pending text and its creation time.
      Dim userRequests() As PermissionRequestInfo = WebServiceWrapper.GetUserRequests(Tools.GetCurrentUserName())
      RequestPrompt.Visible = False
      If userRequests Is Nothing OrElse userRequests.Length = 0 Then
         RequestLabel.Visible = False
         ViewProcessedLink.Visible = False
      Else
         ViewProcessedLink.Visible = False
         RequestLabel.Text = String.Empty
         For Each requestInfo As PermissionRequestInfo In userRequests
            If requestInfo.IsProcessed Then
               ViewProcessedLink.Visible = True
            Else
               RequestPrompt.Visible = True
               ' Markup is assembled by hand, so only the request text needs encoding; the class
               ' name and date come from this code.
               RequestLabel.Text &= "<div class='"
               RequestLabel.Text &= If(requestInfo.IsProcessed, "personal_ProcessedRequestClass", "personal_UnprocessedRequestClass")
               RequestLabel.Text &= "'>" & HttpUtility.HtmlEncode(requestInfo.Text) & " ("
               ' Converts the file-time value to local time and formats it in the current culture.
               RequestLabel.Text &= DateTime.FromFileTime(requestInfo.CreationDate).ToString() & ")" & "</div>"
            End If
         Next
      End If
   End Sub
   Private Sub fillUserStations()
      Dim permissions As StationPermissions

      ' When any permission exists, station names are joined with <br /> line breaks; otherwise
      ' the localized NoStations text is shown.
      permissions = createStationPermissions()
      If permissions IsNot Nothing AndAlso permissions.HasPermissions Then
         StationLabel.Text = permissions.GetNonWebStationNames("<br />")
      Else
         StationLabel.Text = getLocalString("NoStations")
      End If
      ' Each web station link shows only when its own flag is set.
      FrontOfficeLink.Visible = permissions.WebCaptureStation
      DataVerificationLink.Visible = permissions.DataVerificationStation
      VerificationLink.Visible = permissions.VerificationStation
      ScanStationLink.Visible = permissions.ScanningStation
      MonitoringLink.Visible = permissions.MonitoringStation
   End Sub

   Private Function createStationPermissions() As StationPermissions
      ' Folds every role code into one StationPermissions object; a Nothing list returns the fresh
      ' object untouched.
      Dim permissions() As RolePermissionInfo = WebServiceWrapper.GetUserPermissions(Tools.GetCurrentUserName())
      Dim result As New StationPermissions
      If permissions Is Nothing Then Return result

      For Each permission In permissions
         ' Codes 11 and 12 grant nothing. Code 10 sets administrator permissions and returns at
         ' once, so any roles after it are never examined. Any unlisted code grants both
         ' verification stations.
         Select Case permission.RoleType
            Case 11
            Case 12

            Case 1
               result.ScanningStation = True
            Case 2
               result.DataVerificationStation = True
            Case 3, 4, 5, 6
               result.VerificationStation = True
            Case 7
               result.ProcessingServer = True
            Case 8
               result.ProjectSetupStation = True
            Case 9
               result.MonitoringStation = True
            Case 10
               result.SetAdministratorPermissions()
               Return result
            Case 13
               result.WebCaptureStation = True
            Case Else
               result.DataVerificationStation = True
               result.VerificationStation = True
         End Select
      Next

      Return result
   End Function

   Private Sub navigateToStation(ByVal suffix As String)
      ' For the monitoring station only, the current user name is saved to a ticket cookie before
      ' the redirect, unless UseAuthenticationTicket is True.
      If suffix = "/Monitoring/Summary.aspx" Then
         If Not Boolean.TrueString.Equals(ConfigurationManager.AppSettings.Item("UseAuthenticationTicket"), StringComparison.OrdinalIgnoreCase) Then
            Tools.SaveTicketToCookie(Tools.GetCurrentUserName())
         End If

      End If
      Dim url = getServerUrl() & suffix
      Response.Redirect(url)
   End Sub
   Private Function getServerUrl() As String
      ' Removes the last two path segments from the current address to get the root that station
      ' paths hang from. Example: an address ending in /site/PersonalPage.aspx loses
      ' /site/PersonalPage.aspx, and the Capture link then ends in
      ' /Capture/Login.aspx?redirect=true.
      Dim index = Request.Url.AbsoluteUri.LastIndexOf("/"c)
      Tools.ArgumentAssert(index > 0)
      ' The second search starts just before the first slash found, so it finds the slash before
      ' it.
      index = Request.Url.AbsoluteUri.LastIndexOf("/"c, index - 1)
      Tools.ArgumentAssert(index > 0)
      Return Request.Url.AbsoluteUri.Substring(0, index)
   End Function

   ''' <summary>
   ''' Returns Base64 of the text's UTF-16 bytes, HTML-encoded; empty or Nothing input gives an
   ''' empty string. Example: "A" becomes bytes 41 00, then QQA=.
   ''' </summary>
   Private Function encodeString(ByVal plainString As String) As String
      If String.IsNullOrEmpty(plainString) Then Return String.Empty
      Dim data = System.Text.Encoding.Unicode.GetBytes(plainString)
      Dim result = System.Convert.ToBase64String(data)
      Return System.Web.HttpUtility.HtmlEncode(result)
   End Function

   ''' <summary>
   ''' Typed access to this request's profile object; ApplicationInstance below does the same for
   ''' the application object.
   ''' </summary>
   Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
      Get
         Return CType(Context.Profile, System.Web.Profile.DefaultProfile)
      End Get
   End Property
   Protected ReadOnly Property ApplicationInstance() As ASP.global_asax
      Get
         Return CType(Context.ApplicationInstance, ASP.global_asax)
      End Get
   End Property
#End Region

End Class
