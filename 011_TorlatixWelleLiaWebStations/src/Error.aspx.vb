Imports Torlatix.WelleLia.WebStations.Verification

''' <summary>
'''   Represents the Error page.
''' </summary>
Partial Public Class [Error]
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    ''' <summary>
    '''   Overrides InitializeCulture function to set up thread culture.
    ''' </summary>
    Protected Overrides Sub InitializeCulture()
        Tools.SetUserLanguage()
        MyBase.InitializeCulture()
    End Sub

#Region "Event handlers"
    ''' <summary>
    '''   Handles the Load event of the Page, provides processing of the page
    '''   each time it is requested.
    ''' </summary>
    ''' <param name="sender">
    '''   Standard event handler parameter. Identifies the sender of the Load
    '''   event.
    ''' </param>
    ''' <param name="e">
    '''   Standard event handler parameter. Contains the event data.
    ''' </param>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' A missing session entry yields Nothing, so the first description call throws and the
            ' Catch shows the localized unknown-error text. A value that is not an Exception fails
            ' the cast and ends up there too.
            Dim exception As System.Exception = CType(Session("LastServerError"), System.Exception)

            Dim errorDescription As String = String.Empty

            ' The body runs before the test, so the outermost exception is listed first, followed
            ' by each inner exception in turn.
            Do
                errorDescription += createErrorDescription(exception)
                exception = exception.InnerException
            Loop While (Not exception Is Nothing)

            DetailsLiteral.Text = errorDescription
        Catch
            DetailsLiteral.Text = GetLocalResourceObject("UnknownError").ToString()
        End Try

        ReturnLink.Focus()

        If String.Equals(System.Configuration.ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) Then
            ' In a customized case we should change this error page to make it look like a common customized one.

            Dim appDirectory As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)

            ' Check if some custom JS file (<ErrorPage>.js) exists and has proper content. Do not add custom CSS file (<ErrorPage>.css) to minimize possible interference with existing styles. 
            If (appDirectory.GetFiles("Error.js").Length > 0) Then
                ' A page that loads the custom script drops the stock header image and its
                ' underline.
                headerImage.Visible = False
                headerUnderline.Visible = False

                Dim customJsElement As New System.Web.UI.HtmlControls.HtmlGenericControl("script")
                customJsElement.Attributes.Add("type", "text/javascript")
                customJsElement.Attributes.Add("src", "Error.js")

                mainBody.Controls.Add(customJsElement)
            End If
        End If
    End Sub
#End Region

#Region "Private methods"
    Private Function createErrorDescription(ByVal ex As Exception) As String
        ' Type name and message are HTML-encoded because the Literal writes its text into the page
        ' unchanged.
        Dim result As String = "Exception: " & System.Web.HttpUtility.HtmlEncode(ex.GetType.FullName) & ".<br />"
        result &= "Message: " & System.Web.HttpUtility.HtmlEncode(ex.Message) & "<br />"

        If ex.StackTrace Is Nothing Then
            result &= "StackTrace: unknown.<br />"
        Else
            Dim replaceWith As String = "<br />" & "&nbsp;" & "&nbsp;" & "&nbsp;" & "&nbsp;" & "&nbsp;"

            ' Encoding happens before the replace so the inserted markup stays live. Each CRLF
            ' becomes a break plus five non-breaking spaces, so "at A" CRLF "at B" shows "at B"
            ' indented under "at A".
            Dim trimmedStackTrace As String = System.Web.HttpUtility.HtmlEncode(ex.StackTrace.TrimStart(" ".ToCharArray))

            result &= "StackTrace: " & trimmedStackTrace.Replace(vbCrLf, replaceWith) & "<br /><br />"
        End If

        Return result
    End Function
#End Region

End Class
