' Handles unhandled request errors for the web application. A 404 is left to the default handling;
' any other error is stored in the session under "LastServerError" and the request is transferred
' to the error page. If that handling throws, an HTML message is written straight to the response
' instead. The message carries both exceptions' encoded stack traces, or only a fixed headline
' when custom errors are enabled.
Imports Torlatix.WelleLia.WebStations
Imports System.Web.SessionState
Imports Resources

Namespace Global.ASP
Public Class global_asax
    Inherits System.Web.HttpApplication

    Private Sub Application_Start(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires when the application is started
    End Sub

    Private Sub Application_End(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires when the application ends
    End Sub

    Private Sub Application_Error(ByVal sender As Object, ByVal e As EventArgs)
        Dim lastError As Exception = Nothing
        Try
            lastError = Server.GetLastError()

            ' Returning before ClearError leaves a 404 to the default error handling.
            If TypeOf lastError Is System.Web.HttpException AndAlso DirectCast(lastError, System.Web.HttpException).GetHttpCode() = 404 Then
                Return
            End If

            If Context.Session IsNot Nothing Then
                Context.Session("LastServerError") = lastError
            End If
            Server.ClearError()
            Server.Transfer(NonLocalizedResources.ErrorPath)
        Catch ex As Exception
            Dim message As String = "<b>Critical error occured:</b><br>" + Server.HtmlEncode(ex.Message) + "<br><b>StackTrace:</b><br>" + getStackTrace(ex)
            If lastError IsNot Nothing Then
                message += "<br><br><b>During exception handling:</b><br>" + Server.HtmlEncode(lastError.Message) + "<br><b>StackTrace:</b><br>" + getStackTrace(lastError)
            End If
            ' With custom errors enabled, the client sees only the headline, without messages or
            ' traces.
            If Context.IsCustomErrorEnabled Then
                message = "<b>Critical error occured.</b>"
            End If
            Response.Write(message)
            Server.ClearError()
        End Try
    End Sub

    Private Function getStackTrace(ByVal [error] As Exception) As String

        Dim trace As String = [error].StackTrace
        If String.IsNullOrEmpty(trace) Then
            Return ""
        End If

        ' Drops the leading six characters, such as "   at " before the first frame; the remaining
        ' " at " separators then become HTML breaks.
        If trace.Length > 6 Then
            trace = trace.Remove(0, 6)
        End If

        Return Server.HtmlEncode(trace).Replace(" at ", " <br> ")
    End Function

    Private Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires when the session is started
    End Sub

    Private Sub Session_End(ByVal sender As Object, ByVal e As EventArgs)
        ' Fires when the session ends
    End Sub

End Class
End Namespace
