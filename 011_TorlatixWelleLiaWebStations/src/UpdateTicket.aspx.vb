' On every load, disables caching of the response and then calls WebServiceWrapper.UpdateTicket;
' the two properties cast the context's profile and application instance to typed forms.
Imports System.Web
Imports Torlatix.WelleLia.WebStations.DataVerification

Public Class UpdateTicket
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Without NoCache a browser could show a stored copy, and the wrapper call would not run
        ' for that visit.
        Response.Cache.SetCacheability(HttpCacheability.NoCache)
        WebServiceWrapper.UpdateTicket()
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
