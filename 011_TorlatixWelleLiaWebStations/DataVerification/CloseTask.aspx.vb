Imports System.Threading
Imports System.Web.SessionState
Imports Torlatix.WelleLia.WebStations.DataVerification

''' <summary>
''' Call-back page of the verification client: the task is verified. Each load closes the task (and its batch) as
''' completed, releases the ticket and closes the session, as CancelTask does for a cancelled task.
''' </summary>
Public Class CloseTask
    Inherits System.Web.UI.Page
    Implements IRequiresSessionState

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs)
        Dim cachePolicy As System.Web.HttpCachePolicy = Response.Cache
        cachePolicy.SetCacheability(System.Web.HttpCacheability.NoCache)

        WebServiceWrapper.CloseTask()
        WebServiceWrapper.CloseSession()
        Thread.Sleep(ServerRequestDelayInMilliseconds)
    End Sub
End Class
