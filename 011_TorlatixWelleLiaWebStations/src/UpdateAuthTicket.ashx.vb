' Handles an HTTP request by calling WebServiceWrapper.CheckAuth, but only when the
' UseAuthenticationTicket app setting reads "True" in any letter case; otherwise it does nothing.
Imports System.Web
Imports System.Web.Services
Imports System.Configuration
Imports Torlatix.WelleLia.WebStations.Verification

Public Class UpdateAuthTicket
    Implements System.Web.IHttpHandler

    Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        ' A missing setting comes back as Nothing, which never equals "True", so the check is
        ' skipped.
        If Boolean.TrueString.Equals(ConfigurationManager.AppSettings("UseAuthenticationTicket"), StringComparison.OrdinalIgnoreCase) Then
            WebServiceWrapper.CheckAuth()
        End If
    End Sub

    ReadOnly Property IsReusable() As Boolean Implements IHttpHandler.IsReusable
        Get
            ' Returning False makes ASP.NET create a new handler instance for each request.
            Return False
        End Get
    End Property

End Class
