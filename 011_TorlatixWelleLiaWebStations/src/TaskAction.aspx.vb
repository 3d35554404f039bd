' Serves a page whose load step attaches the shared Tools.Page_Error handler to the page's Error
' event and marks the response as not cacheable; Profile and ApplicationInstance give typed access
' to the request's profile and application objects.
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports Torlatix.WelleLia.WebStations.DataVerification

Public Class TaskAction
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The handler is attached during load, so errors raised before this point do not reach it.
        AddHandler Page.Error, AddressOf Tools.Page_Error

        ' NoCache makes browsers and proxies fetch the page afresh each time.
        Response.Cache.SetCacheability(HttpCacheability.NoCache)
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
