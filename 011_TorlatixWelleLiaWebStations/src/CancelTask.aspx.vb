Imports System.Threading
Imports System.Web.SessionState
Imports Torlatix.WelleLia.WebStations.DataVerification

Public Class CancelTask
    Inherits System.Web.UI.Page
    Implements IRequiresSessionState

    ''' <summary>
    ''' Each load of this page, including a repeated one, cancels the task and then closes the
    ''' session, in that order.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        Dim cachePolicy As System.Web.HttpCachePolicy = Response.Cache
        cachePolicy.SetCacheability(System.Web.HttpCacheability.NoCache)

        WebServiceWrapper.CancelTask()
        WebServiceWrapper.CloseSession()
        ' Holds the request for half a second before the response is sent.
        Thread.Sleep(500)
    End Sub
End Class
