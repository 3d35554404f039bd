Imports Torlatix.WelleLia.WebStations.Verification
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Configuration
Imports System.IO

Partial Public Class RestartBrowser
    Inherits System.Web.UI.Page

    Protected Overrides Sub InitializeCulture()
        ' Runs before the base call so whatever it sets is in place when the page culture is
        ' initialized.
        Tools.SetUserLanguage()
        MyBase.InitializeCulture()
    End Sub

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Response.Cache.SetCacheability(HttpCacheability.NoCache)

        AddHandler Me.Page.[Error], AddressOf Tools.Page_Error

        ' Add some extra page source content if and only if this deployment is using customizations.
        If String.Equals(System.Configuration.ConfigurationManager.AppSettings("EnableCustomization"), Boolean.TrueString, StringComparison.OrdinalIgnoreCase) Then
            Dim directory As New DirectoryInfo(System.AppDomain.CurrentDomain.BaseDirectory)
            ' Only this exact name in the application root is looked for; subfolders are not
            ' searched, and no match keeps the default header.
            Dim items As FileInfo() = directory.GetFiles("RestartBrowser.js")

            ' If we have found our js file, these customizations have replaced the default ones so the default resources are not required.

            If items.Length > 0 Then
                ' Hide the Wellelia logo at the top of the screen.

                Me.headerImage.Visible = False
                Me.headerSubimage.Visible = False
                Me.headerUnderline.Visible = False


                ' Add the script required for the customizations.

                Dim customScriptTag As New HtmlGenericControl("script")
                customScriptTag.Attributes.Add("type", "text/javascript")
                ' The relative src resolves against the page URL, not the folder searched above.
                customScriptTag.Attributes.Add("src", "RestartBrowser.js")
                Me.mainBody.Controls.Add(customScriptTag)

            End If
        End If
    End Sub

End Class
