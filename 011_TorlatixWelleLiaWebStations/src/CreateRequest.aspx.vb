' Lets a signed-in user type a permission request, send it through the web service wrapper, and
' then return to the personal page. Page_Load first checks that the session holds a user id and
' that the service knows the current user name. Anyone else is sent to the switch-user page before
' anything is drawn. It then shows the user's display name and passes the idle timeout to the page
' body. When customization is on and a matching script file exists, the script replaces the
' standard header and footer. The send and cancel buttons both end on the personal page, but only
' send creates a request.
Imports System
Imports System.Configuration
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI.HtmlControls
Imports Torlatix.WelleLia.WebStations.AuthServiceApi
Imports Torlatix.WelleLia.WebStations.Verification

''' <summary>
''' 'Create Request' Web Form.
''' </summary>
''' <remarks>
'''     This form sends a permission request of the current user to the 
'''     administrator.
''' </remarks>
Partial Public Class CreateRequest
    Inherits System.Web.UI.Page
    Implements IRequiresSessionState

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

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        Response.Cache.SetCacheability(HttpCacheability.NoCache)

        AddHandler Page.Error, AddressOf Tools.Page_Error
        ' A missing or non-positive id means no user is bound to this session.
        If UserProfile.CurrentUserId <= 0 Then
            Response.Redirect(Resources.NonLocalizedResources.SwitchUserPagePath)
        End If

        Dim currentUserName As String = Tools.GetCurrentUserName()
        ' OrElse keeps FindUser from being called with an empty name, and a result of zero or less
        ' means the service does not know this user.
        If String.IsNullOrEmpty(currentUserName) OrElse
            WebServiceWrapper.FindUser(currentUserName) <= 0 Then
            Response.Redirect(Resources.NonLocalizedResources.SwitchUserPagePath)
            Exit Sub
        End If

        Dim currentUser As UserInfo = WebServiceWrapper.GetUser(currentUserName)
        ' Falls back to the login name when no full name is stored, and encodes it because the
        ' label writes its text into the HTML as is.
        operatorNameLabel.Text = HttpUtility.HtmlEncode(If(String.IsNullOrEmpty(currentUser.FullName),
                                                            currentUser.Name, currentUser.FullName))

        'Focus on request text
        RequestTextBox.Focus()

        'Set all attributes of MainBody element 
        Me.mainBody.Attributes("userIdleTimeout") = If(ConfigurationManager.AppSettings("UserIdleTimeout"), "0")

        ' Any casing of True enables customization; GetFiles looks only in the site's base folder
        ' itself, so the script must sit there to be picked up.
        If (String.Equals(ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase)) Then
            Dim siteDir As New System.IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
            If (siteDir.GetFiles("CreateRequest.js").Length > 0) Then
                Me.headerTable.Visible = False
                Me.footerTable.Visible = False
                Dim script As New HtmlGenericControl("script")
                script.Attributes.Add("type", "text/javascript")
                script.Attributes.Add("src", "CreateRequest.js")
                Me.mainBody.Controls.Add(script)
            End If
        End If
    End Sub


    Protected Sub switchUserButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Response.Redirect(Resources.NonLocalizedResources.SwitchUserPagePath)
    End Sub

    Protected Sub sendButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim requestText As String = RequestTextBox.Text

        ' The text is passed as typed, and the user is identified by the current name rather than
        ' by the session id checked on load.
        WebServiceWrapper.CreatePermissionRequest(Tools.GetCurrentUserName(), requestText)

        Response.Redirect(Resources.NonLocalizedResources.PersonalPagePath)
    End Sub

    Protected Sub cancelButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Response.Redirect(Resources.NonLocalizedResources.PersonalPagePath)
    End Sub

End Class
