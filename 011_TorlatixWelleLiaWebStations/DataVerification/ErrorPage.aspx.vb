Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports Torlatix.WelleLia.WebStations.DataVerification

''' <summary>
''' Error page of the station: Tools.Page_Error keeps the failed request's exception in the session
''' (LastServerError) and transfers here; the page shows its message and stack trace.
''' </summary>
Public Class ErrorPage
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected headerImage As HtmlTableRow
    Protected headerSubimage As HtmlTableRow
    Protected headerUnderline As HtmlTableRow
    Protected captionLabel As Label
    Protected exceptionMessageLabel As Label
    Protected stackTraceCaption As Label
    Protected stackTraceLabel As Label
    Protected mainForm As HtmlForm
    Protected mainBody As HtmlGenericControl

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
        Response.Cache.SetCacheability(HttpCacheability.NoCache)
        Dim lastError As Exception = TryCast(Session(LastServerError), Exception)
        ' The page's own exception wraps the one that was thrown in the page code.
        While TypeOf lastError Is HttpUnhandledException AndAlso lastError.InnerException IsNot Nothing
            lastError = lastError.InnerException
        End While
        If lastError Is Nothing Then
            exceptionMessageLabel.Text = HttpUtility.HtmlEncode(GetLocalResourceObject("UnknownError").ToString())
            stackTraceCaption.Visible = False
            stackTraceLabel.Visible = False
        Else
            exceptionMessageLabel.Text = HttpUtility.HtmlEncode(lastError.Message)
            stackTraceLabel.Text = HttpUtility.HtmlEncode(If(lastError.StackTrace, String.Empty)).Replace(vbLf, "<br />")
        End If
    End Sub
End Class
