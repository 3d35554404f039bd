' On load, turns off response caching and then makes two wrapper calls in a fixed order,
' ReleaseTicket before CancelTask; the two properties give typed access to the profile and
' application instance.
Imports System.Web
Imports Torlatix.WelleLia.WebStations.DataVerification


Public Class VerificationAborted
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected mainForm As System.Web.UI.HtmlControls.HtmlForm

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Response.Cache.SetCacheability(HttpCacheability.NoCache)
        ' The release call finishes before the cancel call starts, and an exception here stops
        ' CancelTask from running.
        WebServiceWrapper.ReleaseTicket()
        WebServiceWrapper.CancelTask()
    End Sub

    Protected ReadOnly Property Profile() As System.Web.Profile.DefaultProfile
        Get
            Return CType(Me.Context.Profile, System.Web.Profile.DefaultProfile)
        End Get
    End Property

    Protected ReadOnly Property ApplicationInstance() As ASP.global_asax
        Get
            Return CType(Me.Context.ApplicationInstance, ASP.global_asax)
        End Get
    End Property
End Class
