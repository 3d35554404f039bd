''' <summary>
''' Redirects every request for this page with Response.Redirect to the path held in the LoginPath
''' resource, so no page content is rendered; Profile and ApplicationInstance only cast the
''' request's context objects to typed forms.
''' </summary>
Public Class _Default
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState


    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Response.Redirect(Resources.NonLocalizedResources.LoginPath)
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
